Public Class frmScannerDebug
    Private keycount As Integer = 0
    Private heldkeys As New HashSet(Of Keys)
    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        txtScanValue.Text = ""
        txtScanKeyCodes.Text = ""
    End Sub

    ''' <summary>
    ''' keycount is the number of keys held down. Keys pressed together are joined, for example
    ''' "16/ShiftKey + 65/A". The repeats of a key held down are not counted again.
    ''' </summary>
    Private Sub txtScanValue_KeyDown(sender As Object, e As KeyEventArgs) Handles txtScanValue.KeyDown
        If Not heldkeys.Add(e.KeyCode) Then Exit Sub
        keycount += 1
        If keycount > 1 Then
            txtScanKeyCodes.Text += " + "
        End If
        txtScanKeyCodes.Text += e.KeyCode & "/" & e.KeyCode.ToString()
        txtScanKeyCodes.SelectionStart = txtScanKeyCodes.TextLength
        txtScanKeyCodes.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' A line break is added only when every held key is released, so each chord goes on its own
    ''' line. A key pressed before the box had focus was not counted, so neither is its release.
    ''' </summary>
    Private Sub txtScanValue_KeyUp(sender As Object, e As KeyEventArgs) Handles txtScanValue.KeyUp
        If Not heldkeys.Remove(e.KeyCode) Then Exit Sub
        keycount -= 1
        If keycount = 0 Then
            txtScanKeyCodes.Text += vbCrLf
        End If
    End Sub

    Private Sub cmdSelectAll_Click(sender As Object, e As EventArgs) Handles cmdSelectAll.Click
        txtScanKeyCodes.SelectAll()
    End Sub

    Private Sub txtScanValue_TextChanged(sender As Object, e As EventArgs) Handles txtScanValue.TextChanged

    End Sub
End Class
