Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Timers
Imports System.IO
Imports System.Text
Imports System.String
Imports System.Threading


Namespace Encode_It
    ''' <summary>
    ''' Runs a one-second countdown on a small overlay form, then captures the whole virtual screen,
    ''' crops the source form's area, scales it and saves it as a JPEG. This repeats until the
    ''' requested number of shots is taken, and Started and Done bracket the run.
    ''' </summary>
    Public Class SnapShot

#Region "variables"

        'Snapshots are taken at this interval seconds
        Protected IntervalBetweenSnaps As Integer
        'number of snapshots to take
        Protected iSnapshotsRequested As Integer
        'number of snapshots taken so far
        Protected iSnapShotsTaken As Integer
        'form on which snaps are taken
        Protected iSourceForm As Form
        ''' <summary>
        ''' Percentage to shrink each side by: 0 keeps full size and 25 saves 75% of the width and
        ''' height.
        ''' </summary>
        Protected iReduceBy As Integer
        'Time left until next snapshot
        Protected iSecondsRamaining As Integer
        Protected MyHandle As Integer = System.Diagnostics.Process.GetCurrentProcess.MainWindowHandle.ToInt32
        'screenshot image compression
        Protected iQuality As Integer = 75
        ''' <summary>
        ''' Set by ImageQuality; when true, SayCheese resizes with high-quality bicubic settings.
        ''' </summary>
        Protected iHiQualityOn As Boolean
        ''' <summary>
        ''' One-slot parameter list passed to the JPEG save. Slot 0 holds the quality value.
        ''' </summary>
        Protected epParameters As New EncoderParameters(1)
        ''' <summary>
        ''' Shared across instances, so LastSavedFilename reports the newest file from any SnapShot.
        ''' </summary>
        Protected Shared iFilename As String

        Protected Enum FormAction
            CreateAndShow
            Close
            Hide
            UnHide
            UpdateText
        End Enum
#End Region

#Region "Event"
        Public Event Started(ByVal sender As Object)
        Public Event Done(ByVal snder As Object)
#End Region

#Region "Shared Methods"
        ''' <summary>
        ''' Uses a 3-second countdown, one shot and full size, because this constructor sets
        ''' ReduceShotBy to 0.
        ''' </summary>
        Public Shared Function Snap(ByVal SourceForm As Form) As SnapShot
            Dim VS As New SnapShot(SourceForm, 3, 1)
            VS.Snap()
            Return VS
        End Function

        ''' <summary>
        ''' Takes one shot; PercentOfOriginal 80 becomes iReduceBy 20.
        ''' </summary>
        Public Shared Function Snap(ByVal SourceForm As Form, ByVal SnapEvery_Seconds As Integer, ByVal PercentOfOriginal As Integer) As SnapShot
            Dim VS As New SnapShot(SourceForm, SnapEvery_Seconds, 1, PercentOfOriginal)
            VS.Snap()
            Return VS
        End Function

        Public Shared Function Snap(ByVal SourceForm As Form, ByVal SnapEvery_Seconds As Integer, ByVal Take_SnapShots As Integer, ByVal PercentOfOriginal As Integer) As SnapShot
            Dim VS As New SnapShot(SourceForm, SnapEvery_Seconds, Take_SnapShots, PercentOfOriginal)
            VS.Snap()
            Return VS
        End Function

        Public Shared ReadOnly Property LastSavedFilename As String
            Get
                Return iFilename
            End Get
        End Property
        ''' <summary>
        ''' Case-insensitive, so "high" gives 100. A name not in Quality makes Enum.Parse throw.
        ''' </summary>
        Public Shared Function ParseQualityToInt(ByVal EnumarationName As String) As Integer
            Return CInt([Enum].Parse(GetType(SnapShot.Quality), EnumarationName, True))
        End Function

        Protected Const ScreenshotDir = "Screenshots"
        Protected Const FilePrefix = "shot"
#End Region

#Region "Properties"
        ''' <summary>
        ''' GetDefault ignores the setting. Otherwise the saved path is used only if that directory
        ''' exists, else the Screenshots folder under Methods.CurDir.
        ''' </summary>
        Public Shared Property OutputDirectory(Optional ByVal GetDefault As Boolean = False) As String
            Get
                If GetDefault Then
                    Return IO.Path.Combine(Methods.CurDir, ScreenshotDir)
                End If

                Dim SpecifiedPath As String = My.Settings.sScreenShotsPath

                If IO.Directory.Exists(SpecifiedPath) Then
                    Return SpecifiedPath
                End If

                Return IO.Path.Combine(Methods.CurDir, ScreenshotDir)
            End Get
            Set(ByVal value As String)
                ' Stored without checking; the getter checks existence on each read.
                My.Settings.sScreenShotsPath = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the 25x25 borderless, 75%-opaque countdown overlay owned by the source form. Its
        ''' single centred label must stay Controls(0), because UpdateText writes to that index.
        ''' </summary>
        Protected Sub CreateForm()
            With frmCntDn
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None
                .Size = New Size(25, 25)
                .MaximumSize = New Size(25, 25)
                .MinimumSize = New Size(25, 25)
                .Opacity = 0.75
                Dim l As New Label
                l.TextAlign = ContentAlignment.MiddleCenter
                l.Size = .Size
                l.Font = New Font(l.Font.FontFamily, 12.5F, FontStyle.Regular, GraphicsUnit.Pixel)
                .Controls.Add(l)
                .StartPosition = FormStartPosition.Manual
                .ShowInTaskbar = False
                .Show(Me.iSourceForm)
            End With
        End Sub

        Protected frmCntDn As Form 'CounterForm

        Protected iPlaySound As Boolean = True
        ''' <summary>
        ''' When false, PlaySoundClip skips both the countdown beep and the shutter click.
        ''' </summary>
        Public Property PlaySound() As Boolean
            Get
                Return Me.iPlaySound
            End Get
            Set(ByVal value As Boolean)
                Me.iPlaySound = value
            End Set
        End Property

        Protected iShowCountDownForm As Boolean = True
        ''' <summary>
        ''' When false, DoFormAction ignores every action and no overlay is ever created.
        ''' </summary>
        Public Property ShowCountdDownWinodow() As Boolean
            Get
                Return Me.iShowCountDownForm
            End Get
            Set(ByVal value As Boolean)
                Me.iShowCountDownForm = value
            End Set
        End Property
        Public Property SnapEverySeconds() As Integer
            Get
                Return Me.IntervalBetweenSnaps
            End Get
            Set(ByVal value As Integer)
                Me.IntervalBetweenSnaps = value
            End Set
        End Property

        Public Property ShotsRequested() As Integer
            Get
                Return Me.iSnapshotsRequested
            End Get
            Set(ByVal value As Integer)
                Me.iSnapshotsRequested = value
            End Set
        End Property

        Public ReadOnly Property SecondsRemaining() As Integer
            Get
                Return Me.iSecondsRamaining
            End Get
        End Property

        Public ReadOnly Property ShotsTaken() As Integer
            Get
                Return Me.iSnapShotsTaken
            End Get
        End Property

        ''' <summary>
        ''' Must be set before Snap when the parameterless constructor is used, because DoScreenShot
        ''' and SayCheese read the source form throughout.
        ''' </summary>
        Public WriteOnly Property CanvasForm() As Form
            Set(ByVal value As Form)
                Me.iSourceForm = value
            End Set
        End Property

        ''' <summary>
        ''' A percentage to remove, not to keep, matching iReduceBy.
        ''' </summary>
        Public Property ReduceShotBy() As Integer
            Get
                Return Me.iReduceBy
            End Get
            Set(ByVal value As Integer)
                Me.iReduceBy = value
            End Set
        End Property

        Public Sub New(ByVal SourceForm As Form, ByVal SnapEvery_Seconds As Integer, ByVal Take_SnapShots As Integer)
            Me.iSourceForm = SourceForm
            Me.IntervalBetweenSnaps = SnapEvery_Seconds
            Me.iSnapshotsRequested = Take_SnapShots
            Me.ReduceShotBy = 0
        End Sub

        Public Sub New(ByVal SourceForm As Form, ByVal SnapEvery_Seconds As Integer, ByVal Take_SnapShots As Integer, ByVal PercentOfOriginal As Integer)
            Me.iSourceForm = SourceForm
            Me.IntervalBetweenSnaps = SnapEvery_Seconds
            Me.iSnapshotsRequested = Take_SnapShots
            Me.iReduceBy = 100 - PercentOfOriginal
        End Sub

        ''' <summary>
        ''' Leaves the source form, interval and shot count at their defaults; set them through the
        ''' properties before Snap.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub Snap()
            DoScreenShot()
        End Sub

#End Region

#Region "Private"
        ''' <summary>
        ''' Returns right away; shots happen later on timer ticks. SynchronizingObject marshals each
        ''' Elapsed call onto the source form's UI thread, so the handler can touch forms and
        ''' controls.
        ''' </summary>
        Private Sub DoScreenShot()
            RaiseEvent Started(Me)
            Dim ScreenShotTime = New Timers.Timer(1000)
            ScreenShotTime.SynchronizingObject = CType(iSourceForm, ISynchronizeInvoke)
            iSecondsRamaining = IntervalBetweenSnaps
            AddHandler ScreenShotTime.Elapsed, AddressOf ScreenShotTimer
            ' The CreateAndShow case does nothing itself; calling DoFormAction triggers its lazy
            ' creation and showing of the overlay.
            DoFormAction(FormAction.CreateAndShow)
            ScreenShotTime.Start()
        End Sub

        Protected Enum Sound
            Beep
            Click
        End Enum

        Private Sub PlaySoundClip(ByVal audio As Sound)
            If Me.iPlaySound Then
                Select Case audio
                    Case Sound.Beep
                        Microsoft.VisualBasic.Beep()
                    Case Sound.Click
                        ' The stream stays open: background play reads it after this returns.
                        Dim ms = My.Resources.Click
                        My.Computer.Audio.Play(ms, AudioPlayMode.Background)
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Per-tick state machine. Example with interval 3 and one shot: ticks show 3, 2 and 1 with
        ''' a beep each, the fourth tick hides the overlay and captures, and the fifth tick raises
        ''' Done and disposes the timer. A minimized form makes SayCheese return 0, so that attempt
        ''' is not counted and the countdown repeats.
        ''' </summary>
        Private Sub ScreenShotTimer(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
            If Me.iSnapShotsTaken < Me.iSnapshotsRequested Then
                If Me.iSecondsRamaining <= 0 Then
                    ' Make the source form active; user32's SetForegroundWindow does not exist under Mono
                    iSourceForm.Activate()
                    'reset the counter
                    Me.iSecondsRamaining = Me.IntervalBetweenSnaps
                    'Hide the counter form
                    DoFormAction(FormAction.Hide)
                    'Take the snapshot
                    iSnapShotsTaken += SayCheese()

                Else
                    'Set focus to the Source Form
                    iSourceForm.Activate()

                    Me.DoFormAction(FormAction.UnHide)
                    Me.DoFormAction(FormAction.UpdateText, Me.iSecondsRamaining.ToString)
                    Me.PlaySoundClip(Sound.Beep)
                    Me.iSecondsRamaining -= 1
                End If
            Else
                ' Done is raised before the overlay closes and the timer is disposed.
                RaiseEvent Done(Me)
                Me.DoFormAction(FormAction.Close)


                ' The handler is removed before the Using block disposes the timer, so no further
                ' ticks reach this instance.
                Dim t = CType(sender, Timers.Timer)
                Using t
                    RemoveHandler t.Elapsed, AddressOf ScreenShotTimer
                End Using
            End If
        End Sub

        Public Property ImageQuality() As Integer
            Get
                Return Me.iQuality
            End Get
            Set(ByVal value As Integer)
                ' Normal (75) and High (100) turn on bicubic resizing; Low (50) does not.
                If value >= 75 Then
                    Me.iHiQualityOn = True
                Else
                    Me.iHiQualityOn = False
                End If

                ' The quality parameter is an Int64 and fills slot 0 of the list that SayCheese
                ' passes to Save.
                Dim qualityParam As New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CType(value, Int64))
                Dim jpegCodec As ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                Me.epParameters.Param(0) = qualityParam
                Me.iQuality = value
            End Set
        End Property

        Private Sub HiQualityOn(ByVal g As Graphics)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.SmoothingMode = SmoothingMode.Default
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            g.CompositingQuality = CompositingQuality.HighQuality
        End Sub

        ''' <summary>
        ''' Values are JPEG quality levels on the encoder's 0 to 100 scale.
        ''' </summary>
        Public Enum Quality
            Low = 50
            Normal = 75
            High = 100
        End Enum

        Private Function SayCheese() As Integer
            ' Example: iReduceBy 25 gives 0.25.
            Dim ScaleFactor As Double = Me.iReduceBy / 100
            Dim p0 As New Point(0, 0)
            Dim CursorLoc As Point = Control.MousePosition
            ' Moves the pointer into bitmap coordinates by removing the hotspot and the
            ' virtual-screen origin, which is negative when a monitor lies left of the primary.
            ' Mouse at (100,50), hotspot (0,0) and origin (-1920,0) give (2020,50).
            Dim CursorOffset As Size = New Size(iSourceForm.Cursor.HotSpot)
            Dim Origin As Point = SystemInformation.VirtualScreen.Location
            Dim CursorLocAdj As Point = Point.Subtract(Point.Subtract(CursorLoc, CursorOffset), New Size(Origin))
            Dim cursorBounds As New Rectangle(CursorLocAdj, Me.iSourceForm.Cursor.Size)

            Dim TotalSize As Size = TotalScreenSize()
            Dim FormSize As Size
            Dim FrmOffset As Size
            Dim IdealOffset As New Size(4, 4)

            ' Target size of the saved image. A normal 800x600 form with iReduceBy 25 gives
            ' 600x450. Maximized also subtracts 8 pixels per axis for the 4-pixel border trimmed
            ' on each side. Minimized returns 0 before anything is captured or saved.
            Select Case Me.iSourceForm.WindowState
                Case FormWindowState.Maximized
                    FormSize = Size.Subtract(Me.iSourceForm.Size, New Size(CInt(Me.iSourceForm.Width * ScaleFactor) + IdealOffset.Width * 2, CInt(Me.iSourceForm.Height * ScaleFactor) + IdealOffset.Height * 2))
                Case FormWindowState.Normal
                    FormSize = Size.Subtract(Me.iSourceForm.Size, New Size(CInt(Me.iSourceForm.Width * ScaleFactor), CInt(Me.iSourceForm.Height * ScaleFactor)))
                Case FormWindowState.Minimized
                    Return 0
            End Select

            ' The bitmap spans every monitor, because TotalScreenSize is the virtual screen's
            ' size.
            Using ScreenSnap As New Bitmap(TotalSize.Width, TotalSize.Height)
                Using scsnp = Graphics.FromImage(ScreenSnap)
                    PlaySoundClip(Sound.Click)
                    scsnp.CopyFromScreen(Origin, p0, TotalSize)
                    ' Paints the pointer into the capture at the adjusted bounds so the image
                    ' shows it.
                    Me.iSourceForm.Cursor.Draw(scsnp, cursorBounds)

                    Using ResizedSnap As New Bitmap(FormSize.Width, FormSize.Height)
                        Using ressnp = Graphics.FromImage(ResizedSnap)
                            If Me.iHiQualityOn Then Me.HiQualityOn(ressnp)
                            Select Case Me.iSourceForm.WindowState
                                Case FormWindowState.Maximized
                                    FrmOffset = New Size(4, 4)
                                    ' Skips 4 pixels on each side of the maximized window and
                                    ' shifts by the origin to get bitmap coordinates.
                                    Dim FrmOffsetActual As Point = Point.Add(iSourceForm.Location, Size.Subtract(FrmOffset, New Size(Origin)))
                                    ressnp.DrawImage(ScreenSnap, New Rectangle(p0, FormSize), New Rectangle(FrmOffsetActual, Size.Subtract(Me.iSourceForm.Size, New Size(8, 8))), GraphicsUnit.Pixel)
                                Case FormWindowState.Normal
                                    ' Takes the form's full bounds, moved into bitmap coordinates,
                                    ' and scales them into FormSize.
                                    ressnp.DrawImage(ScreenSnap, New Rectangle(p0, FormSize), New Rectangle(Point.Subtract(Me.iSourceForm.Location, New Size(Origin)), Me.iSourceForm.Size), GraphicsUnit.Pixel)
                                Case FormWindowState.Minimized
                            End Select
                        End Using
                        Dim dir As String = OutputDirectory()

                        SnapShot.iFilename = NewName(dir, FilePrefix & ".jpg")
                        ' Fallback when the ImageQuality setter never ran: it uses the default
                        ' iQuality of 75.
                        If Me.epParameters.Param(0) Is Nothing Then Me.epParameters.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CType(Me.iQuality, Int64))
                        ResizedSnap.Save(SnapShot.iFilename, GetCodec("image/jpeg"), Me.epParameters)
                    End Using
                End Using
            End Using

            Return 1
        End Function

        ''' <summary>
        ''' Linear search over the installed image encoders by MIME type; returns Nothing if none
        ''' match.
        ''' </summary>
        Private Function GetCodec(ByVal MimeType As String) As ImageCodecInfo
            For Each codi As ImageCodecInfo In ImageCodecInfo.GetImageEncoders
                If codi.MimeType = MimeType Then
                    Return codi
                End If
            Next
            Return Nothing
        End Function

        Private Function TotalScreenSize() As Size
            Return SystemInformation.VirtualScreen.Size
        End Function

        ''' <summary>
        ''' While the name is taken, appends "_" and the current tick count minus its first five
        ''' digits. A retry builds on the changed name, so suffixes can stack, as in shot_1_2.jpg.
        ''' The directory is created before returning so Save can write into it.
        ''' </summary>
        Private Function NewName(ByVal dir As String, ByVal name As String) As String
            Do While File.Exists(Path.Combine(dir, name))
                Dim tmpappend As String = Now.Ticks.ToString
                name = Path.GetFileNameWithoutExtension(name) & "_" & tmpappend.Remove(0, 5) & Path.GetExtension(name)
            Loop
            Dim fullFName As String = Path.Combine(dir, name)
            If Not IO.Directory.Exists(dir) Then
                IO.Directory.CreateDirectory(dir)
            End If
            Return fullFName
        End Function

        ''' <summary>
        ''' Does nothing when the countdown window is switched off; otherwise the overlay is created
        ''' on its first use.
        ''' </summary>
        Private Sub DoFormAction(ByVal action As FormAction, Optional ByVal text As String = "")
            If Me.iShowCountDownForm Then
                If frmCntDn Is Nothing Then
                    frmCntDn = New Form
                    CreateForm()
                End If

                With frmCntDn
                    Select Case action
                        Case FormAction.CreateAndShow
                        Case FormAction.Close
                            ' Closing alone leaves the form object alive; Dispose releases it.
                            .Close()
                            Me.frmCntDn.Dispose()
                        Case FormAction.Hide
                            .Visible = False
                        Case FormAction.UnHide
                            .Visible = True
                        Case FormAction.UpdateText
                            'The text passed by the caller goes to the label on the form.
                            .Controls.Item(0).Text = text
                    End Select
                End With

            End If
        End Sub
#End Region

    End Class
End Namespace
