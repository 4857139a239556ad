Imports System.Reflection
Imports System.Threading

' The tests share one Mono Windows Forms driver, which is not safe from several threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on an STA thread in its own temporary working folder, the way the program
''' finds its engines, presets and data store beside its working folder.
''' </summary>
Public Module TestRunner
    Private ReadOnly gate As New Object

    Public Sub RunInFolder(ByVal work As Action(Of String))
        SyncLock gate
            Dim dir As String = Path.Combine(Path.GetTempPath(), "encit-" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(dir)
            Dim old As String = Environment.CurrentDirectory
            Dim failure As Exception = Nothing
            Dim t As New Thread(Sub()
                                    Try
                                        Environment.CurrentDirectory = dir
                                        PostHere()
                                        AddHandler Application.ThreadException, Sub(s, e) If failure Is Nothing Then failure = e.Exception
                                        work(dir)
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            t.Join()
            Environment.CurrentDirectory = old
            If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Mono's WindowsFormsSynchronizationContext posts to one control made on the first UI thread of
    ''' the process. Each test runs on a new thread, so the workers' completions are sent to this one.
    ''' </summary>
    Private Sub PostHere()
        Dim target As New Control
        target.CreateControl()
        GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, target)
    End Sub
End Module

Public Class StartTests
    <Fact>
    Public Sub MainFormLoadsThePresets()
        RunInFolder(Sub(dir)
                        ' Like My.Application, through the form's default instance, which the other classes use.
                        Using frm As MainFrm = My.MyProject.Forms.MainFrm
                            frm.Show()
                            Application.DoEvents()
                            Assert.True(frm.cmbPresets.Items.Count >= 18)
                            Assert.Equal("DVD NTSC Wide (16:9)", frm.cmbPresets.Text)
                        End Using
                    End Sub)
    End Sub
End Class
