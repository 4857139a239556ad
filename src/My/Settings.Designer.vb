Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sOverWrite() As Boolean
            Get
                Return CType(Me("sOverWrite"),Boolean)
            End Get
            Set
                Me("sOverWrite") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sShowExtPro() As Boolean
            Get
                Return CType(Me("sShowExtPro"),Boolean)
            End Get
            Set
                Me("sShowExtPro") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Control")>  _
        Public Property sBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sBackColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("sBackColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")>  _
        Public Property sForeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sForeColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("sForeColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sFilePlayer() As String
            Get
                Return CType(Me("sFilePlayer"),String)
            End Get
            Set
                Me("sFilePlayer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sSearchType() As Boolean
            Get
                Return CType(Me("sSearchType"),Boolean)
            End Get
            Set
                Me("sSearchType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property sMainFrmLoc() As Global.System.Drawing.Point
            Get
                Return CType(Me("sMainFrmLoc"),Global.System.Drawing.Point)
            End Get
            Set
                Me("sMainFrmLoc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sScriptEditor() As String
            Get
                Return CType(Me("sScriptEditor"),String)
            End Get
            Set
                Me("sScriptEditor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("None")>  _
        Public Property sActiveTheme() As String
            Get
                Return CType(Me("sActiveTheme"),String)
            End Get
            Set
                Me("sActiveTheme") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cSyncCropChecked() As Boolean
            Get
                Return CType(Me("cSyncCropChecked"),Boolean)
            End Get
            Set
                Me("cSyncCropChecked") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sAutoResolution() As Boolean
            Get
                Return CType(Me("sAutoResolution"),Boolean)
            End Get
            Set
                Me("sAutoResolution") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cCropFirst() As Boolean
            Get
                Return CType(Me("cCropFirst"),Boolean)
            End Get
            Set
                Me("cCropFirst") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1, 1, 75")>  _
        Public Property sDVD_bgColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sDVD_bgColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("sDVD_bgColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("128, 255, 255")>  _
        Public Property sDVD_txtColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sDVD_txtColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("sDVD_txtColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocY:=Top"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocY:=Middle"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocX:=Left"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocY:=Bottom"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Labe"& _ 
            "l Fore Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label ForeColor>  "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntSz:=12"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntSz:=10"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntSz:=8"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</L"& _ 
            "abel Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieText:=Movie Title"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayText:=Play Movie"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoText:="&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<BackGround Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"BackGroundColor:=-16711349"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</BackGroundColor>")>  _
        Public Property TabSettings2() As String
            Get
                Return CType(Me("TabSettings2"),String)
            End Get
            Set
                Me("TabSettings2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocY:=Top"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocY:=Middle"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocX:=Left"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocY:=Bottom"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Labe"& _ 
            "l Fore Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label ForeColor>  "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntSz:=12"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntSz:=10"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntSz:=8"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</L"& _ 
            "abel Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieText:=Movie Title"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayText:=Play Movie"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoText:="&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<BackGround Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"BackGroundColor:=-16711349"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</BackGroundColor>")>  _
        Public Property TabSettings3() As String
            Get
                Return CType(Me("TabSettings3"),String)
            End Get
            Set
                Me("TabSettings3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocY:=Top"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocY:=Middle"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocX:=Left"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocY:=Bottom"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Labe"& _ 
            "l Fore Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label ForeColor>  "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntSz:=12"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntSz:=10"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntSz:=8"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</L"& _ 
            "abel Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieText:=Movie Title"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayText:=Play Movie"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoText:="&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<BackGround Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"BackGroundColor:=-16711349"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</BackGroundColor>")>  _
        Public Property TabSettings1() As String
            Get
                Return CType(Me("TabSettings1"),String)
            End Get
            Set
                Me("TabSettings1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieLocY:=Top"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocX:=Center"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayLocY:=Middle"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocX:=Left"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoLocY:=Bottom"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Locations>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Labe"& _ 
            "l Fore Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoColor:=-8323073"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label ForeColor>  "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFnt:=Arial"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntSz:=12"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntSz:=10"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntSz:=8"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoFntStyle:=0"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</L"& _ 
            "abel Font>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtMovieText:=Movie Title"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtPlayText:=Play Movie"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"txtExtraInfoText:="&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</Label Text>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<BackGround Color>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"BackGroundColor:=-16711349"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</BackGroundColor>")>  _
        Public Property TabSettings0() As String
            Get
                Return CType(Me("TabSettings0"),String)
            End Get
            Set
                Me("TabSettings0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Type0:=*.txt"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Type1:=*.log"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Type2:=*.mpg"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Type3:=*.d2v"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Type4:=EndMark"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Checked0:=False"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Checked1:=False"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Checked2:=False"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Checked3:=False"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Checked4:=EndMark"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Desc0:=Text Files"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Desc1:=Log Files"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Desc2:=MPEG2 Program Files"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Desc3:=DGindex files"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Desc4:=End Mark"&Global.Microsoft.VisualBasic.ChrW(177)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DeleteFileTypes() As String
            Get
                Return CType(Me("DeleteFileTypes"),String)
            End Get
            Set
                Me("DeleteFileTypes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sApplyToAll() As Boolean
            Get
                Return CType(Me("sApplyToAll"),Boolean)
            End Get
            Set
                Me("sApplyToAll") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cSynchPadChecked() As Boolean
            Get
                Return CType(Me("cSynchPadChecked"),Boolean)
            End Get
            Set
                Me("cSynchPadChecked") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cPadFirst() As Boolean
            Get
                Return CType(Me("cPadFirst"),Boolean)
            End Get
            Set
                Me("cPadFirst") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cPadBeforeResize() As Boolean
            Get
                Return CType(Me("cPadBeforeResize"),Boolean)
            End Get
            Set
                Me("cPadBeforeResize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<HiddenCols>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</HiddenCols>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))>  _
        Public Property sHiddenCols() As String
            Get
                Return CType(Me("sHiddenCols"),String)
            End Get
            Set
                Me("sHiddenCols") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property schkSystemTmp() As Boolean
            Get
                Return CType(Me("schkSystemTmp"),Boolean)
            End Get
            Set
                Me("schkSystemTmp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sDefaultTempPath() As String
            Get
                Return CType(Me("sDefaultTempPath"),String)
            End Get
            Set
                Me("sDefaultTempPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property sCopyts() As Boolean
            Get
                Return CType(Me("sCopyts"),Boolean)
            End Get
            Set
                Me("sCopyts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sDuration() As Boolean
            Get
                Return CType(Me("sDuration"),Boolean)
            End Get
            Set
                Me("sDuration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property sDeleteLogs() As Boolean
            Get
                Return CType(Me("sDeleteLogs"),Boolean)
            End Get
            Set
                Me("sDeleteLogs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SrcMRU() As String
            Get
                Return CType(Me("SrcMRU"),String)
            End Get
            Set
                Me("SrcMRU") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property OutputMru() As String
            Get
                Return CType(Me("OutputMru"),String)
            End Get
            Set
                Me("OutputMru") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkRememberMe() As Boolean
            Get
                Return CType(Me("chkRememberMe"),Boolean)
            End Get
            Set
                Me("chkRememberMe") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8081/update.xml")>  _
        Public Property sUpdateUrl() As String
            Get
                Return CType(Me("sUpdateUrl"),String)
            End Get
            Set
                Me("sUpdateUrl") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8080/")>  _
        Public Property sUploadService() As String
            Get
                Return CType(Me("sUploadService"),String)
            End Get
            Set
                Me("sUploadService") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DVD NTSC Wide (16:9)")>  _
        Public Property sDefaultPreset() As String
            Get
                Return CType(Me("sDefaultPreset"),String)
            End Get
            Set
                Me("sDefaultPreset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sShutDn() As Boolean
            Get
                Return CType(Me("sShutDn"),Boolean)
            End Get
            Set
                Me("sShutDn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property sScreenShotsPath() As String
            Get
                Return CType(Me("sScreenShotsPath"),String)
            End Get
            Set
                Me("sScreenShotsPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sScreenShotChkd() As Boolean
            Get
                Return CType(Me("sScreenShotChkd"),Boolean)
            End Get
            Set
                Me("sScreenShotChkd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property sScreenShotShowWhenDone() As Boolean
            Get
                Return CType(Me("sScreenShotShowWhenDone"),Boolean)
            End Get
            Set
                Me("sScreenShotShowWhenDone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("80")>  _
        Public Property sScreenSizePct() As Integer
            Get
                Return CType(Me("sScreenSizePct"),Integer)
            End Get
            Set
                Me("sScreenSizePct") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property sScreenDelay() As Integer
            Get
                Return CType(Me("sScreenDelay"),Integer)
            End Get
            Set
                Me("sScreenDelay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property sScreenShotQuality() As String
            Get
                Return CType(Me("sScreenShotQuality"),String)
            End Get
            Set
                Me("sScreenShotQuality") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property sScreenPlaySound() As Boolean
            Get
                Return CType(Me("sScreenPlaySound"),Boolean)
            End Get
            Set
                Me("sScreenPlaySound") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property sScreenShowCntDn() As Boolean
            Get
                Return CType(Me("sScreenShowCntDn"),Boolean)
            End Get
            Set
                Me("sScreenShowCntDn") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
