''' <summary>
''' A dark, half transparent overlay laid over the point of sale window while a dialog of the
''' add-on is open. It shows the app name and title in its middle.
''' </summary>
Public Class frmOverlayBlackout

    Public Sub New(ByVal inLocation As Point, ByVal inHeight As Integer, ByVal inWidth As Integer, ByVal inAppName As String, ByVal inTitle As String)
        InitializeComponent()
        Me.Location = inLocation
        Me.Size = New Size(inWidth, inHeight)
        lblTitle.Text = (inAppName & vbCrLf & inTitle).Trim
    End Sub

End Class
