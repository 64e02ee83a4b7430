Option Strict On
Option Explicit On


Namespace App
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend NotInheritable Class StringResources

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("A.c7f150349b40e341db4348d573b2bd5b3", GetType(StringResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property ACategoryWithTheNameX0AlreadyExistsPleaseChooseADifferentName() As String
            Get
                Return ResourceManager.GetString("ACategoryWithTheNameX0AlreadyExistsPleaseChooseADifferentName", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property ACatogoryWithTheNameX0AlreadyExistsPleaseChooseADifferentName() As String
            Get
                Return ResourceManager.GetString("ACatogoryWithTheNameX0AlreadyExistsPleaseChooseADifferentName", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property AreYouSureYouWantToResetFilecategoriesToDefaultFactorySettings() As String
            Get
                Return ResourceManager.GetString("AreYouSureYouWantToResetFilecategoriesToDefaultFactorySettings", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property Can_not_register_hotkey__Please_try_a_different_key_combination() As String
            Get
                Return ResourceManager.GetString("Can_not_register_hotkey__Please_try_a_different_key_combination", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property Cancelled() As String
            Get
                Return ResourceManager.GetString("Cancelled", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property CancelScanning() As String
            Get
                Return ResourceManager.GetString("CancelScanning", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property CanNotRegisterHotkeyNoValidKeySupplied() As String
            Get
                Return ResourceManager.GetString("CanNotRegisterHotkeyNoValidKeySupplied", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property Completed() As String
            Get
                Return ResourceManager.GetString("Completed", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property DaysRemainingInEvaluationPeriodX0() As String
            Get
                Return ResourceManager.GetString("DaysRemainingInEvaluationPeriodX0", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property FileCategoriesItemAll() As String
            Get
                Return ResourceManager.GetString("FileCategoriesItemAll", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property FilescannerIsDisabledNoValidLicense() As String
            Get
                Return ResourceManager.GetString("FilescannerIsDisabledNoValidLicense", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property FilteredX0FileSOfX1Files() As String
            Get
                Return ResourceManager.GetString("FilteredX0FileSOfX1Files", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property INVALIDLICENSE() As String
            Get
                Return ResourceManager.GetString("INVALIDLICENSE", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property InvalidLicensePleaseContactUsAtSupportZalrevik() As String
            Get
                Return ResourceManager.GetString("InvalidLicensePleaseContactUsAtSupportZalrevik", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property LicensedTo() As String
            Get
                Return ResourceManager.GetString("LicensedTo", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property LicensedToEVALUATIONLICENSE() As String
            Get
                Return ResourceManager.GetString("LicensedToEVALUATIONLICENSE", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property LicenseExpirationDateX0() As String
            Get
                Return ResourceManager.GetString("LicenseExpirationDateX0", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property LicenseStatusX0() As String
            Get
                Return ResourceManager.GetString("LicenseStatusX0", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property NewCategory() As String
            Get
                Return ResourceManager.GetString("NewCategory", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property NoFilesLoadedPressScanFilesToScanYourDrive() As String
            Get
                Return ResourceManager.GetString("NoFilesLoadedPressScanFilesToScanYourDrive", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property NoLicenseFoundPleasePurchaseAValidLicenseA() As String
            Get
                Return ResourceManager.GetString("NoLicenseFoundPleasePurchaseAValidLicenseA", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property PleaseGiveTheNameForTheNewCategory() As String
            Get
                Return ResourceManager.GetString("PleaseGiveTheNameForTheNewCategory", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property PreviewOfThisFileTypeIsNotYetSupported() As String
            Get
                Return ResourceManager.GetString("PreviewOfThisFileTypeIsNotYetSupported", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property PurchaseUrl() As String
            Get
                Return ResourceManager.GetString("PurchaseUrl", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property ScanFiles() As String
            Get
                Return ResourceManager.GetString("ScanFiles", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property ScanningInProgress() As String
            Get
                Return ResourceManager.GetString("ScanningInProgress", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property ScanProgressText() As String
            Get
                Return ResourceManager.GetString("ScanProgressText", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property Started() As String
            Get
                Return ResourceManager.GetString("Started", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property TheZALREVIKFileScannerIsOfferedByX0() As String
            Get
                Return ResourceManager.GetString("TheZALREVIKFileScannerIsOfferedByX0", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property VersionX0() As String
            Get
                Return ResourceManager.GetString("VersionX0", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property WindowsDeniesAccessToThisFilePreviewOfThisFileIsNotPossible() As String
            Get
                Return ResourceManager.GetString("WindowsDeniesAccessToThisFilePreviewOfThisFileIsNotPossible", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property YourAnnualLicenseForTheZALREVIKFileScannerExpiresInXDays() As String
            Get
                Return ResourceManager.GetString("YourAnnualLicenseForTheZALREVIKFileScannerExpiresInXDays", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property YourAnnualLicenseForTheZALREVIKFileScannerHasExpired() As String
            Get
                Return ResourceManager.GetString("YourAnnualLicenseForTheZALREVIKFileScannerHasExpired", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property LicenseOwnerText() As String
            Get
                Return ResourceManager.GetString("LicenseOwnerText", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property MaximumUsersText() As String
            Get
                Return ResourceManager.GetString("MaximumUsersText", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property NetworkLicenseText() As String
            Get
                Return ResourceManager.GetString("NetworkLicenseText", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property CategoryExistsMessage() As String
            Get
                Return ResourceManager.GetString("CategoryExistsMessage", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property ExpiresText() As String
            Get
                Return ResourceManager.GetString("ExpiresText", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property LicenseTypeText() As String
            Get
                Return ResourceManager.GetString("LicenseTypeText", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend Shared ReadOnly Property VersionCaption() As String
            Get
                Return ResourceManager.GetString("VersionCaption", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
