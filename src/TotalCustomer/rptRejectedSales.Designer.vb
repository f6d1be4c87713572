<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rptRejectedSales
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(rptRejectedSales))
        Me.PageHeader1 = New DataDynamics.ActiveReports.PageHeader
        Me.lblTxnDate = New DataDynamics.ActiveReports.Label
        Me.lblSalesReceiptNumber = New DataDynamics.ActiveReports.Label
        Me.lblCardNumber = New DataDynamics.ActiveReports.Label
        Me.lblBirthdate = New DataDynamics.ActiveReports.Label
        Me.lblAge = New DataDynamics.ActiveReports.Label
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.txtTxnDate = New DataDynamics.ActiveReports.TextBox
        Me.txtSalesReceiptNumber = New DataDynamics.ActiveReports.TextBox
        Me.txtCardNumber = New DataDynamics.ActiveReports.TextBox
        Me.txtBirthdate = New DataDynamics.ActiveReports.TextBox
        Me.txtAge = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter1 = New DataDynamics.ActiveReports.PageFooter
        Me.ReportHeader1 = New DataDynamics.ActiveReports.ReportHeader
        Me.lblReportHeader = New DataDynamics.ActiveReports.Label
        Me.lblReportSubHeader = New DataDynamics.ActiveReports.Label
        Me.ReportFooter1 = New DataDynamics.ActiveReports.ReportFooter
        Me.lblDisclaimer = New DataDynamics.ActiveReports.Label
        CType(Me.lblTxnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSalesReceiptNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCardNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBirthdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTxnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSalesReceiptNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCardNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBirthdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReportHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReportSubHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDisclaimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader1
        '
        Me.PageHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTxnDate, Me.lblSalesReceiptNumber, Me.lblCardNumber, Me.lblBirthdate, Me.lblAge})
        Me.PageHeader1.Height = 0.2!
        Me.PageHeader1.Name = "PageHeader1"
        '
        'lblTxnDate
        '
        Me.lblTxnDate.Height = 0.2!
        Me.lblTxnDate.HyperLink = Nothing
        Me.lblTxnDate.Left = 0.0!
        Me.lblTxnDate.Name = "lblTxnDate"
        Me.lblTxnDate.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblTxnDate.Text = "Date/Time of Sale"
        Me.lblTxnDate.Top = 0.0!
        Me.lblTxnDate.Width = 1.542!
        '
        'lblSalesReceiptNumber
        '
        Me.lblSalesReceiptNumber.Height = 0.2!
        Me.lblSalesReceiptNumber.HyperLink = Nothing
        Me.lblSalesReceiptNumber.Left = 1.646!
        Me.lblSalesReceiptNumber.Name = "lblSalesReceiptNumber"
        Me.lblSalesReceiptNumber.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblSalesReceiptNumber.Text = "Sales Receipt #"
        Me.lblSalesReceiptNumber.Top = 0.0!
        Me.lblSalesReceiptNumber.Width = 1.187!
        '
        'lblCardNumber
        '
        Me.lblCardNumber.Height = 0.2!
        Me.lblCardNumber.HyperLink = Nothing
        Me.lblCardNumber.Left = 2.948!
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblCardNumber.Text = "ID Card #"
        Me.lblCardNumber.Top = 0.0!
        Me.lblCardNumber.Width = 1.739!
        '
        'lblBirthdate
        '
        Me.lblBirthdate.Height = 0.2!
        Me.lblBirthdate.HyperLink = Nothing
        Me.lblBirthdate.Left = 4.843!
        Me.lblBirthdate.Name = "lblBirthdate"
        Me.lblBirthdate.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblBirthdate.Text = "Birthdate"
        Me.lblBirthdate.Top = 0.0!
        Me.lblBirthdate.Width = 1.47!
        '
        'lblAge
        '
        Me.lblAge.Height = 0.2!
        Me.lblAge.HyperLink = Nothing
        Me.lblAge.Left = 6.47!
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblAge.Text = "Age At Time Of Scan"
        Me.lblAge.Top = 0.0!
        Me.lblAge.Width = 1.335!
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtTxnDate, Me.txtSalesReceiptNumber, Me.txtCardNumber, Me.txtBirthdate, Me.txtAge})
        Me.Detail1.Height = 0.2291667!
        Me.Detail1.Name = "Detail1"
        '
        'txtTxnDate
        '
        Me.txtTxnDate.Height = 0.2!
        Me.txtTxnDate.Left = 0.0!
        Me.txtTxnDate.Name = "txtTxnDate"
        Me.txtTxnDate.Text = "Txn Date"
        Me.txtTxnDate.Top = 0.0!
        Me.txtTxnDate.Width = 1.542!
        '
        'txtSalesReceiptNumber
        '
        Me.txtSalesReceiptNumber.Height = 0.2!
        Me.txtSalesReceiptNumber.Left = 1.646!
        Me.txtSalesReceiptNumber.Name = "txtSalesReceiptNumber"
        Me.txtSalesReceiptNumber.Text = "Receipt Number"
        Me.txtSalesReceiptNumber.Top = 0.0!
        Me.txtSalesReceiptNumber.Width = 1.187!
        '
        'txtCardNumber
        '
        Me.txtCardNumber.Height = 0.2!
        Me.txtCardNumber.Left = 2.948!
        Me.txtCardNumber.Name = "txtCardNumber"
        Me.txtCardNumber.Text = "Card Number"
        Me.txtCardNumber.Top = 0.0!
        Me.txtCardNumber.Width = 1.739!
        '
        'txtBirthdate
        '
        Me.txtBirthdate.Height = 0.2!
        Me.txtBirthdate.Left = 4.843!
        Me.txtBirthdate.Name = "txtBirthdate"
        Me.txtBirthdate.Text = "Birthdate"
        Me.txtBirthdate.Top = 0.0!
        Me.txtBirthdate.Width = 1.47!
        '
        'txtAge
        '
        Me.txtAge.Height = 0.2!
        Me.txtAge.Left = 6.47!
        Me.txtAge.Name = "txtAge"
        Me.txtAge.Text = "Age"
        Me.txtAge.Top = 0.0!
        Me.txtAge.Width = 1.335!
        '
        'PageFooter1
        '
        Me.PageFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblDisclaimer})
        Me.PageFooter1.Height = 0.3645833!
        Me.PageFooter1.Name = "PageFooter1"
        '
        'ReportHeader1
        '
        Me.ReportHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblReportHeader, Me.lblReportSubHeader})
        Me.ReportHeader1.Height = 0.6145836!
        Me.ReportHeader1.Name = "ReportHeader1"
        '
        'lblReportHeader
        '
        Me.lblReportHeader.Height = 0.4270833!
        Me.lblReportHeader.HyperLink = Nothing
        Me.lblReportHeader.Left = 0.052!
        Me.lblReportHeader.Name = "lblReportHeader"
        Me.lblReportHeader.Style = "font-family: Times New Roman; font-size: 21.75pt; font-style: italic; ddo-char-se" & _
            "t: 0"
        Me.lblReportHeader.Text = "Rejected Sales Transactions"
        Me.lblReportHeader.Top = 0.114!
        Me.lblReportHeader.Width = 3.447917!
        '
        'lblReportSubHeader
        '
        Me.lblReportSubHeader.Height = 0.2!
        Me.lblReportSubHeader.HyperLink = Nothing
        Me.lblReportSubHeader.Left = 3.573083!
        Me.lblReportSubHeader.Name = "lblReportSubHeader"
        Me.lblReportSubHeader.Style = ""
        Me.lblReportSubHeader.Text = "SubHeader"
        Me.lblReportSubHeader.Top = 0.3410833!
        Me.lblReportSubHeader.Width = 4.231917!
        '
        'ReportFooter1
        '
        Me.ReportFooter1.Height = 0.0!
        Me.ReportFooter1.Name = "ReportFooter1"
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.Height = 0.365!
        Me.lblDisclaimer.HyperLink = Nothing
        Me.lblDisclaimer.Left = 0.177!
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.Style = "font-size: 9.75pt; font-style: italic; font-weight: bold"
        Me.lblDisclaimer.Text = "When an inadequate age is scanned for an age restricted item, all unqualified age " & _
            "restricted items are removed from the receipt and can not be re-added." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblDisclaimer.Top = 0.0!
        Me.lblDisclaimer.Width = 7.628!
        '
        'rptRejectedSales
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.885417!
        Me.Sections.Add(Me.ReportHeader1)
        Me.Sections.Add(Me.PageHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.PageFooter1)
        Me.Sections.Add(Me.ReportFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblTxnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSalesReceiptNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCardNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBirthdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTxnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSalesReceiptNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCardNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBirthdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReportHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReportSubHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDisclaimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents ReportHeader1 As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents ReportFooter1 As DataDynamics.ActiveReports.ReportFooter
    Private WithEvents lblReportHeader As DataDynamics.ActiveReports.Label
    Private WithEvents lblReportSubHeader As DataDynamics.ActiveReports.Label
    Private WithEvents lblTxnDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblSalesReceiptNumber As DataDynamics.ActiveReports.Label
    Private WithEvents lblCardNumber As DataDynamics.ActiveReports.Label
    Private WithEvents lblBirthdate As DataDynamics.ActiveReports.Label
    Private WithEvents txtTxnDate As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtSalesReceiptNumber As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCardNumber As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtBirthdate As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblAge As DataDynamics.ActiveReports.Label
    Private WithEvents txtAge As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblDisclaimer As DataDynamics.ActiveReports.Label
End Class
