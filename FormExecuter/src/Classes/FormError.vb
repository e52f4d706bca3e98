' Shows an error text in a message box; neither overload uses ErrorNo.
Imports System.Windows.Forms
Namespace Classes
Public Module FormError

    Sub DisplayError(ByVal ErrorNo As Integer, ByVal shortErrorDesc As String, ByVal longErrorDesc As String, ByVal captionText As String)
        MessageBox.Show(shortErrorDesc & Environment.NewLine & longErrorDesc, captionText)
    End Sub

    Sub DisplayError(ByVal ErrorNo As Integer, ByVal shortErrorDesc As String, ByVal longErrorDesc As String)
        ' Without a caption argument, the short description serves as both text and caption, and
        ' the long description is not shown.
        MessageBox.Show(shortErrorDesc, shortErrorDesc)
    End Sub
End Module
End Namespace
