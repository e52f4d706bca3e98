' Declares Form1 in the Forms namespace with no code of its own.
Namespace Forms
Public Class Form1

End Class
End Namespace
