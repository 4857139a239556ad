Imports System.ComponentModel
Imports System.Media
Imports System.Windows.Forms.VisualStyles
Imports System.IO.Compression
Imports System.Management

Namespace Encode_It
''' <summary>
''' Tracks the ReadTransferCount of one process through WMI modification events, to show progress
''' against the source file length.
''' </summary>
Class processTracer
    Private iBytesRead As Long = 0
    Private eventWatcher As ManagementEventWatcher
    Private ifileSize As Long
    Private sw As Stopwatch
    Private _IsRunning As Boolean = False
    Public Sub New(ByVal processID As Integer, ByVal LengthOfSrcFile As Long)
        ifileSize = LengthOfSrcFile
        'Create a Window WMI event query to track WMI events
        eventWatcher = GetWatcher(processID)
        'Add a handler to handle our 'arrived' events that we now have a 
        ' 'watcher' set against a specific process ID for:
        AddHandler eventWatcher.EventArrived, AddressOf Me.Win32ProcArrived
        'Start the watcher object:
        eventWatcher.Start()
        'Start our stopwatch:
        sw = Stopwatch.StartNew
        _IsRunning = True
    End Sub

    Public Sub EndTrace()
        'Remove handler for the eventWatcher
        RemoveHandler eventWatcher.EventArrived, AddressOf Me.Win32ProcArrived
        'Stop the eventWatcher:
        eventWatcher.Stop()
        'Dispose of resources.
        eventWatcher.Dispose()
        'Stop our stopwatch...
        sw.Stop()
        ' The stopwatch is stopped, so ElapsedSeconds and writeRate stay fixed after the trace
        ' ends.
        _IsRunning = False
    End Sub

    ''' <summary>
    ''' WITHIN 1 makes WMI poll once a second. An event arrives only when some property of the
    ''' process has changed.
    ''' </summary>
    Private Function GetWatcher(ByVal PID As Integer) As ManagementEventWatcher
        'Create our WMI query text...
        Dim WQLEventString As String = _
            "SELECT * FROM __InstanceModificationEvent WITHIN 1 " & _
            "WHERE TargetInstance ISA  'Win32_Process' " & _
            "And " & _
            " TargetInstance.ProcessID= " & PID & ""

        ' Actually create our WQL event query object
        Dim eventQuery As WqlEventQuery = New WqlEventQuery(WQLEventString)

        ' Now create an instance of our watcher...
        Return New ManagementEventWatcher(eventQuery)
    End Function

    ''' <summary>
    ''' EventArrived is raised on a WMI thread, not the UI thread, so iBytesRead is written from
    ''' that thread.
    ''' </summary>
    Private Sub Win32ProcArrived(ByVal sender As Object, ByVal e As EventArrivedEventArgs)
        Try
            ' iterate through the property data collection
            For Each PropData As PropertyData In e.NewEvent.Properties
                ' What interests us right now is to get to the
                ' ManagementBaseObject() version of the "TargetInstance" system property
                If TypeOf (PropData.Value) Is ManagementBaseObject Then
                    ' TargetInstance and PreviousInstance are both embedded objects, so the one
                    ' handled last sets the value. The fixed 86262 subtraction can make the count
                    ' negative early on.
                    Dim mbGetVal As ManagementBaseObject = CType(PropData.Value, ManagementBaseObject)
                    'We'll wack off a few bytees here so we come up with a pct complete less than 100%
                    Threading.Interlocked.Exchange(iBytesRead, CLng(mbGetVal("ReadTransferCount")) - 86262)
                End If
            Next
        Catch ice As InvalidCastException
            ' Invalid casts are ignored.
        End Try
    End Sub
    Public ReadOnly Property BytesRead As Long
        Get
            Return Threading.Interlocked.Read(iBytesRead)
        End Get
    End Property
    Public ReadOnly Property fileSize As Long
        Get
            Return ifileSize
        End Get
    End Property
    Public ReadOnly Property PctRead As Integer
        Get
            ' Example: 50,000,000 of 100,000,000 bytes gives 50. A fileSize of zero gives 0,
            ' since the division would be infinite or NaN, which CInt cannot convert.
            If ifileSize = 0 Then Return 0
            Return CInt((Threading.Interlocked.Read(iBytesRead) / ifileSize) * 100)
        End Get
    End Property
    Public ReadOnly Property ElapsedSeconds As Double
        Get
            Return sw.Elapsed.TotalSeconds
        End Get
    End Property
    Public ReadOnly Property writeRate As Double
        Get
            ' The rate is in bytes per millisecond. Example: 2,000,000 bytes in 1,000 ms gives
            ' 2000.
            Return Threading.Interlocked.Read(iBytesRead) / sw.ElapsedMilliseconds
        End Get
    End Property
    Public ReadOnly Property IsRunning As Boolean
        Get
            Return _IsRunning
        End Get
    End Property

End Class
End Namespace
