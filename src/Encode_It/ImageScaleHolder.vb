' Holds one program-wide image scale byte, which starts at four.
Option Strict On
Option Explicit On
Option Infer Off

Namespace Encode_It.Data
Public Module ImageScaleHolder
   Public ImageScale As Byte = 4
End Module
End Namespace
