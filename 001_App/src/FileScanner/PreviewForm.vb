' Builds the preview form by running its designer-generated control setup.
Namespace FileScanner
Partial Class PreviewForm

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
