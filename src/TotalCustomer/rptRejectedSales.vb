' Lays out an ActiveReports report of age verification history records for a date span. The
' constructor stores the span, and ReportStart reads it to set the subheader and load the data
' source. Detail_Format then fills each row from the current record and works out the age at the
' time of the scan. Each handler logs any exception instead of rethrowing it.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Public Class rptRejectedSales
    Dim startDate As Date
    Dim endDate As Date
    ''' <summary>
    ''' The dates must be set here because ReportStart, which runs later, reads them.
    ''' </summary>
    Public Sub New(ByVal inSDate As Date, ByVal inEDate As Date)
        MyBase.New()
        Try
            'This call is required by the ActiveReports Designer.
            InitializeComponent()

            startDate = inSDate
            endDate = inEDate
            'Add any initialization after the InitializeComponent() call.
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.rptRejectedSales.New() --- " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub rptRejectedSales_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Try
            Me.PageSettings.Margins.Left = 0.2
            Me.PageSettings.Margins.Right = 0.2
            Me.PageSettings.Margins.Top = 0.5
            Me.PageSettings.Margins.Bottom = 0.5

            lblReportSubHeader.Text = "Report Span from: " & startDate.ToShortDateString & " to: " & endDate.ToShortDateString

            ' The records are loaded for the same span from the data file path kept under the
            ' "TCDatafile" config key.
            Me.DataSource = clsData.AgeVerificationHistory(cfgGet(configFileFullPath, "TCDatafile"), startDate, endDate, True)
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.rptRejectedSales.ReportStart() --- " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' A null or non-date field makes CDate throw, so the row keeps only the fields set before
        ' the failure.
        Try
            Me.txtTxnDate.Text = CDate(Me.DataLayer.Fields("DateScanned").Value).ToString
            Me.txtSalesReceiptNumber.Text = CStr(Me.DataLayer.Fields("SalesReceiptNumber").Value)
            Me.txtCardNumber.Text = CStr(Me.DataLayer.Fields("LicNum").Value)
            Me.txtBirthdate.Text = CDate(Me.DataLayer.Fields("DOB").Value).ToShortDateString
            Dim birthDate As Date = CDate(Me.DataLayer.Fields("DOB").Value)
            Dim testDate As Date = CDate(Me.DataLayer.Fields("DateScanned").Value)

            ' Born 2000-06-15 and scanned 2024-03-01 gives 24 here; the 2024 birthday is still
            ' ahead, so the check below lowers it to 23.
            Dim inYears As Integer = testDate.Year - birthDate.Year

            If (birthDate.AddYears(inYears) > testDate) Then
                inYears = inYears - 1

            End If
            Me.txtAge.Text = inYears.ToString
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.rptRejectedSales.Detail_Format() --- " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub ReportHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportHeader1.Format

    End Sub

End Class
