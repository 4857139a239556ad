' Keeps a checked list of URLs that the user types in or pastes from the clipboard. Verify walks
' the list on a background thread and checks each URL that returns a display name, collecting name
' and path pairs into the form's Tag. The worker makes every UI change through Me.Invoke into
' chkListUpdate, and a Job value picks the action. ItemCheck reverts any check change unless
' CheckedChangeOk is set, and chkListUpdate raises that flag only around its own calls. A network
' error prompts once per stack trace, and answering No adds the trace to UrlStackTracker so later
' errors with that trace pass silently.
Namespace Encode_It
Public Class UrlList
    ''' <summary>
    ''' Holds the pairs of display name and absolute path for each verified URL; it is cleared at
    ''' the start of each run and published through Me.Tag.
    ''' </summary>
    Private iItems As New List(Of String())()
    Private iCheckedChangeOk As Boolean = False
    ''' <summary>
    ''' Sets NewValue back to CurrentValue, so user clicks cannot change a check mark and only
    ''' chkListUpdate can.
    ''' </summary>
    Private Sub chkLstURLs_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLstURLs.ItemCheck
        If CheckedChangeOk Then
            Exit Sub
        Else
            'cancel change, if not changed by this form.
            e.NewValue = e.CurrentValue
        End If
    End Sub

    Private ThreadVerify As Threading.Thread
    ''' <summary>
    ''' Does nothing if verification was never started or has already finished.
    ''' </summary>
    Private Sub UrlList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If ThreadVerify Is Nothing Then Exit Sub
        If Not ThreadVerify.IsAlive Then
        Else
            ThreadVerify.Abort()
        End If
    End Sub


    Private Sub UrlList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs the F_EndWait job at startup, which hides the wait control and empties its text.
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.F_EndWait)
        ' Forgets silenced errors, so each load of the form prompts again.
        UrlStackTracker.Clear()
    End Sub


    Private Sub btnAdd2List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd2List.Click
        If txtAddBox.Text = "" Then
            Exit Sub
        Else
            chkLstURLs.Items.Add(txtAddBox.Text)
            txtAddBox.Clear()
        End If
    End Sub
    Private Sub btnClipText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipText.Click
        ' GetText returns an empty string when the clipboard holds no text, so that case adds
        ' nothing.
        Dim iClip As String = My.Computer.Clipboard.GetText
        If iClip = "" Then
            Exit Sub
        Else
            chkLstURLs.Items.Add(iClip)
        End If
    End Sub

    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        ' No thread is created for an empty list.
        If chkLstURLs.Items.Count < 1 Then Exit Sub
        WaitCtrl1.Visible = True
        ThreadVerify = New Threading.Thread(AddressOf VerifyURLs)
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.D_DisableAllbuttons)
        ' Clears earlier checks before the worker starts, so afterwards only URLs verified in this
        ' run are checked.
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.G_ClearCheckedItems)
        ThreadVerify.Start()
    End Sub
    ''' <summary>
    ''' For three URLs where only the second fails, indices 0 and 2 end up checked, the label reads
    ''' "2 item(s) found." and iItems holds two pairs.
    ''' </summary>
    Private Sub VerifyURLs()
        iItems.Clear()
        Dim iInfo() As String
        For i As Integer = 0 To chkLstURLs.Items.Count - 1
            Dim iUrl As String = chkLstURLs.Items(i).ToString
            iInfo = GetDisplayNameAndUri(iUrl)
            Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), i, Job.A_SetSelected)

            ' An empty name covers both a URL without a display name and a caught WebException.
            If iInfo(0) = "" Then
            Else
                Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), i, Job.B_SetItemChecked)
                Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.E_UpdateWaitLabel)
                iItems.Add(New String() {iInfo(0), iInfo(1)})
            End If
        Next
        Me.Tag = iItems
        ' The buttons are re-enabled and the wait control hidden only after every item has been
        ' tried.
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.C_EnableAllbuttons)
        Me.Invoke(New chkListUpdate_Invoker(AddressOf chkListUpdate), 0, Job.F_EndWait)
    End Sub


    Private Enum Job As Integer
        A_SetSelected = 1
        B_SetItemChecked = 2
        C_EnableAllbuttons = 3
        D_DisableAllbuttons = 4
        E_UpdateWaitLabel = 5
        F_EndWait = 6
        G_ClearCheckedItems = 7
    End Enum
    Private Delegate Sub chkListUpdate_Invoker(ByVal i As Integer, ByVal TaskID As Job)
    ''' <summary>
    ''' Runs on the UI thread when called through Me.Invoke; only the A and B jobs use i.
    ''' </summary>
    Private Sub chkListUpdate(ByVal i As Integer, ByVal TaskID As Job)
        Select Case TaskID
            Case Job.A_SetSelected
                CheckedChangeOk = True
                chkLstURLs.SetSelected(i, True)
                CheckedChangeOk = False
            Case Job.B_SetItemChecked
                CheckedChangeOk = True
                chkLstURLs.SetItemChecked(i, True)
                CheckedChangeOk = False
            Case Job.C_EnableAllbuttons
                ' Walks only the form's direct child controls, and leaves btnClose enabled
                ' throughout.
                For Each iControl As Control In Me.Controls
                    If TypeOf iControl Is Button Then
                        If iControl.Equals(btnClose) Then
                        Else
                            iControl.Enabled = True
                        End If
                    End If
                Next
            Case Job.D_DisableAllbuttons
                For Each iControl As Control In Me.Controls
                    If TypeOf iControl Is Button Then
                        If iControl.Equals(btnClose) Then
                        Else
                            iControl.Enabled = False
                        End If
                    End If
                Next
            Case Job.E_UpdateWaitLabel
                ' Counts from CheckedItems, so the label shows the running total of successes.
                WaitCtrl1.Text = chkLstURLs.CheckedItems.Count & " item(s) found."
            Case Job.F_EndWait
                WaitCtrl1.Visible = False
                WaitCtrl1.Text = ""
            Case Job.G_ClearCheckedItems
                ' The flag stays raised across the whole loop so ItemCheck lets each uncheck
                ' through.
                CheckedChangeOk = True
                For Each ii As Integer In chkLstURLs.CheckedIndices
                    chkLstURLs.SetItemChecked(ii, False)
                Next
                CheckedChangeOk = False
        End Select
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Property CheckedChangeOk() As Boolean
        Get
            Return iCheckedChangeOk
        End Get
        Set(ByVal value As Boolean)
            iCheckedChangeOk = value
        End Set
    End Property
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Me.chkLstURLs.Items.Clear()
    End Sub
    Private ReadOnly Property itemsChecked() As Integer
        Get
            Return chkLstURLs.CheckedItems.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns {name, path}, or {"", ""} when the name is empty or a WebException is caught; any
    ''' other exception propagates to the caller.
    ''' </summary>
    Private Function GetDisplayNameAndUri(ByVal url As String) As String()
        Try
            Dim dl As New DownloadInfo(url, WhereIsThisFile(url))

            If dl.DisplayName <> "" Then
                Return {dl.DisplayName, dl.AbsolutePath}
            Else
                Return {"", ""}
            End If
        Catch ex As Net.WebException
            ' A trace the user already chose to silence returns quietly without a prompt.
            If UrlStackTracker.Contains(ex.StackTrace) Then
                Return {"", ""}
            End If
            Dim iwarning As String = ex.Message & "  Continue showing this message?"
            Dim g As DialogResult = MessageBox.Show(iwarning, "Network Error", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            ' Only No adds the trace; Yes lets the same error prompt again.
            If g = Windows.Forms.DialogResult.No Then UrlStackTracker.Add(ex.StackTrace)
            Return {"", ""}
        End Try
    End Function

End Class
End Namespace
