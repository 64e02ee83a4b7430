Namespace My
    ''' <summary>
    ''' The texts and images the forms read as My.Resources, taken from App.StringResources and
    ''' App.ImageResources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' Each property reads its value from App.StringResources or App.ImageResources on every
        ''' Get and stores nothing here. HideModuleName lets forms write
        ''' My.Resources.AllCategoriesText. This text labels the radio entry with value 0, which
        ''' InitializeCategories uses for all categories.
        ''' </summary>
        Friend ReadOnly Property AllCategoriesText() As String
            Get
                Return Global.App.StringResources.FileCategoriesItemAll
            End Get
        End Property

        Friend ReadOnly Property NewCategoryPrompt() As String
            Get
                Return Global.App.StringResources.PleaseGiveTheNameForTheNewCategory
            End Get
        End Property

        Friend ReadOnly Property NewCategoryTitle() As String
            Get
                Return Global.App.StringResources.NewCategory
            End Get
        End Property

        Friend ReadOnly Property CategoryExistsMessage() As String
            Get
                Return Global.App.StringResources.CategoryExistsMessage
            End Get
        End Property

        Friend ReadOnly Property ResetCategoriesQuestion() As String
            Get
                Return Global.App.StringResources.AreYouSureYouWantToResetFilecategoriesToDefaultFactorySettings
            End Get
        End Property

        ''' <summary>
        ''' ScanStatusFormat and StatusScanStarted return the same ScanProgressText. So the start
        ''' line, the progress lines and the completion line share one format, and it must accept
        ''' the five arguments every caller passes: state text, time, file count, folder count and
        ''' seconds.
        ''' </summary>
        Friend ReadOnly Property ScanStatusFormat() As String
            Get
                Return Global.App.StringResources.ScanProgressText
            End Get
        End Property

        Friend ReadOnly Property StatusScanStarted() As String
            Get
                Return Global.App.StringResources.ScanProgressText
            End Get
        End Property

        ''' <summary>
        ''' ScanningText is the state text placed at {0} when ScanFolders starts a scan.
        ''' </summary>
        Friend ReadOnly Property ScanningText() As String
            Get
                Return Global.App.StringResources.Started
            End Get
        End Property

        ''' <summary>
        ''' StatusSearchingText goes on the status label while the scan runs.
        ''' </summary>
        Friend ReadOnly Property StatusSearchingText() As String
            Get
                Return Global.App.StringResources.ScanningInProgress
            End Get
        End Property

        ''' <summary>
        ''' StopScanText and StopImage go on the scan button when a scan starts. StartScan and
        ''' ScanImage put them back in Scanner_ScanCompleted, so a change to one of the pairs should
        ''' be matched in the other.
        ''' </summary>
        Friend ReadOnly Property StopScanText() As String
            Get
                Return Global.App.StringResources.CancelScanning
            End Get
        End Property

        Friend ReadOnly Property StartScan() As String
            Get
                Return Global.App.StringResources.ScanFiles
            End Get
        End Property

        ''' <summary>
        ''' Scanner_ScanCompleted uses SearchStopped instead of SearchComplete when the scan reports
        ''' Cancelled, and both fill {0} of ScanStatusFormat.
        ''' </summary>
        Friend ReadOnly Property SearchComplete() As String
            Get
                Return Global.App.StringResources.Completed
            End Get
        End Property

        Friend ReadOnly Property SearchStopped() As String
            Get
                Return Global.App.StringResources.Cancelled
            End Get
        End Property

        Friend ReadOnly Property VersionCaption() As String
            Get
                Return Global.App.StringResources.VersionCaption
            End Get
        End Property

        ''' <summary>
        ''' The license texts from here to LicenseOwnerText are plain forwards. Each property name
        ''' differs from its StringResources entry name, so renaming either side means editing the
        ''' line here.
        ''' </summary>
        Friend ReadOnly Property LicenseRequiredText() As String
            Get
                Return Global.App.StringResources.FilescannerIsDisabledNoValidLicense
            End Get
        End Property

        Friend ReadOnly Property EvaluationInvalidText() As String
            Get
                Return Global.App.StringResources.NoLicenseFoundPleasePurchaseAValidLicenseA
            End Get
        End Property

        Friend ReadOnly Property LicenseInvalidText() As String
            Get
                Return Global.App.StringResources.InvalidLicensePleaseContactUsAtSupportZalrevik
            End Get
        End Property

        Friend ReadOnly Property LicenseDaysRemainingText() As String
            Get
                Return Global.App.StringResources.YourAnnualLicenseForTheZALREVIKFileScannerExpiresInXDays
            End Get
        End Property

        Friend ReadOnly Property SingleSeatLicenseText() As String
            Get
                Return Global.App.StringResources.LicensedToEVALUATIONLICENSE
            End Get
        End Property

        Friend ReadOnly Property LicensedToText() As String
            Get
                Return Global.App.StringResources.LicensedTo
            End Get
        End Property

        Friend ReadOnly Property LicenseTypeText() As String
            Get
                Return Global.App.StringResources.LicenseTypeText
            End Get
        End Property

        Friend ReadOnly Property ExpiresText() As String
            Get
                Return Global.App.StringResources.ExpiresText
            End Get
        End Property

        Friend ReadOnly Property NetworkLicenseText() As String
            Get
                Return Global.App.StringResources.NetworkLicenseText
            End Get
        End Property

        Friend ReadOnly Property MaximumUsersText() As String
            Get
                Return Global.App.StringResources.MaximumUsersText
            End Get
        End Property

        Friend ReadOnly Property LicenseOwnerText() As String
            Get
                Return Global.App.StringResources.LicenseOwnerText
            End Get
        End Property

        ''' <summary>
        ''' The images are typed as Bitmap. ScanImage and StopImage are assigned straight to
        ''' ScanButton.Image, so a replacement image should keep the same size for the button.
        ''' </summary>
        Friend ReadOnly Property FileIcon() As System.Drawing.Bitmap
            Get
                Return Global.App.ImageResources.page
            End Get
        End Property

        Friend ReadOnly Property ScanImage() As System.Drawing.Bitmap
            Get
                Return Global.App.ImageResources.magnifier
            End Get
        End Property

        Friend ReadOnly Property StopImage() As System.Drawing.Bitmap
            Get
                Return Global.App.ImageResources.magnifier_delete
            End Get
        End Property

    End Module
End Namespace
