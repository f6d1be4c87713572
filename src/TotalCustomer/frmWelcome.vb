''' <summary>
''' Welcome form that loads its info-tip image when opened, logging any load failure as an error,
''' and on mouse entry calls SetupInterview.HideSupportBox, ignoring any errors.
''' </summary>
Class frmWelcome
    Private Sub frmWelcome_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.pbInfoTip.Image = Ability.Resources.Extract.png("QB_Check_I")

        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmWelcome.Load() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub Me_MouseEnter(sender As Object, e As System.EventArgs) Handles MyBase.MouseEnter
        Try
            SetupInterview.HideSupportBox(sender, e)

        Catch ex As Exception

        End Try
    End Sub

End Class
