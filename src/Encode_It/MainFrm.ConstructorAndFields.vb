' Sets up the main form. The constructor builds the designer controls, and Dispose releases the
' designer's component container. The fields hold state shared with the form's other partial
' files: a background worker for running jobs, stopwatches for encode, demux and total time, a
' list of running process IDs, job counters, and tool paths read from My.Settings.
#Region "Imports"

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.Collections.Generic
Imports System.Management
Imports System.Threading.Thread
Imports Microsoft.VisualBasic
#End Region

Namespace Encode_It
Partial Class MainFrm

#Region "Form1 Variables"

    Inherits System.Windows.Forms.Form

#Region "Code Normaly Hidden"

    ''' <summary>
    ''' Field initializers such as EP1, which is bound to this form, run before InitializeComponent,
    ''' so they cannot rely on designer-created controls existing yet.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is only disposed on an explicit Dispose, not during
        ' finalization, and may be Nothing if the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region


    Dim addDotL As String = ""
    Dim addDotR As String = ""
    Private WithEvents runJobsBGW As New System.ComponentModel.BackgroundWorker
    Private EP1 As System.Windows.Forms.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me)
    ''' <summary>
    ''' Read from My.Settings at construction and again when the Settings dialog closes, which
    ''' updates this field and ScriptEditor.
    ''' </summary>
    Private MediaPlayer As String = My.Settings.sFilePlayer
    Private ScriptEditor As String = My.Settings.sScriptEditor
    Private SecondPass As Boolean = False
    Private cmbItem1 As New ComboBox
    Private cmbItem2 As New ComboBox

    Private BGW1_IsWorking As Boolean = False
    Private processStoppedByUser As Boolean = False
    Private encodeSw As New Stopwatch
    Private demuxSw As New Stopwatch
    Private TotalTimeSw As New Stopwatch
    Private processesRunning As New List(Of Integer)
    Private SrcLengthInSecs As Double = 1
    Private JobQueDone As Boolean = False
    Private JobsCompleted As Integer = 0
    ''' <summary>
    ''' Fixed from the working directory at construction, not the executable's folder; the trailing
    ''' backslash lets engine file names be appended directly.
    ''' </summary>
    Friend EngFolder As String = CurDir() & "\Engines\"
    Private postDeleteFiles As New List(Of String)
    Private postDeleteFilesDesc As New List(Of String)
    Private postDeleteFilesChecked As New List(Of Boolean)
    Private cmiDG1 As New ContextMenuStrip
    Private testInfo As ListViewHitTestInfo
    Private ffmpegInfoThrd As System.Threading.Thread

#End Region

End Class
End Namespace
