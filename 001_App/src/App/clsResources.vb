Namespace App
''' <summary>
''' Folders of the help pages below the program folder: {0} is the help set ("Langs"), {1} the
''' three-letter language code.
''' </summary>
Friend NotInheritable Class clsResources
    Friend Const cHelpLangFolderFormat As String = "Help/{0}/{1}"
    Friend Const cHelpFolderFormat As String = "Help/{0}"
End Class
End Namespace
