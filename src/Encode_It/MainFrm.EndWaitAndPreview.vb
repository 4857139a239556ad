Imports System.Threading
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32

Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form







    ''' <summary>
    ''' Ends wait control and re-enables source combobox
    ''' </summary>
    ''' <param name="ExtraWork">Call with any thread that is to be canceled if possible</param>
    Private Sub EndWait(Optional ByVal ExtraWork As Object = Nothing)
        Windows.Forms.Cursor.Current = Cursors.Default
        cmbSrcPath.Enabled = True
        btnRefresh.Enabled = True

        With WaitControl
            .Visible = False
            .Text = ""
        End With

        If ExtraWork IsNot Nothing Then
            If TypeOf ExtraWork Is Thread Then
                Dim trd As Thread = CType(ExtraWork, Thread)
                ' Only a live Thread is aborted; other objects are ignored.
                If trd.IsAlive Then trd.Abort()
            End If
        End If
        ExtraWork = Nothing
    End Sub





    Private Sub PreviewClip(ByVal fileName As String)
        Try
            ' Nothing plays unless a source item is selected, whatever fileName holds.
            If lstFileNames.SelectedItems.Count = 0 Then Exit Sub
            ' No player (Settings stores "" for the system default) opens the file through
            ' ProcessStarter. Any other value is run as a program with the quoted file name.
            If Trim(MediaPlayer) = "" Then
                ProcessStarter(fileName)
            Else
                Shell(MediaPlayer & Space(1) & addQuotes(fileName), AppWinStyle.NormalFocus)
            End If

        Catch ex As Exception 'Interaction.Shell may return runtime exception handler
            MsgBox(ex.Message)
        End Try
    End Sub




#Region "Background Worker"


#End Region

End Class
End Namespace
