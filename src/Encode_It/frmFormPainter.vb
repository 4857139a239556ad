' Declares frmFormPainter as a Friend class in Encode_It, so it is visible only within its
' assembly.
Namespace Encode_It
Friend Class frmFormPainter
End Class
End Namespace
