' Shows the current license details and offers buttons to register or deactivate through
' SharedLicense. Each action ends by calling SetLabels, which rebuilds the text from the shared
' _license object and then sets which button is usable through SetLicenseButtons. When
' UseLicensing is off, fixed text is shown and both buttons are disabled.
Imports Ability.Resources, DeployLX.Licensing.v5, DeployLX.Licensing.v5.Model
Public Class frmLicensing
    Private Sub frmLicensing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetLabels()
            ' Both button icons are PNG resources scaled to 32 by 32 pixels; if extraction fails,
            ' the error is logged and the labels set just before stay in place.
            btnRegister.Image = Display.AddResizedImageToButton(Extract.png("iLock"), 32, 32)
            btnDeactivate.Image = Display.AddResizedImageToButton(Extract.png("iUnlock"), 32, 32)
        Catch ex As Exception
            WriteLog("TotalCustomer.frmLicensing_Load() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub Me_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Try
            SetupInterview.HideSupportBox(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Try
            ' The Boolean from ShowRegistration is ignored, and the labels are refreshed either
            ' way, because registration can change the license in place.
            SharedLicense.ShowRegistration()
            SetLabels()
        Catch ex As Exception
            WriteLog("TotalCustomer.frmLicensing.btnRegister_Click() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeactivate.Click
        Try
            SharedLicense.Deactivate(Me)
            SetLabels()
        Catch ex As Exception
            WriteLog("TotalCustomer.frmLicensing.btnDeactivate_Click() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub SetLabels()
        Try
            ' With licensing on, the header lists the assembly name, the version, and then the
            ' license edition or an unregistered notice, each on its own line.
            If UseLicensing Then
                lblHeader.Text = GetAssemblyName() & vbCrLf
                lblHeader.Text &= GetAssemblyVersionString() & vbCrLf
                If _license IsNot Nothing Then
                    lblHeader.Text &= _license.Edition & vbCrLf
                Else
                    lblHeader.Text &= "Un-Registered Version" & vbCrLf
                End If
                If _license IsNot Nothing Then
                    If _license.IsUnlocked Then
                        lblInfoHeader.Text = "Licensed To:" & vbCrLf
                    Else
                        lblInfoHeader.Text = String.Empty
                    End If
                Else
                    lblInfoHeader.Text = String.Empty
                End If
                ' When _license is Nothing, the name, organization and serial labels keep whatever
                ' text they already held.
                If _license IsNot Nothing Then
                    lblName.Text = _license.RegistrationInfo("Name")
                    lblOrganization.Text = _license.RegistrationInfo("Organization")
                    lblSerialNumber.Text = _license.SerialNumber
                End If
                SetLicenseButtons()
            Else
                ' With licensing off, the header is fixed text, every detail label is cleared, and
                ' both buttons and Label2 are disabled.
                lblHeader.Text = "Northwind Total Customer©" & vbCrLf
                lblHeader.Text &= "version 1.0" & vbCrLf
                lblInfoHeader.Text = String.Empty
                lblName.Text = String.Empty
                lblOrganization.Text = String.Empty
                lblSerialNumber.Text = String.Empty
                btnRegister.Enabled = False
                btnDeactivate.Enabled = False
                Label2.Enabled = False
            End If
        Catch ex As Exception
            WriteLog("TotalCustomer.frmLicensing.SetLabels() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub SetLicenseButtons()
        Try
            If _license IsNot Nothing Then
                ' The two buttons always take opposite states: register stays usable while the
                ' license is not unlocked and deactivate once it is; with no license, only
                ' register is usable.
                btnRegister.Enabled = Not _license.IsUnlocked
                btnDeactivate.Enabled = _license.IsUnlocked
            Else
                btnRegister.Enabled = True
                btnDeactivate.Enabled = False
            End If
        Catch ex As Exception
            WriteLog("TotalCustomer.frmLicensing.SetLicenseButtons() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub
End Class
