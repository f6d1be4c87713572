''' <summary>
''' The setup interview's last page.
''' </summary>
Public Class frmComplete

    Private Sub Me_MouseEnter(sender As Object, e As System.EventArgs) Handles MyBase.MouseEnter
        Try
            SetupInterview.HideSupportBox(sender, e)
        Catch ex As Exception
        End Try
    End Sub

End Class
