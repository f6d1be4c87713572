' Checks the application's license and keeps the outcome in the shared _license object and
' LicenceIsValid flag, which frmLicensing also reads. AssertLicense validates through
' SecureLicenseManager and falls back to a silent instance validation that still accepts trial
' licenses. Delayed-validation events can clear the flag later. ShowRegistration and Deactivate
' act on whatever _license holds, so it has to be filled before registration can do anything.
Imports DeployLX.Licensing.v5
Imports DeployLX.Licensing.v5.Model

''' <summary>
''' This attribute is what lets the type-based Validate calls below find this class's license
''' through SecureLicenseManager.
''' </summary>
<System.ComponentModel.LicenseProvider(GetType(SecureLicenseManager))>
Public Class SharedLicense

    Public Sub AssertLicense()
        Try
            LicenceIsValid = True
            ' LicenceIsValid starts True and is cleared only by a failure path, or by the
            ' delayed-failure handler subscribed here once Validate has already returned.
            AddHandler SecureLicenseManager.DelayedValidationComplete, AddressOf SecureLicenseManager_DelayedValidationComplete
            AddHandler SecureLicenseManager.DelayedValidationFailed, AddressOf SecureLicenseManager_DelayedValidationFailed
            Dim request = New LicenseValidationRequestInfo()
            _license = SecureLicenseManager.Validate(Nothing, GetType(SharedLicense), request)
        Catch ex As NoLicenseException
            ' When no license is found, validation is retried against this instance with forms
            ' suppressed; only a trial license keeps LicenceIsValid True, and any exception from
            ' the retry sets it False.
            Try
                Dim request = New LicenseValidationRequestInfo()
                request.DontShowForms = True
                _license = SecureLicenseManager.Validate(Me, Nothing, request)
                If _license.IsTrial Then
                    LicenceIsValid = True
                Else
                    LicenceIsValid = False
                End If

            Catch
                LicenceIsValid = False
            End Try
        Catch ex As Exception
            ' Any other licensing exception marks the license invalid and alerts the user with a
            ' critical message box.
            LicenceIsValid = False
            MsgBox("Licensing Error. Please call 1-800-555-0100 for assistance.", MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Sub SecureLicenseManager_DelayedValidationFailed(ByVal sender As Object, ByVal e As DeployLX.Licensing.v5.LicenseEventArgs)
        LicenceIsValid = False
    End Sub

    Sub SecureLicenseManager_DelayedValidationComplete(ByVal sender As Object, ByVal e As DeployLX.Licensing.v5.LicenseEventArgs)
        ' Processes pending window messages when delayed validation finishes; it leaves
        ' LicenceIsValid unchanged.
        Application.DoEvents()
    End Sub

    Public Shared Function ShowRegistration() As Boolean
        Dim result As Boolean
        Try

            If _license Is Nothing Then
                Return False
            Else
                Dim request = New LicenseValidationRequestInfo()
                'This will show the registration form. If the user enters a license successfully, it will return a new SecureLicense.
                Dim newLicense = _license.ShowRegistrationForm(Nothing, GetType(SharedLicense), request)

                ' The result is True only when the form hands back a different object, which
                ' replaces the old one after it is disposed; getting back the same object or none
                ' gives False.
                If newLicense IsNot Nothing AndAlso newLicense IsNot _license Then
                    'A new SecureLicense is returned if and only if the user successfully unlocks the
                    'product. For trials, the existing license object changes but the object itself is
                    'not replaced with a new one:
                    _license.Dispose()
                    _license = newLicense
                    result = True
                Else : result = False
                End If
                ' LicenceIsValid follows WasUnlockedThisTime rather than result, so a license
                ' changed in place can become valid while the function still returns False.
                If Not (_license.WasUnlockedThisTime) Then
                Else
                    LicenceIsValid = True
                End If
            End If
            Return result
        Catch ex As Exception
            WriteLog("TotalCustomer.frmLicensing.ShowRegistration() --- " & ex.Message, POSLoggerSeverity.Error)
            Return False
        End Try

    End Function

    Public Shared Sub Deactivate(ByRef frm As Object)
        Try
            ' Validates lazily when no license object exists yet, so deactivation can run even if
            ' AssertLicense has not.
            If _license Is Nothing Then
                WriteLog("TotalCustomer.frmLicensing.SharedLicense.Deactivate() --- SecureLicenseManager.Validate", POSLoggerSeverity.Debug)
                _license = SecureLicenseManager.Validate(Nothing, GetType(SharedLicense), Nothing)
            End If
            If _license.IsActivated = False Then
                MsgBox("No Licence Found, cant deactivate.", MsgBoxStyle.OkOnly, "Remove Licence")
            Else
                If MsgBox("This will remove the licence from this machine and allow you to register it at another location, This requires an internet connection. Are you sure you want to do this?", MsgBoxStyle.YesNo, "Remove Licence") = MsgBoxResult.Yes Then
                    Try
                        If _license Is Nothing Then
                            MsgBox("Cant Create License Object, can't deactivate.", MsgBoxStyle.OkOnly, "Remove Licence")
                        Else
                            Dim request = New LicenseValidationRequestInfo()

                            ' On success only the flag is cleared; _license keeps the same object,
                            ' and SetLicenseButtons reads its state from it.
                            Dim success = SecureLicenseManager.Deactivate(_license, Nothing, GetType(SharedLicense), request)

                            If success Then
                                MsgBox("Licence Deactivated.", MsgBoxStyle.OkOnly, "Remove Licence")
                                LicenceIsValid = False
                            Else
                                MsgBox("Unable to Deactivate Licence.", MsgBoxStyle.OkOnly, "Remove Licence")
                            End If
                        End If
                    Catch ex As Exception
                        WriteLog("TotalCustomer.frmLicensing.SharedLicense.Deactivate() --- " & ex.Message, POSLoggerSeverity.Error)
                        MsgBox("Unable to Deactivate Licence.", MsgBoxStyle.OkOnly, "Remove Licence")
                    End Try


                End If
            End If
        Catch
        End Try

    End Sub


End Class
