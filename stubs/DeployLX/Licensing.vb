' Stand-in for the licensing library and its licence server, which cannot be had here.
' It always refuses: Validate throws NoLicenseException whatever it is given, no SecureLicense is
' ever handed out, registration returns nothing and Deactivate returns False.
Imports System.ComponentModel

Namespace DeployLX.Licensing.v5

    Public Class NoLicenseException
        Inherits Exception
        Public Sub New()
            MyBase.New("No valid license was found.")
        End Sub
    End Class

    Public Class LicenseEventArgs
        Inherits EventArgs
    End Class

    Public Class SecureLicense
        Implements IDisposable

        ' No licence object is created outside this library, and this library creates none.
        Private Sub New()
        End Sub

        Public ReadOnly Property IsActivated As Boolean = False
        Public ReadOnly Property IsTrial As Boolean = False
        Public ReadOnly Property IsUnlocked As Boolean = False
        Public ReadOnly Property WasUnlockedThisTime As Boolean = False
        Public ReadOnly Property Edition As String = String.Empty
        Public ReadOnly Property SerialNumber As String = String.Empty

        Public ReadOnly Property RegistrationInfo(ByVal name As String) As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>The registration cannot reach a licence server: nothing is unlocked.</summary>
        Public Function ShowRegistrationForm(ByVal instance As Object, ByVal type As Type, ByVal request As Model.LicenseValidationRequestInfo) As SecureLicense
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SecureLicenseManager
        Inherits LicenseProvider

        Public Shared Event DelayedValidationComplete As EventHandler(Of LicenseEventArgs)
        Public Shared Event DelayedValidationFailed As EventHandler(Of LicenseEventArgs)

        Public Shared Function Validate(ByVal instance As Object, ByVal type As Type, ByVal request As Model.LicenseValidationRequestInfo) As SecureLicense
            Throw New NoLicenseException()
        End Function

        Public Shared Function Deactivate(ByVal license As SecureLicense, ByVal instance As Object, ByVal type As Type, ByVal request As Model.LicenseValidationRequestInfo) As Boolean
            Return False
        End Function

        Public Overrides Function GetLicense(context As LicenseContext, type As Type, instance As Object, allowExceptions As Boolean) As License
            If allowExceptions Then Throw New NoLicenseException()
            Return Nothing
        End Function
    End Class

End Namespace

Namespace DeployLX.Licensing.v5.Model

    Public Class LicenseValidationRequestInfo
        Public Property DontShowForms As Boolean
    End Class

End Namespace
