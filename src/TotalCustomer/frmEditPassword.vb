Imports System.Drawing.Drawing2D

''' <summary>
''' Creates, changes or removes the password for manual age entry (PasswordProtectManualValue).
''' Mode is "create", "change" or "remove"; Valid is True only when that step was completed.
''' </summary>
Public Class frmEditPassword
    Private ReadOnly Mode As String
    Public Valid As Boolean = False

    Public Sub New(ByVal inMode As String)
        InitializeComponent()
        Mode = inMode.ToLower
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Using linearBrush As New LinearGradientBrush(New Point(0, lblHeader.Height), New Point(0, Me.Height), Color.Gray, Color.LightGray)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        End Using
    End Sub

    Private Sub frmEditPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Remove asks only for the current password, create only for the new one twice.
        Select Case Mode
            Case "create"
                lblHeader.Text = "Create Password"
                lblCurrent.Visible = False
                txtCurrent.Visible = False
            Case "change"
                lblHeader.Text = "Change Password"
            Case "remove"
                lblHeader.Text = "Remove Password"
                lblNew.Visible = False
                txtNew.Visible = False
                lblConfirm.Visible = False
                txtConfirm.Visible = False
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If SavePassword() Then Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the entries for this mode and saves the result. A wrong current password or a
    ''' mismatch is shown on the form and nothing is saved.
    ''' </summary>
    Friend Function SavePassword() As Boolean
        If Mode <> "create" AndAlso txtCurrent.Text <> cfgGet(configFileFullPath, "PasswordProtectManualValue") Then
            lblMessage.Text = "The current password is not correct."
            Return False
        End If
        If Mode = "remove" Then
            cfgSet(configFileFullPath, "PasswordProtectManualValue", String.Empty)
        ElseIf txtNew.Text = String.Empty Then
            lblMessage.Text = "The new password can not be empty."
            Return False
        ElseIf txtNew.Text <> txtConfirm.Text Then
            lblMessage.Text = "The new passwords do not match."
            Return False
        Else
            cfgSet(configFileFullPath, "PasswordProtectManualValue", txtNew.Text)
        End If
        Valid = True
        Return True
    End Function

End Class
