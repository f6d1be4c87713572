' Holds the add-in's process-wide state in one module, so forms and helpers can read and write the
' same values without passing them around. It keeps the chosen customer record, the host window
' handle, scanned card data, licensing status, the configuration file paths, the feature switches
' and single shared instances of the setup and option forms. Anything assigned here is visible to
' every caller for the life of the process.
Imports DeployLX.Licensing.v5
Imports Ability.Objects
Imports Intuit.RSG.AddonContracts.Host

Module APP_Globals

    Public g_ChosenRecord As obj_Customer

    Public POS_hWnd As IntPtr

    Public g_UserChosenAction As String

    Public g_idcard As IdentificationCard

    Public g_cardstring As String = ""

    Public _SalesReceiptEntity As IPOSEntity


    Public ReadOnly UseLicensing As Boolean = True

    Public ReadOnly App_Name As String = "Northwind Total Customer"

    ''' <summary>
    ''' The date is built from separate numbers into a text that CDate then parses, so how it is
    ''' read depends on the current culture's date order.
    ''' </summary>
    Public ReadOnly timedExpire As Date = CDate(11 & "/" & 1 & "/" & 2012)

    Public LicenceIsValid As Boolean = False

    Public _license As SecureLicense

    Public IsEnabled As Boolean = False


    ''' <summary>
    ''' The folder path ends with a backslash, so the file names below are simply appended to it;
    ''' both full paths are fixed when the module initializes.
    ''' </summary>
    Public ConfigFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Northwind Software\Total Customer\"
    Public configFileName As String = "TotalCustomer.config"

    Public ReadOnly configFileFullPath As String = ConfigFilePath & configFileName

    Public ReadOnly BlackListFileName As String = "TCBlackList.config"
    Public ReadOnly BlackListFullPath As String = ConfigFilePath & BlackListFileName

    Public ReadOnly DataFileName As String = "Northwind.TotalCustomer.V10.acdf"

    ''' <summary>
    ''' Each feature switch starts out enabled until other code sets it.
    ''' </summary>
    Public useAgeVerification As Boolean = True
    Public useInstantCustomer As Boolean = True
    Public useMembership As Boolean = True
    Public useAutoZip As Boolean = True
    Public usePurchasingLimits As Boolean = True

    Public stopThread As Boolean

    Friend SetupInterview As frmSetupInterview
    Friend AgeVerificationPrompt As frmAgeVerificationPrompt
    Friend InstantCustomerPrompt As frmInstantCustomerPrompt
    Friend CustomerVendorMatch As frmCustomerVendorMatch

    Friend Welcome As frmWelcome
    Friend GeneralOptions As frmGeneralOptions
    Friend AgeVerificationOptions As frmAgeVerificationOptions
    Friend InstantCustomerOptions As frmInstantCustomerOptions
    Friend MembershipOptions As frmMembershipOptions
    Friend PurchasingLimits As frmPurchasingLimits
    Friend Licensing As frmLicensing
    Friend Complete As frmComplete

End Module
