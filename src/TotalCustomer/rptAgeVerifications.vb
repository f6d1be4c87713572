Public Class rptAgeVerifications
    Dim startDate As Date
    Dim endDate As Date

    Public Sub New(ByVal inSDate As Date, ByVal inEDate As Date)
        Try
            ' This call is required by the designer.
            InitializeComponent()
            startDate = inSDate
            endDate = inEDate
            ' Add any initialization after the InitializeComponent() call.
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.rptAgeVerifications.New() --- " & ex.Message, POSLoggerSeverity.Error)
        End Try

    End Sub

    Private Sub rptAgeVerifications_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Try
            'set the margins
            Me.PageSettings.Margins.Left = 0.2!
            Me.PageSettings.Margins.Right = 0.2!
            Me.PageSettings.Margins.Top = 0.5!
            Me.PageSettings.Margins.Bottom = 0.5!

            Me.lblReportSubHeader.Text = "Report Span from: " & Me.startDate.ToShortDateString & " to: " & Me.endDate.ToShortDateString

            ' The range is set in the constructor, so the subheader and the query use the same
            ' dates.
            Me.DataSource = APP_Data.clsData.AgeVerificationHistory(APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCDatafile"), Me.startDate, Me.endDate, False)

        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.rptAgeVerifications.ReportStart() --- " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Card number, birthdate and sale time have no bound field, so they are filled here for each
    ''' row.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Try
            ' If this cast or a later one throws, the error is only logged and the rest of this
            ' row is not set.
            Dim LicNumber As String = CStr(Me.DataLayer.Fields("LicNum").Value)
            If LicNumber.Length > 4 Then
                ' Keeps the first two and last two characters and replaces the middle with X, so
                ' the length is unchanged. For example, "A1234567" becomes "A1XXXX67". A number of
                ' four characters or fewer has no middle and is printed as it is.
                Me.txtCardNumber.Text = Microsoft.VisualBasic.Left(LicNumber, 2) & Microsoft.VisualBasic.Right(LicNumber, 2).PadLeft(LicNumber.Length - 2, "X"c)
            Else
                Me.txtCardNumber.Text = LicNumber
            End If
            Me.txtBirthdate.Text = CDate(Me.DataLayer.Fields("DOB").Value).ToShortDateString
            Me.txtTxnDate.Text = CDate(Me.DataLayer.Fields("DateScanned").Value).ToString
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.rptAgeVerifications.Detail_Format() --- " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub
End Class
