' Lets the user pick text and background colors from the named colors, previews them on a sample
' panel, and applies them to the application's other open forms. On load, both combo lists are
' filled by reflection and preselected from the owner form's current colors. The preview is then
' painted by calling the selection handler directly with no sender. Both combos are owner-drawn,
' with a color swatch beside each name.
Namespace Encode_It
Public Class frmFormPainter

    ''' <summary>
    ''' The form must be shown with an owner, since its starting colors are read from Owner.
    ''' </summary>
    Private Sub frmThemePainter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fC, bC As Color
        Dim fgFound, bgFound As Boolean
        fC = DirectCast(sender, Form).Owner.ForeColor
        bC = DirectCast(sender, Form).Owner.BackColor
        BuildThemeList()
        ' A name matches when its color has the same ARGB value. The first match in list order is
        ' selected, so two names with the same value resolve to the earlier one.
        For Each s As String In fgColor.Items
            If fC.ToArgb = Color.FromName(s).ToArgb Then
                fgColor.SelectedItem = s
                fgFound = True
                Exit For
            End If
        Next
        For Each s As String In bgColor.Items
            If bC.ToArgb = Color.FromName(s).ToArgb Then
                bgColor.SelectedItem = s
                bgFound = True
                Exit For
            End If
        Next
        ' Owner colors with no named equivalent fall back to black text on silver.
        If bgFound = False Then
            bgColor.SelectedItem = "Silver"
        End If
        If fgFound = False Then
            fgColor.SelectedItem = "Black"
        End If
        ' Passing Nothing as sender makes the handler update both preview colors at once.
        fgColor_SelectionChangeCommitted(Nothing, e)
    End Sub

    Private Sub BuildThemeList()
        fgColor.Font = New Font("Arial", 10, FontStyle.Regular)
        bgColor.Font = fgColor.Font
        ' The public static properties declared on Color are its named colors, such as AliceBlue.
        ' Each name is added to both lists, so the two lists keep the same order.
        Dim t As Type = Color.AliceBlue.GetType
        If Not (t Is Nothing) Then
            Dim propInfoArr() As System.Reflection.PropertyInfo = _
                t.GetProperties(System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.Public Or _
                System.Reflection.BindingFlags.DeclaredOnly)
            Dim numColors As Integer = propInfoArr.Length
            For i As Integer = 0 To numColors - 1
                Dim propInfo As System.Reflection.PropertyInfo = propInfoArr(i)
                ' Names whose color compares equal to Transparent are left out of both lists.
                If Color.FromName(propInfo.Name) <> Color.Transparent Then
                    fgColor.Items.Add(propInfo.Name)
                    bgColor.Items.Add(propInfo.Name)
                End If
            Next i
        End If
    End Sub

    Private Sub fgColor_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgColor.SelectionChangeCommitted, bgColor.SelectionChangeCommitted
        ' A real event updates only the side whose combo raised it, matched by control name.
        If IsNothing(sender) Then
            pnlSample.ForeColor = Color.FromName(fgColor.Text)
            pnlSample.BackColor = Color.FromName(bgColor.Text)
        Else
            Dim cbo As ComboBox = DirectCast(sender, ComboBox)
            Select Case cbo.Name
                Case fgColor.Name
                    pnlSample.ForeColor = Color.FromName(fgColor.Text)
                Case bgColor.Name
                    pnlSample.BackColor = Color.FromName(bgColor.Text)
            End Select
        End If
    End Sub

    Private Sub cBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles fgColor.DrawItem, bgColor.DrawItem
        Dim cBox As ComboBox = DirectCast(sender, ComboBox)

        ' DrawItem also fires when the ComboBox is empty.  Guard against this
        If e.Index < 0 Then Exit Sub

        ' Grab the Color name
        Dim colorName As String = CStr(cBox.Items(e.Index))

        ' Retrieve the brush corresponding to this color
        Using b As Brush = New SolidBrush(System.Drawing.Color.FromName(cBox.Items(e.Index).ToString))

            ' Allow Windows to draw the background
            e.DrawBackground()

            ' Draw the item
            Dim colorRectangle As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width / 7, e.Bounds.Height - 4)
            ' The swatch takes a seventh of the row width, inset 2 pixels. For example, a
            ' 168-pixel row gives a 24-pixel swatch, 4 pixels shorter than the row.
            ' The box's own Graphics is not disposed here: Mono paints the rest of the box with it.
            Dim g As System.Drawing.Graphics = e.Graphics
                g.FillRectangle(b, colorRectangle)
                g.DrawRectangle(Pens.Black, colorRectangle)
                ' Selected rows get a highlight from DrawBackground, so their text is drawn white
                ' instead of black.
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    g.DrawString(colorName, cBox.Font, Brushes.White, colorRectangle.Right + 2, e.Bounds.Top)
                Else
                    g.DrawString(colorName, cBox.Font, Brushes.Black, colorRectangle.Right + 2, e.Bounds.Top)
                End If
        End Using
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Is compares the two selected items as object references, not by text. When it is true,
        ' no form is recolored and the message is shown instead.
        Dim sameColorError As Boolean = fgColor.SelectedItem Is bgColor.SelectedItem
        ' Every open form except this one takes the preview colors, including the owner.
        For Each item As Form In My.Application.OpenForms
            If item IsNot Me AndAlso sameColorError = False Then
                item.BackColor = pnlSample.BackColor
                item.ForeColor = pnlSample.ForeColor
            End If
        Next
        If sameColorError = True Then
            MessageBox.Show("Text color and background color cannot be same!", "Color", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub
End Class
End Namespace
