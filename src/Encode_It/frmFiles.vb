' Declares an empty form class with no members or behavior.
Namespace Encode_It
Public Class frmFiles
End Class
End Namespace
