' Reports which engine files and optional features are present, and runs a form that collects user
' feedback and sends it off the UI thread. ShowFiles builds tab-separated text tables, each
' pairing a header function with a status function that returns one line per row. The form
' validates its email and details fields, packs them with system facts into a DataWriter, and
' submits it through a delegate on a worker thread. While the worker runs, the UI thread keeps
' pumping messages, so any error box the worker raises through Invoke can show.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Management
Imports Encode_It.Data

Namespace Encode_It
''' <summary>
''' Read-only text reports meant to be shown under their matching header lines.
''' </summary>
Public Module ShowFiles
    ''' <summary>
    ''' Files the engines need; each one absent from the Engines folder gets its own not-found row.
    ''' </summary>
    Private FilesNeeded As ArrayList = New ArrayList(New String() { _
        "ffmpeg.exe", "comskip.exe", "WMDMCMD.exe", "pthreadGC2.dll"})
    ''' <summary>
    ''' Three column titles joined by tabs, matching the column order of RequiredFilesStatus.
    ''' </summary>
    Public Function FileHeader() As String
        Return String.Format("{0}{3}{1}{3}{2}", "Required files:", "Found:", "Location:", vbTab)
    End Function

    Public Function FeatureHeader() As String
        Return String.Format("{0}{3}{1}{3}{2}", "Aux Features:", "Enabled:", "Key:", vbTab)
    End Function

    Public Function RequiredFilesStatus() As String
        ' A relative path, so it resolves against the current working directory; that is why the
        ' error message reports CurDir.
        Dim EngineDir As System.IO.DirectoryInfo = New IO.DirectoryInfo("Engines\")
        Dim Patterns() As String = New String() {"*.exe", "*.dll", "*.ini"}

        Dim res As String
        Dim fileExists As String
        Dim fileName As String
        Dim listing As String = ""

        Try
            For Each p As String In Patterns
                ' GetFiles throws DirectoryNotFoundException when the folder is missing, which
                ' ends the whole listing in the Catch below.
                For Each f As System.IO.FileInfo In EngineDir.GetFiles(p)
                    fileName = f.Name
                    fileExists = f.Exists.ToString()
                    ' Name, Exists and full path are tab-separated to line up under FileHeader's
                    ' columns; the file version follows.
                    listing &= String.Format("{0}{4}{1}{4}{2}{4}{5}{3}", fileName, fileExists, f.FullName, vbCrLf, vbTab, fileVer(f.FullName))
                Next
            Next
            ' A required file that is missing is listed too, as not found.
            For Each needed As String In FilesNeeded
                ' Files that exist were already listed by the pattern pass, so only missing names
                ' add rows here.
                Dim neededPath As String = IO.Path.Combine(EngineDir.FullName, needed)
                If Not IO.File.Exists(neededPath) Then listing &= String.Format("{0}{4}{1}{4}{2}{4}{5}{3}", needed, False.ToString, neededPath, vbCrLf, vbTab, fileVer(neededPath))
            Next
            Return listing
        Catch ex As IO.DirectoryNotFoundException
            Return String.Format("One or more of the required files were not found " & _
                                 "in the '{0}' folder current working directory." & _
                                 "{2}Current='{1}'", _
                                 EngineDir, CurDir(), vbCrLf)
        End Try

    End Function

    ''' <summary>
    ''' One line per feature (name, enabled flag, key), in the column order of FeatureHeader.
    ''' </summary>
    Public Function FeatureStatus() As String
        Dim listing As String = ""

        For Each ft As Feature In BuildFeatures.Features
            listing &= String.Format("{0}{4}{1}{4}{2}{3}", ft.Name, ft.Enabled.ToString, ft.Key, vbCrLf, vbTab)
        Next

        Return listing
    End Function

    Private Function fileVer(ByVal app As String) As String
        Dim res As String = ""

        Try
            res = "v" & FileVersionInfo.GetVersionInfo(app).FileVersion.Replace(", ", ".")
            Return res
        Catch ex As Exception
            If TypeOf ex Is System.NullReferenceException Then
                res = "v0.0.0.0"
            End If
            If TypeOf ex Is System.IO.FileNotFoundException Then
                res = "v0.0.0.0"
            End If
            Return res
        End Try

    End Function

End Module

Partial Public Class frmComments

    ''' <summary>
    ''' Fixed text shown before the count in lblCharsLeft.
    ''' </summary>
    Private Const prefix As String = "Characters remaining: "

    ''' <summary>
    ''' Shows the icon beside the failing control; lblError repeats the same text.
    ''' </summary>
    Private ep As System.Windows.Forms.ErrorProvider = New System.Windows.Forms.ErrorProvider

    Private ReadOnly Property txtCharsLeft() As String
        Get
            ' Remaining room is MaxLength minus current length; if MaxLength were 500 and 120
            ' characters were typed, this gives "Characters remaining: 380".
            Return prefix & (txtDetails.MaxLength - txtDetails.TextLength)
        End Get
    End Property

    ' Set our text box to read...
    ' Characters remaining: XXX
    Private Sub txtDetails_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        lblCharsLeft.Text = txtCharsLeft
    End Sub

    Private Sub frmComments_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets the counter once at load, since TextChanged has not fired yet.
        lblCharsLeft.Text = txtCharsLeft

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Horizontal gradient from ControlLight at the left edge to Control at the right edge,
        ' spanning the form's width.
        Using br As New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(Me.Width, 0), System.Drawing.SystemColors.ControlLight, System.Drawing.SystemColors.Control)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        End Using
    End Sub

    Private Sub txtEmail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmail.Validating
        ' Moving to Close skips the check, so the user can leave without a valid address.
        If ActiveControl Is btnClose Then Exit Sub

        ' Accepts a local part of letters, digits, _ - or . and then either a bracketed
        ' dotted-number host or dotted labels, ending in 2 to 4 letters or 1 to 3 digits.
        If Not System.Text.RegularExpressions.Regex.IsMatch(txtEmail.Text, "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            e.Cancel = True
            SetError(txtEmail, "Enter valid email address.")
        Else
            ClearError()
        End If

    End Sub

    Private Sub txtDetails_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDetails.Validating
        ' Focus moving to Close or any reason option never blocks, so the user can still pick a
        ' reason or leave.
        Select Case ActiveControl.Name
            Case btnClose.Name, rbBug.Name, rbComment.Name, rbFeature.Name
                e.Cancel = False
                Exit Sub
        End Select

        ' Fewer than 20 characters keeps focus in the box.
        If txtDetails.TextLength < 20 Then
            e.Cancel = True
            SetError(txtDetails, "Field must contain at least 20 characters.")
        Else
            ClearError()
        End If

    End Sub

    Private Sub SetError(ByVal Control As Control, ByVal messaage As String)

        ep.SetError(Control, messaage)
        lblError.Text = messaage

    End Sub
    Private Sub ClearError()

        ep.Clear()
        lblError.Text = ""

    End Sub
    ''' <summary>
    ''' Only an empty box is stopped here; short but non-empty text is left to the Validating
    ''' handler.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        If txtDetails.Text = "" Then
            SetError(txtDetails, "Field must contain at least 20 characters.")
            Exit Sub
        End If

        ' Locks the inputs and shows the wait control until the send returns.
        EnableBtns = False

        Dim dw As DataWriter = New Data.DataWriter

        dw.Add(DataItem.rptItems.Ticks.ToString(), Now.Ticks.ToString())
        dw.Add(DataItem.rptItems.Version.ToString(), AppInfo.version.ToString())
        dw.Add(DataItem.rptItems.OS.ToString(), My.Computer.Info.OSFullName)
        dw.Add(DataItem.rptItems.Memory.ToString(), My.Computer.Info.TotalPhysicalMemory.ToString)
        dw.Add(DataItem.rptItems.Email.ToString(), Me.txtEmail.Text)
        ' Only the checked option adds a Reason entry; with none checked, the writer gets no
        ' Reason.
        For Each ctrl As Control In Me.panelReason.Controls
            If TypeOf (ctrl) Is RadioButton Then
                Dim rb As RadioButton = ctrl
                If rb.Checked Then
                    dw.Add(DataItem.rptItems.Reason.ToString(), rb.Text)
                End If
            End If
        Next
        Me.ActiveControl = txtDetails
        dw.Add(DataItem.rptItems.Details.ToString(), Me.txtDetails.Text)

        ' BeginInvoke runs SendData on a thread-pool thread.
        Dim caller As SendData_Invoker = AddressOf SendData
        Dim result As IAsyncResult = caller.BeginInvoke(dw, Nothing, Nothing)

        ' Pumping messages keeps the form painting and lets the worker's Me.Invoke error box run;
        ' a blocked UI thread would stall that call.
        While Not result.IsCompleted
            My.Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While

        ' EndInvoke rethrows on this thread any exception SendData did not catch; False leaves the
        ' form open with its inputs enabled again.
        If caller.EndInvoke(result) Then
            MessageBox.Show("Thanks.   The information was sent successfully", "Sent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If

        EnableBtns = True

    End Sub
    Public Delegate Function SendData_Invoker(ByVal dw As DataWriter) As Boolean
    ''' <summary>
    ''' True only when SaveTo returns normally; a caught WebException or InvalidOperationException
    ''' shows its message and then falls through to the implicit False.
    ''' </summary>
    Public Function SendData(ByVal dw As DataWriter) As Boolean
        Try
            ' Passes the APPE verb along with the server target to the writer.
            dw.SaveTo(New ftpServer("ftp://ftp.example/private_html", "Data.xml", "<FTP_USER>", "<FTP_PASSWORD>"), "APPE")
            Return True
        Catch ex As System.Net.WebException
            Try
                ' Runs on the worker thread, so the message box is marshalled onto the UI thread;
                ' a failure while showing it is swallowed.
                Me.Invoke(New iMsgBox_Invoker(AddressOf iMsgBox), ex.Message)
            Catch ex2 As Exception
            End Try
        Catch ex As InvalidOperationException
            Try
                Me.Invoke(New iMsgBox_Invoker(AddressOf iMsgBox), ex.Message)
            Catch ex2 As Exception
            End Try
        End Try

    End Function
    Private Delegate Sub iMsgBox_Invoker(ByVal message As String)

    Private Sub iMsgBox(ByVal message As String)
        MessageBox.Show(message, "Error")
    End Sub
    ''' <summary>
    ''' True restores every input and hides the wait control; False disables them and shows the
    ''' sending message.
    ''' </summary>
    Private WriteOnly Property EnableBtns() As Boolean
        Set(ByVal value As Boolean)
            Me.txtDetails.Enabled = value
            Me.panelReason.Enabled = value
            Me.txtEmail.Enabled = value
            Me.btnClose.Enabled = value
            Me.btnSubmit.Enabled = value
            If value = True Then
                With Me.WaitCtrl1
                    .Text = ""
                    .Visible = False
                End With
            Else
                With Me.WaitCtrl1
                    .Text = "Sending data to server..."
                    .Visible = True
                End With
            End If
        End Set
    End Property
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
End Namespace
