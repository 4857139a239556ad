' Tracks how much a running process has read by watching WMI modification events for its process
' ID, polled every second. The constructor starts the watcher and a stopwatch. Endtrace stops both
' and must be called once to release the watcher. BytesRead is written on the watcher's event
' thread and read by the progress properties, so both sides go through Interlocked.
Imports System.Management
Imports System.Diagnostics
Imports System.Threading

Namespace Encode_It
Friend Class processTracer

    Private iBytesRead As Long = 0
    Private eventWatcher As ManagementEventWatcher
    Private ifileSize As Long
    Private sw As Stopwatch
    ''' <summary>
    ''' Set only by the constructor and Endtrace.
    ''' </summary>
    Private _IsRunning As Boolean = False

    Public ReadOnly Property BytesRead() As Long
        Get
            Return Interlocked.Read(iBytesRead)
        End Get
    End Property

    Public ReadOnly Property fileSize() As Long
        Get
            Return ifileSize
        End Get
    End Property

    Public Sub New(ByVal processID As Integer, ByVal LengthOfSrcFile As Long)
        ifileSize = LengthOfSrcFile
        eventWatcher = GetWatcher(processID)
        AddHandler eventWatcher.EventArrived, AddressOf Win32ProcArrived
        eventWatcher.Start()
        sw = Stopwatch.StartNew
        _IsRunning = True
    End Sub

    Public Sub Endtrace()
        RemoveHandler eventWatcher.EventArrived, AddressOf Win32ProcArrived
        eventWatcher.Stop()
        eventWatcher.Dispose()
        sw.Stop()
        _IsRunning = False
    End Sub

    Private Function GetWatcher(ByVal PID As Integer) As ManagementEventWatcher
        ' WITHIN 1 asks WMI to check the process every second; the ProcessID filter limits events
        ' to the traced process.
        Dim myquery As String = "SELECT * FROM __InstanceModificationEvent" & " " & "WITHIN 1" & " " & "WHERE TargetInstance ISA  'Win32_Process'" & " " & _
         "And  TargetInstance.ProcessID= " & PID & ""
        Dim query As New WqlEventQuery(myquery)
        Dim watcher As New ManagementEventWatcher(query)
        Return watcher
    End Function

    Private Sub Win32ProcArrived(ByVal sender As Object, ByVal e As EventArrivedEventArgs)

        Try
            For Each MyPropertyData As PropertyData In e.NewEvent.Properties
                ' Each embedded instance property in the event overwrites the count, so the last
                ' one enumerated remains; a value that cannot be cast leaves the count unchanged.
                If TypeOf (MyPropertyData.Value) Is ManagementBaseObject Then
                    Dim moveTo As ManagementBaseObject = MyPropertyData.Value
                    Interlocked.Exchange(iBytesRead, CType(moveTo.Item("ReadTransferCount"), Long) - 86262)
                End If
            Next
        Catch ex As InvalidCastException

        End Try

    End Sub

#Region "Properties"

    Public ReadOnly Property PctRead() As Integer
        Get
            ' Example: 50,000,000 read of 200,000,000 gives 25. A fileSize of zero gives 0.
            If ifileSize = 0 Then Return 0
            Return (Interlocked.Read(iBytesRead) / ifileSize) * 100
        End Get
    End Property
    Public ReadOnly Property ElapsedSeconds() As Long
        Get
            ' Converting the Double to Long rounds, so 2.6 seconds reads as 3.
            Return sw.Elapsed.TotalSeconds
        End Get
    End Property
    Public ReadOnly Property IsRunning() As Boolean
        Get
            Return _IsRunning
        End Get
    End Property
    Public ReadOnly Property writeRate() As Integer
        Get
            ' Bytes per millisecond: 5,000,000 bytes after 2,000 ms gives 2500. With
            ' ElapsedMilliseconds at 0 the Double result is not finite, and the conversion to
            ' Integer throws OverflowException.
            Return Interlocked.Read(iBytesRead) / sw.ElapsedMilliseconds
        End Get
    End Property

#End Region

End Class
End Namespace
