<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class rptAgeVerifications
    Inherits DataDynamics.ActiveReports.ActiveReport

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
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
    Private WithEvents lblRecordNumber As DataDynamics.ActiveReports.Label
    Private WithEvents txtRecordNumber As DataDynamics.ActiveReports.TextBox
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(rptAgeVerifications))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblTxnDate = New DataDynamics.ActiveReports.Label
        Me.lblSalesReceiptNumber = New DataDynamics.ActiveReports.Label
        Me.lblCardNumber = New DataDynamics.ActiveReports.Label
        Me.lblBirthdate = New DataDynamics.ActiveReports.Label
        Me.lblRecordNumber = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtTxnDate = New DataDynamics.ActiveReports.TextBox
        Me.txtSalesReceiptNumber = New DataDynamics.ActiveReports.TextBox
        Me.txtCardNumber = New DataDynamics.ActiveReports.TextBox
        Me.txtBirthdate = New DataDynamics.ActiveReports.TextBox
        Me.txtRecordNumber = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.ReportHeader = New DataDynamics.ActiveReports.ReportHeader
        Me.lblReportHeader = New DataDynamics.ActiveReports.Label
        Me.lblReportSubHeader = New DataDynamics.ActiveReports.Label
        Me.ReportFooter = New DataDynamics.ActiveReports.ReportFooter
        CType(Me.lblTxnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSalesReceiptNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCardNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBirthdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRecordNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTxnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSalesReceiptNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCardNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBirthdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRecordNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReportHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReportSubHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTxnDate, Me.lblSalesReceiptNumber, Me.lblCardNumber, Me.lblBirthdate, Me.lblRecordNumber})
        Me.PageHeader.Height = 0.221!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblTxnDate
        '
        Me.lblTxnDate.Height = 0.2!
        Me.lblTxnDate.HyperLink = Nothing
        Me.lblTxnDate.Left = 0.07300001!
        Me.lblTxnDate.Name = "lblTxnDate"
        Me.lblTxnDate.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblTxnDate.Text = "Date/Time of Sale"
        Me.lblTxnDate.Top = 0.001!
        Me.lblTxnDate.Width = 1.542!
        '
        'lblSalesReceiptNumber
        '
        Me.lblSalesReceiptNumber.Height = 0.2!
        Me.lblSalesReceiptNumber.HyperLink = Nothing
        Me.lblSalesReceiptNumber.Left = 1.719!
        Me.lblSalesReceiptNumber.Name = "lblSalesReceiptNumber"
        Me.lblSalesReceiptNumber.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblSalesReceiptNumber.Text = "Sales Receipt #"
        Me.lblSalesReceiptNumber.Top = 0.001!
        Me.lblSalesReceiptNumber.Width = 1.187!
        '
        'lblCardNumber
        '
        Me.lblCardNumber.Height = 0.2!
        Me.lblCardNumber.HyperLink = Nothing
        Me.lblCardNumber.Left = 4.071!
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblCardNumber.Text = "ID Card #"
        Me.lblCardNumber.Top = 0.001!
        Me.lblCardNumber.Width = 1.739!
        '
        'lblBirthdate
        '
        Me.lblBirthdate.Height = 0.2!
        Me.lblBirthdate.HyperLink = Nothing
        Me.lblBirthdate.Left = 5.966!
        Me.lblBirthdate.Name = "lblBirthdate"
        Me.lblBirthdate.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblBirthdate.Text = "Birthdate"
        Me.lblBirthdate.Top = 0.001!
        Me.lblBirthdate.Width = 0.8660004!
        '
        'lblRecordNumber
        '
        Me.lblRecordNumber.Height = 0.2!
        Me.lblRecordNumber.HyperLink = Nothing
        Me.lblRecordNumber.Left = 2.989!
        Me.lblRecordNumber.Name = "lblRecordNumber"
        Me.lblRecordNumber.Style = "font-family: Times New Roman; font-size: 9.75pt; font-style: italic; font-weight:" & _
            " bold; ddo-char-set: 0"
        Me.lblRecordNumber.Text = "Record #"
        Me.lblRecordNumber.Top = 0!
        Me.lblRecordNumber.Width = 0.9989998!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtTxnDate, Me.txtSalesReceiptNumber, Me.txtCardNumber, Me.txtBirthdate, Me.txtRecordNumber})
        Me.Detail.Height = 0.2604167!
        Me.Detail.Name = "Detail"
        '
        'txtTxnDate
        '
        Me.txtTxnDate.Height = 0.2!
        Me.txtTxnDate.Left = 0.07300001!
        Me.txtTxnDate.Name = "txtTxnDate"
        Me.txtTxnDate.OutputFormat = resources.GetString("txtTxnDate.OutputFormat")
        Me.txtTxnDate.Text = "Txn Date"
        Me.txtTxnDate.Top = 0!
        Me.txtTxnDate.Width = 1.542!
        '
        'txtSalesReceiptNumber
        '
        Me.txtSalesReceiptNumber.DataField = "SalesReceiptNumber"
        Me.txtSalesReceiptNumber.Height = 0.2!
        Me.txtSalesReceiptNumber.Left = 1.719!
        Me.txtSalesReceiptNumber.Name = "txtSalesReceiptNumber"
        Me.txtSalesReceiptNumber.Text = "Receipt Number"
        Me.txtSalesReceiptNumber.Top = 0!
        Me.txtSalesReceiptNumber.Width = 1.187!
        '
        'txtCardNumber
        '
        Me.txtCardNumber.Height = 0.2!
        Me.txtCardNumber.Left = 4.071!
        Me.txtCardNumber.Name = "txtCardNumber"
        Me.txtCardNumber.Text = "Card Number"
        Me.txtCardNumber.Top = 0!
        Me.txtCardNumber.Width = 1.739!
        '
        'txtBirthdate
        '
        Me.txtBirthdate.Height = 0.2!
        Me.txtBirthdate.Left = 5.966022!
        Me.txtBirthdate.Name = "txtBirthdate"
        Me.txtBirthdate.OutputFormat = resources.GetString("txtBirthdate.OutputFormat")
        Me.txtBirthdate.Text = "Birthdate"
        Me.txtBirthdate.Top = 0!
        Me.txtBirthdate.Width = 0.8660004!
        '
        'txtRecordNumber
        '
        Me.txtRecordNumber.DataField = "Idx"
        Me.txtRecordNumber.Height = 0.2!
        Me.txtRecordNumber.Left = 2.989!
        Me.txtRecordNumber.Name = "txtRecordNumber"
        Me.txtRecordNumber.Text = "Record Number"
        Me.txtRecordNumber.Top = 0!
        Me.txtRecordNumber.Width = 0.9990001!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblReportHeader, Me.lblReportSubHeader})
        Me.ReportHeader.Height = 0.5!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'lblReportHeader
        '
        Me.lblReportHeader.Height = 0.3750834!
        Me.lblReportHeader.HyperLink = Nothing
        Me.lblReportHeader.Left = 0.07291666!
        Me.lblReportHeader.Name = "lblReportHeader"
        Me.lblReportHeader.Style = "font-family: Times New Roman; font-size: 21.75pt; font-style: italic; ddo-char-se" & _
            "t: 0"
        Me.lblReportHeader.Text = "ID Verification History"
        Me.lblReportHeader.Top = 0.07291666!
        Me.lblReportHeader.Width = 3.447917!
        '
        'lblReportSubHeader
        '
        Me.lblReportSubHeader.Height = 0.2!
        Me.lblReportSubHeader.HyperLink = Nothing
        Me.lblReportSubHeader.Left = 3.604!
        Me.lblReportSubHeader.Name = "lblReportSubHeader"
        Me.lblReportSubHeader.Style = ""
        Me.lblReportSubHeader.Text = "SubHeader"
        Me.lblReportSubHeader.Top = 0.248!
        Me.lblReportSubHeader.Width = 2.792!
        '
        'ReportFooter
        '
        Me.ReportFooter.Height = 0.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'rptAgeVerifications
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.479167!
        Me.Sections.Add(Me.ReportHeader)
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.Sections.Add(Me.ReportFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " & _
                    "font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblTxnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSalesReceiptNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCardNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBirthdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRecordNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTxnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSalesReceiptNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCardNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBirthdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRecordNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReportHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReportSubHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
