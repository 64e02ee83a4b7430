' Declares an event-handler delegate whose argument class adds no members beyond EventArgs.
Namespace App

    Friend Delegate Sub ChangeHandler(ByVal sender As Object, ByVal e As ChangeEventArgs)

    Friend Class ChangeEventArgs
        Inherits EventArgs
    End Class

End Namespace
