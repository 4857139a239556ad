' Shows the closing form of a run. On load it hands four messages to MsgBoard and starts it, then
' fills a one-column list with every directory in MyConst.DirLst. A left double-click on a listed
' directory that still exists passes its path to Methods.ProcessStarter. Callers can set the label
' text through Message.
Namespace Encode_It
Public Class frmAllDone
   Private Sub frmAllDone_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      Dim msg0 As String = String.Format("Help keep freeware free.{0}Donate today!", vbCrLf)
      Dim msg1 As String = String.Format("Send bug reports, questions, and comments to:{0}feedback@mail.example", vbCrLf)
      Dim msg2 As String = String.Format("Check the website for updates.  Just click on the " & _
                                         "'Help' menu for a link to the site.", vbCrLf)
      Dim msg3 As String = String.Format("Thanks for using {1}.", vbCrLf, My.Application.Info.ProductName)

      ' Messages must be assigned before Start so the board has its texts.
      MsgBoard.Messages = {msg0, msg1, msg2, msg3}
      MsgBoard.Start()

      lblMessage.BorderStyle = BorderStyle.None
      lblBtnHolder.BorderStyle = BorderStyle.None

      Me.lstOutputDir.Columns.Add("", lstOutputDir.Width - 4, HorizontalAlignment.Left)

      Me.Text = (String.Format("{0} - All Done!", My.Application.Info.ProductName))

      ' Items keep the order in which they appear in MyConst.DirLst.
      For i As Integer = 0 To MyConst.DirLst.Count - 1
         lstOutputDir.Items.Add(MyConst.DirLst(i))
      Next
   End Sub

   Private Sub lstOutputDir_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstOutputDir.MouseDoubleClick
      ' Only left-button double-clicks open a directory.
      If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

      ' A path whose directory no longer exists is silently ignored.
      If IO.Directory.Exists(SelectedItem) Then
         Try : Methods.ProcessStarter(SelectedItem)
         Catch ex As System.ComponentModel.Win32Exception
            ' A Win32Exception from starting the process is logged with an empty note instead of
            ' reaching the user.
            Methods.ErrorLogger(ex, "")
         End Try
      End If
   End Sub

   Private Sub lblBtnHolder_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBtnHolder.MouseClick
      Methods.btnDonationClicked(e.Button)
   End Sub

   Private ReadOnly Property SelectedItem() As String
      Get
         ' Needs at least one selected item and returns the text of the first one.
         Return lstOutputDir.SelectedItems(0).Text
      End Get
   End Property

   Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
      Me.Close()
   End Sub

   Public WriteOnly Property Message() As String
      Set(ByVal value As String)
         lblMessage.Text = value
      End Set
   End Property
End Class
End Namespace
