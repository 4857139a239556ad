Option Strict On
Option Explicit On
Option Infer Off

Imports KissEncSup
Imports System.Web

Namespace Encode_It
Partial Class MainFrm

#Region "Windows Form Designer generated code "
      Inherits System.Windows.Forms.Form
#End Region

End Class
End Namespace
