'------------------------------------------------------------------------------
' Typed access to the resources of My\Resources.resx.
' The project's root namespace is empty, so the build embeds the .resx as
' "My.Resources.resources" (its LogicalName in App.vbproj); the base name below matches it.
'------------------------------------------------------------------------------

Namespace My.Resources

    ''' <summary>
    ''' A module inside namespace My.Resources, so callers may write both My.Resources.X and
    ''' My.Resources.Resources.X.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

#Region " Manager "

        ''' <summary>The cached ResourceManager of this assembly's resources.</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("My.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>Culture used for every look-up; Nothing means the current UI culture.</summary>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

#End Region

#Region " Images "

        Friend ReadOnly Property camera_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("camera_icon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Dn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Dn", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Donations() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Donations", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frmSize() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frmSize", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LftRgtarrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LftRgtarrow", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenFldr() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenFldr", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveFile() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveFile", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SrcFldr() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SrcFldr", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SrcFldrDnld() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SrcFldrDnld", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property start2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("start2", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startBtn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("startBtn", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stopBtn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stopBtn", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trash() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Trash", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Up() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Up", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UpDnArrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UpDnArrow", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Icon written next to the exe for the .kdp file association.</summary>
        Friend ReadOnly Property ProjectIcon() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ProjectIcon", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

#End Region

#Region " Sounds "

        ''' <summary>Short WAV clip; each call returns a new stream the caller disposes.</summary>
        Friend ReadOnly Property Click() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Click", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MouseClick() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("MouseClick", resourceCulture)
            End Get
        End Property

#End Region

#Region " Data and text "

        ''' <summary>Key file of the encrypted data store (Secure reads its first 32 characters).</summary>
        Friend ReadOnly Property eKey() As Byte()
            Get
                Return CType(ResourceManager.GetObject("eKey", resourceCulture), Byte())
            End Get
        End Property

        ''' <summary>Project template for the dvdauthor GUI that DvdAuthorFw fills in.</summary>
        Friend ReadOnly Property DvdAuthorTxt() As String
            Get
                Return ResourceManager.GetString("DvdAuthorTxt", resourceCulture)
            End Get
        End Property

        ''' <summary>Confirmation text for setting or deleting the .kdp file association.</summary>
        Friend ReadOnly Property faMsg() As String
            Get
                Return ResourceManager.GetString("faMsg", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder address the video-download member check compares against.</summary>
        Friend ReadOnly Property OldEmail() As String
            Get
                Return ResourceManager.GetString("OldEmail", resourceCulture)
            End Get
        End Property

        ''' <summary>The static preset XML (Presets.kps is made from it).</summary>
        Friend ReadOnly Property Presets() As String
            Get
                Return ResourceManager.GetString("Presets", resourceCulture)
            End Get
        End Property

        ''' <summary>An empty user preset XML (UserPresets.kps).</summary>
        Friend ReadOnly Property UserPresets() As String
            Get
                Return ResourceManager.GetString("UserPresets", resourceCulture)
            End Get
        End Property

        ''' <summary>Address opened by a donation click.</summary>
        Friend ReadOnly Property Website() As String
            Get
                Return ResourceManager.GetString("Website", resourceCulture)
            End Get
        End Property

#End Region

    End Module

End Namespace
