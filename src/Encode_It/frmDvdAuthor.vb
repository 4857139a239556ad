' A form for editing DVD menu backgrounds, with one tab per screen type. Each tab's Tag holds its
' screen number (0–3), which indexes three parallel arrays: a settings string of "key:=value±"
' records, the custom extra text, and the background color. On load these arrays are filled and
' three text rectangles are added to a BackGroundMaker, which draws the preview. Mouse clicks on
' the preview raise private events that select or clear a rectangle and enable the matching
' controls. Every edit rewrites the selected tab's string in memory through SaveIt, and only the
' OK button copies the strings into My.Settings.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace Encode_It
Partial Public Class frmDvdAuthor
    ''' <summary>
    ''' Indexed by screen number for the stored extra text and background color; index 255 is also
    ''' used, for the BackGroundMaker's starting color and the extra-info rectangle's first text.
    ''' </summary>
    Private sGet As SavedSettings
    ''' <summary>
    ''' Per-tab custom text, kept apart from the settings string so edits in the text box survive
    ''' tab switches before they are saved.
    ''' </summary>
    Private CustomTextHolder() As String
    ''' <summary>
    ''' Per-tab settings strings, edited in memory by SaveIt and read by gInfo. SaveRectSettings and
    ''' tpSettings address indexes 0 to 3 directly, so the arrays need four entries.
    ''' </summary>
    Private RectSettings() As String
    Private BackGroundColorHolder() As Color
    ''' <summary>
    ''' These names are both the keys in the rectangle collection and the prefixes of settings keys,
    ''' as in "txtMovieLocX" or "txtPlayFntSz".
    ''' </summary>
    Private Const txtMovie As String = "txtMovie"
    Private Const txtPlay As String = "txtPlay"
    Private Const txtExtraInfo As String = "txtExtraInfo"
    Private bgm As BackGroundMaker
    Private GUI_DVD_bgColor As Color
    Private GUI_DVD_fgColor As Color
    Private Mouse_Down As Boolean
    ''' <summary>
    ''' Raised by the preview's MouseDown and handled by this same form: TextRectangle_Selected
    ''' handles a hit and tRectangleNot_Selected handles a miss.
    ''' </summary>
    Private Event TextRectSelected(ByVal tRect As TextRectangle)
    Private Event TextRectangleNotClicked()
    ''' <summary>
    ''' Nothing when no rectangle is selected. Several handlers test for this before they touch a
    ''' rectangle.
    ''' </summary>
    Private selRectName As String
    Private FullSizeBackGround As Size
    Private bgmFont As Font
    Private GetInfoFromMemory As Boolean
    Private Property SelectedTextRectangle() As String
        Get
            Return selRectName
        End Get
        Set(ByVal value As String)
            selRectName = value
        End Set
    End Property

    Public Sub StartDVDAuthor(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim TestTheme As New Theme()

        ' One entry per tab.
        sGet = New SavedSettings()
        ' With four tabs this gives indexes 0..3, one for each tab Tag.
        ReDim CustomTextHolder(tcBgSetup.TabPages.Count - 1)
        ReDim RectSettings(CustomTextHolder.GetUpperBound(0))
        ReDim BackGroundColorHolder(CustomTextHolder.GetUpperBound(0))
        ' Only a start size: Draw sets the size of the selected tab's screen.
        FullSizeBackGround = New Size(720, 480)
        GUI_DVD_bgColor = My.Settings.sDVD_bgColor
        GUI_DVD_fgColor = My.Settings.sDVD_txtColor

        ' The loop counter is a Byte.
        For CurScreen As Byte = 0 To CustomTextHolder.GetUpperBound(0)
            CustomTextHolder(CurScreen) = sGet(CurScreen)
            ' Reads the setting by a key built from the index, so the settings must be named
            ' TabSettings0 to TabSettings3.
            RectSettings(CurScreen) = My.Settings.Item("TabSettings" & CurScreen)
            BackGroundColorHolder(CurScreen) = sGet.MyBackGroundColor(CurScreen)
        Next

        BuildThemeList()
        ' The arrays and the combo lists must already be filled here: UpdateAll reads the arrays
        ' and then selects a combo item.
        Me.bgm = New BackGroundMaker(FullSizeBackGround, Me.sGet.MyBackGroundColor(255), Data.ImageScaleHolder.ImageScale)
        MyScreen.Type = CByte(tcBgSetup.SelectedTab.Tag)

        ' Every rectangle starts at (0,0) with the form's font. The real font, place and color are
        ' applied by GetRectSettings inside UpdateAll.
        Dim MovieTextRect As TextRectangle = New TextRectangle(txtMovie, sGet.MovieText, Color.Empty, New Point(0, 0), Me.Font, TextFormatFlags.NoClipping)
        Dim PlayTextRect As TextRectangle = New TextRectangle(txtPlay, sGet.PlayText, Color.Empty, New Point(0, 0), Me.Font, TextFormatFlags.NoClipping)
        Dim ExtraTextRect As TextRectangle = New TextRectangle(txtExtraInfo, sGet(255), Color.Empty, New Point(0, 0), Me.Font, TextFormatFlags.NoClipping)
        Me.bgm.tRectCollection.Add(MovieTextRect, txtMovie)
        Me.bgm.tRectCollection.Add(PlayTextRect, txtPlay)
        Me.bgm.tRectCollection.Add(ExtraTextRect, txtExtraInfo)
        ' After this, any TextChanged on a rectangle redraws the preview and writes the selected
        ' tab's string again through UpdateImage.
        For Each tRect As TextRectangle In bgm.tRectCollection
            AddHandler tRect.TextChanged, AddressOf UpdateImage
        Next

        ' UpdateAll needs the three rectangles to be in the collection, because GetRectSettings
        ' looks up txtExtraInfo and loops over all of them.
        UpdateAll()
        SetTextAndCancel()
    End Sub

    ''' <summary>
    ''' Redraws with the selected rectangle passed in, so it is drawn highlighted, shows the result
    ''' and then saves the current tab's values into its in-memory string.
    ''' </summary>
    Private Sub UpdateImage()
        bgm.DrawTextOnBackGround(bgm.getTextRectangle(selRectName))
        Me.bgm.SetImage(pbImagePreview)
        Me.SaveRectSettings(CType(tcBgSetup.SelectedTab.Tag, BackGroundMaker.ScreenType))
    End Sub

    ''' <summary>
    ''' Loads the selected tab's string into the rectangles and the background, redraws the whole
    ''' screen and then sets bgColor to match the loaded background color.
    ''' </summary>
    Private Sub UpdateAll()
        GetRectSettings()
        bgm.Draw(CType(tcBgSetup.SelectedTab.Tag, BackGroundMaker.ScreenType), True)
        Me.bgm.SetImage(pbImagePreview)
        SetBackColorList()
    End Sub

    ''' <summary>
    ''' Runs in three modes. On OK without Apply All it writes each tab's own string to the user
    ''' settings. On OK with Apply All it writes the selected tab's string into all four. Otherwise
    ''' it only refreshes one tab's string in memory through SaveIt. With the default None and no
    ''' disk flag, no Case matches and nothing happens.
    ''' </summary>
    Private Sub SaveRectSettings(Optional ByVal TabPageID As BackGroundMaker.ScreenType = BackGroundMaker.ScreenType.None, Optional ByVal OkToSaveToDisk As Boolean = False)
        If OkToSaveToDisk And Not chkApplyAll.Checked Then 'also save to user.config
            My.Settings.TabSettings0 = RectSettings(0)
            My.Settings.Tabsettings1 = RectSettings(1)
            My.Settings.TabSettings2 = RectSettings(2)
            My.Settings.TabSettings3 = RectSettings(3)
        ElseIf OkToSaveToDisk And chkApplyAll.Checked Then
            Dim CurScreen As Byte = CByte(tcBgSetup.SelectedTab.Tag)
            My.Settings.TabSettings0 = RectSettings(CurScreen)
            My.Settings.Tabsettings1 = RectSettings(CurScreen)
            My.Settings.TabSettings2 = RectSettings(CurScreen)
            My.Settings.TabSettings3 = RectSettings(CurScreen)
        Else
            Select Case TabPageID
                Case BackGroundMaker.ScreenType.NTSC43
                    RectSettings(0) = SaveIt(RectSettings(0), 0)
                Case BackGroundMaker.ScreenType.NTSC169
                    RectSettings(1) = SaveIt(RectSettings(1), 1)
                Case BackGroundMaker.ScreenType.PAL43
                    RectSettings(2) = SaveIt(RectSettings(2), 2)
                Case BackGroundMaker.ScreenType.PAL169
                    RectSettings(3) = SaveIt(RectSettings(3), 3)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the string by text replacement. It looks for key plus old value and puts key plus
    ''' new value in its place. For example, "txtMovieFntSz:=12" becomes "txtMovieFntSz:=14" when
    ''' the font is 14 pt. gInfo reads the old values from the selected tab's string, so the results
    ''' are right only when CurScreen is that tab. A key that is not found leaves the string
    ''' unchanged.
    ''' </summary>
    Private Function SaveIt(ByVal Settings As String, ByVal CurScreen As Byte) As String
        For Each rect As TextRectangle In bgm.tRectCollection
            ' Locations are rewritten only when a radio button has set an anchor word such as
            ' "Left". A dragged position is not stored here.
            If Not IsNothing(rect.xLocationString) Then
                Settings = Settings.Replace(rect.Name & "LocX:=" & gInfo(rect.Name & "LocX"), rect.Name & "LocX:=" & rect.xLocationString)
            End If
            If Not IsNothing(rect.yLocationString) Then
                Settings = Settings.Replace(rect.Name & "LocY:=" & gInfo(rect.Name & "LocY"), rect.Name & "LocY:=" & rect.yLocationString)
            End If
            ' The style is stored as its numeric flags, which GetRectSettings reads back with
            ' CInt.
            Settings = Settings.Replace(rect.Name & "FntStyle:=" & gInfo(rect.Name & "FntStyle"), rect.Name & "FntStyle:=" & CType(rect.Font.Style, Byte))
            Settings = Settings.Replace(rect.Name & "Fnt:=" & gInfo(rect.Name & "Fnt"), rect.Name & "Fnt:=" & rect.Font.Name)
            Settings = Settings.Replace(rect.Name & "FntSz:=" & gInfo(rect.Name & "FntSz"), rect.Name & "FntSz:=" & rect.Font.Size)
            ' Colors are stored as ARGB integers, which Color.FromArgb turns back into colors on
            ' load.
            Settings = Settings.Replace(rect.Name & "Color:=" & gInfo(rect.Name & "Color"), rect.Name & "Color:=" & rect.ForeColor.ToArgb)
        Next

        ' The ± terminator is part of the search, so a shorter value cannot match the start of a
        ' longer one. The text is stored trimmed, as gInfo reads it back, so that after a typed
        ' space the next change still finds the stored value.
        Settings = Settings.Replace("BackGroundColor:=" & gInfo("BackGroundColor") & "±", "BackGroundColor:=" & BackGroundColorHolder(CurScreen).ToArgb & "±")
        Settings = Settings.Replace("ExtraInfoText:=" & gInfo("ExtraInfoText") & "±", "ExtraInfoText:=" & CustomTextHolder(CurScreen).Trim & "±")

        Return Settings
    End Function


    ''' <summary>
    ''' Applies the selected tab's stored values through the NoRedraw setters, so nothing is drawn
    ''' for each change. UpdateAll then draws the screen once.
    ''' </summary>
    Private Sub GetRectSettings()
        Dim SelectedTab As Byte = CByte(tcBgSetup.SelectedTab.Tag)

        ' Draw runs first so that this tab's screen size is set before strToPoint uses the TV-safe
        ' rectangle.
        bgm.Draw(SelectedTab, True)

        Me.bgm.BackGroundColor = BackGroundColorHolder(SelectedTab)
        Dim fntStyle As FontStyle = Nothing
        ' The extra text comes from the per-tab holder, not from the settings string, so unsaved
        ' edits on this tab are kept.
        bgm.getTextRectangle(txtExtraInfo).TextNoRedraw = CustomTextHolder(SelectedTab)
        For Each rect As TextRectangle In bgm.tRectCollection
            fntStyle = CInt(gInfo(rect.Name & "FntStyle"))
            rect.SetFontNoReDraw = New Font(gInfo(rect.Name & "Fnt").ToString, CSng(gInfo(rect.Name & "FntSz")), fntStyle)
            ' Set after the font, so the rectangle passed to strToPoint is read after the new font
            ' has been applied.
            rect.SetLocationNoReDraw = New Point(strToPoint((rect.Name & "LocX"), rect.Rectangle), strToPoint((rect.Name & "LocY"), rect.Rectangle))
            rect.SetTextColorNoRedraw = Color.FromArgb(gInfo(rect.Name & "Color"))
        Next
    End Sub

    ''' <summary>
    ''' Turns a stored coordinate into pixels. A number is used as it is; for example,
    ''' "txtMovieLocY:=120" gives 120. An anchor word is worked out by the matching Get function
    ''' from the rectangle and the TV-safe rectangle. An unknown word leaves the result at 0.
    ''' </summary>
    Private Function strToPoint(ByVal str As String, ByVal Rect As Rectangle) As Integer
        Dim rects() As Rectangle = {Rect, Me.bgm.tvSafeRectS}
        Dim Num As Integer
        Dim NumStr As String = gInfo(str)
        If IsNumeric(NumStr) Then
            Num = CInt(NumStr)
        Else
            Select Case NumStr
                Case "Center" : Num = GetCenter(rects)
                Case "Left" : Num = GetLeft(rects)
                Case "Right" : Num = GetRight(rects)
                Case "Top" : Num = GetTop(rects)
                Case "Middle" : Num = GetMiddle(rects)
                Case "Bottom" : Num = GetBottom(rects)
                Case Else
            End Select
        End If
        Return Num
    End Function

    ''' <summary>
    ''' Always reads from the selected tab's string, whatever string the caller is building.
    ''' </summary>
    Private Function gInfo(ByVal str As String) As Object
        Return getInfo(tpSettings(), str & ":=", "±")
    End Function

    Private Function StrToColor(ByVal str As String) As Color
        Return Color.FromArgb(CInt(gInfo(str)))
    End Function

    ''' <summary>
    ''' Maps the selected tab's Tag to its string. A Tag outside 0 to 3 returns Nothing.
    ''' </summary>
    Private Function tpSettings() As String
        With tcBgSetup
            Select Case CType(tcBgSetup.SelectedTab.Tag, Byte)
                Case 0 : Return RectSettings(0)
                Case 1 : Return RectSettings(1)
                Case 2 : Return RectSettings(2)
                Case 3 : Return RectSettings(3)
            End Select
            Return Nothing
        End With
    End Function

    ''' <summary>
    ''' tRectangleNot_Selected calls this with Nothing to redraw with no highlight.
    ''' </summary>
    Private Sub DrawHighLightText(ByVal HighLightedTextRect As TextRectangle)
        Me.bgm.DrawTextOnBackGround(HighLightedTextRect)
        Me.bgm.SetImage(pbImagePreview)
    End Sub

    ''' <summary>
    ''' One handler serves both combos. A foreground change needs a selected rectangle and goes to
    ''' that rectangle only. A background change is also stored in the per-tab holder and then saved
    ''' through UpdateImage.
    ''' </summary>
    Private Sub fgColor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles bgColor.SelectionChangeCommitted, fgColor.SelectionChangeCommitted
        If IsNothing(sender) Then
        ElseIf sender.Equals(fgColor) Then
            If IsNothing(SelectedTextRectangle) Then Return
            Dim tRect As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
            ' "<Default>" is not a color name, so it maps to the default colors read from
            ' My.Settings.
            If fgColor.Text = "<Default>" Then
                tRect.ForeColor = GUI_DVD_fgColor
            Else
                tRect.ForeColor = Color.FromName(fgColor.Text)
            End If
        ElseIf sender.Equals(bgColor) Then
            If bgColor.Text = "<Default>" Then
                bgm.BackGroundColor = GUI_DVD_bgColor
            Else
                bgm.BackGroundColor = Color.FromName(bgColor.Text)
            End If
            BackGroundColorHolder(CByte(tcBgSetup.SelectedTab.Tag)) = bgm.BackGroundColor
            UpdateImage()
        End If
    End Sub


    Private Sub GUI_DVDAuthor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        bgm.Dispose()
        bgm = Nothing
    End Sub

    Private Sub pbImagePreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseMove
    End Sub

    ''' <summary>
    ''' Hit-tests the rectangles in collection order and the first one that contains the point wins.
    ''' A miss or a right-click raises TextRectangleNotClicked, which clears the selection.
    ''' </summary>
    Private Sub pbImagePreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseDown
        Dim objClickedSomething As Boolean = False
        Dim LeftButtonClicked As Boolean = e.Button = Windows.Forms.MouseButtons.Left
        Dim RightButtonClicked As Boolean = e.Button = Windows.Forms.MouseButtons.Right

        If LeftButtonClicked Then
            For Each tRect As TextRectangle In bgm.tRectCollection
                If tRect.Rectangle.Contains(e.Location) Then
                    ' For a rectangle at (10,20) clicked at (15,30), the offset is (5,-10).
                    Dim offsetX As Integer = Math.Abs(tRect.Rectangle.Location.X - e.X), offsetY As Integer = tRect.Rectangle.Location.Y - e.Y
                    Dim TextClickedOnPoint As Point = New Point(offsetX, offsetY)
                    ' The selection is raised before the offset is set, so the rectangle is
                    ' already marked MouseDown when it gets its grab offset.
                    RaiseEvent TextRectSelected(tRect)
                    tRect.OffsetLocation = TextClickedOnPoint
                    objClickedSomething = True
                    Exit For
                End If
            Next
        ElseIf RightButtonClicked Then
        End If
        If objClickedSomething Then Exit Sub
        RaiseEvent TextRectangleNotClicked()
    End Sub

    ''' <summary>
    ''' Ends any drag and then sets the radio buttons to match where the rectangle was left.
    ''' </summary>
    Private Sub pbImagePreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseUp
        lblInfo.Text = ""
        If IsNothing(SelectedTextRectangle) Then Exit Sub
        Dim tRect As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
        tRect.MouseDown = False
        checkPosition(bgm.getTextRectangle(SelectedTextRectangle))
    End Sub

    ''' <summary>
    ''' Clears the selection and disables every control that acts on a selected rectangle.
    ''' </summary>
    Private Sub tRectangleNot_Selected() Handles Me.TextRectangleNotClicked
        selRectName = Nothing
        DrawHighLightText(Nothing)
        txtCustomInfo.Enabled = False
        fgColor.SelectedIndex = -1

        fgColor.Enabled = False
        rbLeft.Enabled = False
        rbCenter.Enabled = False
        rbRight.Enabled = False

        rbTop.Enabled = False
        rbMiddle.Enabled = False
        rbBottom.Enabled = False
    End Sub

    ''' <summary>
    ''' Marks the rectangle as being dragged, records its name and fills the info label and the
    ''' combos for it.
    ''' </summary>
    Private Sub TextRectangle_Selected(ByVal ItemSelected As TextRectangle) Handles Me.TextRectSelected
        ItemSelected.MouseDown = True
        SelectedTextRectangle = ItemSelected.Name
        DrawHighLightText(ItemSelected)
        ' The label shows the location and font after UpScalePoint and GetFullSizeFont have
        ' converted them.
        Dim LocationString As String = UpScalePoint(ItemSelected.Location).ToString
        lblInfo.Text = LocationString & " " & FontToString(GetFullSizeFont(ItemSelected.Font))
        SetForeColorList(ItemSelected)
        ExtraInfoSelector(ItemSelected)
        fgColor.Enabled = True
        rbLeft.Enabled = True
        rbCenter.Enabled = True
        rbRight.Enabled = True

        rbTop.Enabled = True
        rbMiddle.Enabled = True
        rbBottom.Enabled = True
    End Sub

    ''' <summary>
    ''' Only the extra-info rectangle has editable text. The box is reloaded before it gets focus,
    ''' so it shows this tab's text.
    ''' </summary>
    Private Sub ExtraInfoSelector(ByVal ItemSelected As TextRectangle)
        If ItemSelected.Equals(bgm.getTextRectangle(txtExtraInfo)) Then
            txtCustomInfo.Enabled = True
            SetTextAndCancel()
            txtCustomInfo.Focus()
            txtCustomInfo.SelectAll()
        Else
            txtCustomInfo.Enabled = False
            txtCustomInfo.Select(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Checks each list item in order and stops at the first item that matches by name or matches
    ''' the default text color. With no match, the empty string is assigned.
    ''' </summary>
    Private Sub SetForeColorList(ByVal tRect As TextRectangle)
        Dim IndexFound As String = ""
        For Each StrName As String In fgColor.Items
            If tRect.ForeColor.ToArgb = Color.FromName(StrName).ToArgb Then
                Console.WriteLine(StrName)
                IndexFound = StrName
                Exit For
            ElseIf tRect.ForeColor.ToArgb = My.Settings.sDVD_txtColor.ToArgb Then
                IndexFound = "<Default>"
                Exit For
            End If
        Next
        fgColor.SelectedItem = IndexFound
    End Sub

    Private Sub SetBackColorList()
        Dim IndexFound As String = ""
        For Each StrName As String In bgColor.Items
            If bgm.BackGroundColor.ToArgb = Color.FromName(StrName).ToArgb Then
                Console.WriteLine(StrName)
                IndexFound = StrName
                Exit For
            ElseIf bgm.BackGroundColor.ToArgb = My.Settings.sDVD_bgColor.ToArgb Then
                IndexFound = "<Default>"
                Exit For
            End If
        Next
        bgColor.SelectedItem = IndexFound

    End Sub

    ''' <summary>
    ''' Moves the selected rectangle back inside the image or the TV-safe rectangle. Each test reads
    ''' the rectangle again after the last move. For example, with a height of 30 and a bound bottom
    ''' of 450, a rectangle whose bottom is at 460 moves to Y = 450 − 31 = 419. Top and left are
    ''' clamped to 0, not to the bound's own edges.
    ''' </summary>
    Private Sub FixedImageBounds(Optional ByVal UseTvSafeRect As Boolean = False)
        Dim ReqRect As Rectangle
        If UseTvSafeRect = True Then
            ReqRect = bgm.tvSafeRectS
        Else
            ReqRect = Rectangle.Round(pbImagePreview.Image.GetBounds(GraphicsUnit.Pixel))
        End If
        Dim NotOk As Boolean = False
        Dim SeletedLabel As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
        ' NotOk is False, so this block runs only when the rectangle is not fully inside.
        If ReqRect.Contains(SeletedLabel.Rectangle) = NotOk Then
            If SeletedLabel.Rectangle.Top < 0 Then
                SeletedLabel.Location = New Point(SeletedLabel.Location.X, 0)
            End If
            If SeletedLabel.Rectangle.Bottom > ReqRect.Bottom Then
                SeletedLabel.Location = New Point(SeletedLabel.Location.X, ReqRect.Bottom - (SeletedLabel.Rectangle.Height + 1))
            End If

            If SeletedLabel.Rectangle.Left < 0 Then
                SeletedLabel.Location = New Point(0, SeletedLabel.Location.Y)
            End If
            If SeletedLabel.Rectangle.Right > ReqRect.Right Then
                SeletedLabel.Location = New Point(ReqRect.Right - (SeletedLabel.Rectangle.Width + 1), SeletedLabel.Location.Y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well, so only the newly checked one
    ''' acts. It records the anchor word so SaveIt stores "Left" or "Center" rather than a pixel
    ''' value, and then moves the rectangle.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBottom.CheckedChanged, rbCenter.CheckedChanged, rbLeft.CheckedChanged, rbMiddle.CheckedChanged, rbRight.CheckedChanged, rbTop.CheckedChanged
        If IsNothing(SelectedTextRectangle) Then Exit Sub

        Dim RadioBtnClicked As RadioButton = CType(sender, RadioButton)
        Dim ssTextRect As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
        ' Captured before the move, so each anchor is worked out from the rectangle's size and the
        ' TV-safe area.
        Dim rects() As Rectangle = {ssTextRect.Rectangle, bgm.tvSafeRectS}
        If RadioBtnClicked.Checked Then
            Select Case RadioBtnClicked.Name
                Case rbLeft.Name
                    ssTextRect.xLocationString = "Left"
                    ssTextRect.Location = New Point(GetLeft(rects), ssTextRect.Location.Y)
                Case rbCenter.Name
                    ssTextRect.xLocationString = "Center"
                    ssTextRect.Location = New Point(GetCenter(rects), ssTextRect.Rectangle.Y) 'calc new left value
                Case rbRight.Name
                    ssTextRect.xLocationString = "Right"
                    ssTextRect.Location = New Point(GetRight(rects), ssTextRect.Location.Y)
                Case rbTop.Name
                    ssTextRect.yLocationString = "Top"
                    ssTextRect.Location = New Point(ssTextRect.Location.X, GetTop(rects))
                Case rbMiddle.Name
                    ssTextRect.yLocationString = "Middle"
                    ssTextRect.Location = New Point(ssTextRect.Rectangle.X, GetMiddle(rects))
                Case rbBottom.Name
                    ssTextRect.yLocationString = "Bottom"
                    ssTextRect.Location = New Point(ssTextRect.Location.X, GetBottom(rects))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Finds which anchor, if any, the current position matches. Checking a button raises
    ''' RadioButton1_CheckedChanged, so a drag that ends exactly on an anchor also stores the anchor
    ''' word. With no match, the whole group is unchecked.
    ''' </summary>
    Private Sub checkPosition(ByVal item As TextRectangle)
        Dim rects() As Rectangle = {item.Rectangle, bgm.tvSafeRectS}
        If item.Location.X = GetLeft(rects) Then
            rbLeft.Checked = True
        ElseIf item.Location.X = GetCenter(rects) Then
            rbCenter.Checked = True
        ElseIf item.Location.X = GetRight(rects) Then
            rbRight.Checked = True
        Else
            For Each itm As Object In grpHorizontal.Controls
                If TypeOf itm Is RadioButton Then
                    itm.Checked = False
                End If
            Next
        End If

        If item.Location.Y = GetTop(rects) Then
            rbTop.Checked = True
        ElseIf item.Location.Y = GetMiddle(rects) Then
            rbMiddle.Checked = True
        ElseIf item.Location.Y = GetBottom(rects) Then
            rbBottom.Checked = True
        Else
            For Each itm As Object In grpVertical.Controls
                If TypeOf itm Is RadioButton Then
                    itm.Checked = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The editing controls are moved from tab to tab rather than repeated. On Deselecting, the
    ''' leaving page's control collection is kept in the TabControl's own Tag, not a page Tag. On
    ''' Selecting, those controls are added to the new page.
    ''' </summary>
    Private Sub tcBgSetup_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tcBgSetup.Deselecting, tcBgSetup.Selecting
        If e.Action = TabControlAction.Deselecting Then
            tcBgSetup.Tag = e.TabPage.Controls
        ElseIf e.Action = TabControlAction.Selecting Then
            ' Copied into an ArrayList first, because adding a control to the new page takes it
            ' out of the collection being looped over.
            For Each ctrl As Control In New System.Collections.ArrayList(CType(tcBgSetup.Tag, System.Collections.ICollection))
                e.TabPage.Controls.Add(ctrl)
            Next
            ' Clears the selection before reloading, because the old rectangle's state belongs to
            ' the previous tab.
            RaiseEvent TextRectangleNotClicked()
            UpdateAll()
            SetTextAndCancel()
        End If
    End Sub

    ''' <summary>
    ''' The Tag works as a flag that makes txtCustomInfo_TextChanged ignore this text change made in
    ''' code, so loading text does not write it back into the holder.
    ''' </summary>
    Private Sub SetTextAndCancel()
        txtCustomInfo.Tag = ("CancelChange")
        txtCustomInfo.Text = bgm.getTextRectangle(txtExtraInfo).Text
        txtCustomInfo.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Owner-draws each combo item as a color swatch followed by its name. For example, a 140×16
    ''' item gets a 20×12 swatch at (x+2, y+2), with the text 2 pixels to its right.
    ''' </summary>
    Private Sub cBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles fgColor.DrawItem, bgColor.DrawItem
        If e.Index < 0 Then Exit Sub 'Guarantees that no Event is raised when IndexOf(itm) is -1
        Dim _cBox As ComboBox = CType(sender, ComboBox)
        Dim _StrBlockToDraw As String = CStr(_cBox.Items(e.Index))

        Dim _GraphicsBrush As System.Drawing.Brush = Nothing
        If _StrBlockToDraw = "<Default>" Then
            If sender.Equals(fgColor) Then
                _GraphicsBrush = New SolidBrush(GUI_DVD_fgColor)
            ElseIf sender.Equals(bgColor) Then
                _GraphicsBrush = New SolidBrush(GUI_DVD_bgColor)
            Else
                GoTo EndOption
            End If
        Else
            _GraphicsBrush = New SolidBrush(Color.FromName(_cBox.Items(e.Index).ToString))
        End If

        e.DrawBackground()
        Dim _ColorbrushRect As New Rectangle(e.Bounds.X + 2, _
                                             e.Bounds.Y + 2, _
                                             CInt(e.Bounds.Width / 7), _
                                             e.Bounds.Height - 4)

        e.Graphics.FillRectangle(_GraphicsBrush, _ColorbrushRect)
        e.Graphics.DrawRectangle(Pens.Black, _ColorbrushRect)

        ' Selected items are drawn on the highlight background, so white text is used there.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            e.Graphics.DrawString(_StrBlockToDraw, _cBox.Font, Brushes.White, _ColorbrushRect.Right + 2, e.Bounds.Top)
        Else
            e.Graphics.DrawString(_StrBlockToDraw, _cBox.Font, Brushes.Black, _ColorbrushRect.Right + 2, e.Bounds.Top)
        End If
EndOption:
        _GraphicsBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Fills both combos with "&lt;Default&gt;" followed by the names of Color's public static
    ''' properties. These are the named colors, and Transparent is left out.
    ''' </summary>
    Private Sub BuildThemeList()
        Me.fgColor.Font = New Font("Arial", 8, FontStyle.Regular)
        Me.bgColor.Font = fgColor.Font
        Me.bgColor.Items.Add("<Default>")
        Me.fgColor.Items.Add("<Default>")
        Dim aBgColorType As Type = Color.AliceBlue.GetType
        If Not (aBgColorType Is Nothing) Then
            Dim aPropertyInfoArray() As Reflection.PropertyInfo = aBgColorType.GetProperties(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly)
            Dim intLength1 As Integer = aPropertyInfoArray.Length
            For i As Integer = 0 To intLength1 - 1
                Dim aPropertyInfo As System.Reflection.PropertyInfo = aPropertyInfoArray(i)
                If Color.FromName(aPropertyInfo.Name) <> Color.Transparent Then
                    Me.fgColor.Items.Add(aPropertyInfo.Name)
                    Me.bgColor.Items.Add(aPropertyInfo.Name)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the font dialog with the font scaled by the image scale, applies the chosen font and
    ''' then keeps the resized rectangle inside the TV-safe area.
    ''' </summary>
    Private Sub tRect_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbImagePreview.MouseDoubleClick
        If SelectedTextRectangle = Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        Try

            If IsNothing(SelectedTextRectangle) Then
                MessageBox.Show("Please Select a Label", "Change Font", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Throw New ArgumentException("No Rectangle Found")
            Else
                Dim tRect As TextRectangle = bgm.getTextRectangle(SelectedTextRectangle)
                ' GetScaledFontDlg receives the font multiplied by bgm.ImageScale, and its result
                ' is assigned to the rectangle as it is.
                Dim scaledFont As Font = New Font(tRect.Font.FontFamily, tRect.Font.Size * bgm.ImageScale, tRect.Font.Style)
                Dim nfr As Font = GetScaledFontDlg(scaledFont)
                tRect.Font = nfr
                FixedImageBounds(True)
            End If
        Catch ex As ArgumentException

        End Try

    End Sub

    ''' <summary>
    ''' Skips changes made through SetTextAndCancel. A typed change goes into the per-tab holder and
    ''' into the rectangle's text. When the rectangle raises TextChanged, the handler added at load
    ''' redraws the preview and saves the text.
    ''' </summary>
    Private Sub txtCustomInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomInfo.TextChanged
        If txtCustomInfo.Tag = "CancelChange" Then Exit Sub
        Dim CurScreen As Byte = CByte(tcBgSetup.SelectedTab.Tag)
        Dim t As TextBox = (CType(sender, TextBox))
        Dim tRect As TextRectangle = bgm.getTextRectangle(txtExtraInfo)
        CustomTextHolder(CurScreen) = t.Text
        tRect.Text = t.Text
    End Sub

    ''' <summary>
    ''' OK writes the in-memory strings to the user settings and closes. Cancel closes without
    ''' writing. Defaults resets strings only in memory, so they still need OK to be written to
    ''' disk.
    ''' </summary>
    Private Sub frmButtons(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnCancel.Click, btnDefaults.Click
        Dim TmpButton As Button = CType(sender, Button)
        If TmpButton.Equals(btnOK) Then
            SaveRectSettings(, True)
            Me.Close()
        ElseIf TmpButton.Equals(btnCancel) Then
            Me.Close()
        ElseIf TmpButton.Equals(btnDefaults) Then
            Dim TabID As Byte
            Dim FirstID As Byte = 0
            ' With Apply All and four tabs the loop runs over 0..3. Without it and with tab 2
            ' selected, FirstID and TabID are both 2.
            If chkApplyAll.Checked Then
                TabID = CByte(tcBgSetup.TabPages.Count - 1)
            Else
                TabID = CByte(tcBgSetup.SelectedTab.Tag)
                FirstID = TabID
            End If
            ' With Apply to All the loop resets every tab from 0. Without it, only the selected
            ' tab is reset.
            For CurScreen As Integer = FirstID To TabID
                ' A fresh MySettings instance is used only to read each setting's declared default
                ' value.
                Dim TestTheme As New My.MySettings
                RectSettings(CurScreen) = CStr(TestTheme.Properties("TabSettings" & CurScreen).DefaultValue)
                CustomTextHolder(CurScreen) = getInfo(RectSettings(CurScreen), "ExtraInfoText:=", "±")
                ' An empty default text falls back to the application's product name.
                If CustomTextHolder(CurScreen) = "" Then CustomTextHolder(CurScreen) = My.Application.Info.ProductName
                BackGroundColorHolder(CurScreen) = Color.FromArgb(CInt(getInfo(RectSettings(CurScreen), "BackGroundColor:=", "±")))
            Next
            UpdateAll()
        End If
    End Sub

    ''' <summary>
    ''' Shows the stored text, the in-memory text for the selected tab and the first tab's saved
    ''' settings string together.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(sGet(CByte(tcBgSetup.SelectedTab.Tag)) & " Memory " & CustomTextHolder(CInt(tcBgSetup.SelectedTab.Tag)) & " - " & My.Settings.TabSettings0)
    End Sub

End Class
End Namespace
