Imports System.Drawing.Drawing2D

''' <summary>
''' Asks for a report's date range. The caller sets StartDte and EndDte before ShowDialog and reads
''' them after; Cancel leaves StartDte at DateTime.MinValue.
''' </summary>
Public Class frmDatePrompt
    Public StartDte As DateTime
    Public EndDte As DateTime

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Using linearBrush As New LinearGradientBrush(New Point(0, lblHeader.Height), New Point(0, Me.Height), Color.Gray, Color.LightGray)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        End Using
    End Sub

    Private Sub frmDatePrompt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If StartDte <> DateTime.MinValue Then dtpStart.Value = StartDte
        If EndDte <> DateTime.MinValue Then dtpEnd.Value = EndDte
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        StartDte = dtpStart.Value.Date
        EndDte = dtpEnd.Value.Date
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        StartDte = DateTime.MinValue
        Me.Close()
    End Sub

End Class
