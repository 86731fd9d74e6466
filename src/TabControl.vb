' Draws a skinned tab control by stretching nine-slice bitmaps from embedded resources for the
' control body, for normal tabs and for the selected tab, then paints each tab's icon and text on
' top. A set of Style bit flags records hover and selection: the mouse and focus overrides update
' it and invalidate, and painting reads it to choose the skin. Two timers fade a colour offset in
' and out. Highlight and Dimlight step tmp_R/G/B and rebuild cmNormal, which the paint routine
' applies only to the tab under the cursor. Painting also drives the timers, starting the
' highlight fade while hovering and the dim fade after hover ends.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text

Partial Public Class TabControl

    ''' <summary>
    ''' Bit flags combined with Or and tested with And. The paint loop also sets or clears Selected
    ''' for each tab it draws, so after a paint this bit reflects the last tab drawn.
    ''' </summary>
    Private Style As ControlStyle

    ''' <summary>
    ''' Tab under the cursor, found by TestTab on mouse move and cleared on mouse leave; only this
    ''' tab is drawn through cmNormal.
    ''' </summary>
    Public hoverTab As TabPage

    ''' <summary>
    ''' Target colour offset of the fade, in 0-255 units. G and B are stepped in proportion to R, so
    ''' all three channels rise and fall together.
    ''' </summary>
    Private Shared R_value As Single = 37
    Private Shared G_value As Single = 52
    Private Shared B_value As Single = 63

    ''' <summary>
    ''' Starts as the identity matrix, so the hovered tab draws unchanged until the first timer tick
    ''' replaces it.
    ''' </summary>
    Private cmNormal As ColorMatrix = New ColorMatrix()

    ' timer to create a highlighted skin effect
    Private WithEvents HighLightTimer As New Timer
    ' timer to dim the control
    Private WithEvents DimLightTimer As New Timer
    ''' <summary>
    ''' Amount added to or taken from tmp_R on each 20 ms tick; G and B steps are scaled from it.
    ''' </summary>
    Private HighlightSpeed As Integer = 20

    Private m_TabPageForeColor As Color = Color.FromArgb(&HFF1D5B95)
    Private m_tabPageBackColor As Color = Color.FromArgb(&HFFF2F9FC)
    Private m_SelectedTabPageForeColor As Color = Color.FromArgb(23, 146, 94)

    ' light effect
    Private tmp_R, tmp_G, tmp_B As Single

    ''' <summary>
    ''' Nine-slice grid, as loaded below and laid out by DrawPart: 0-2 are the bottom row (left,
    ''' middle, right), 3-5 the middle row, and 6-8 the top row.
    ''' </summary>
    Private m_TabControl(8) As Bitmap
    Private m_TabControlTabPage(8) As Bitmap
    Private m_TabControlSelectedTabPage(8) As Bitmap


    Public Sub New()

        MyBase.New()

        ' UserPaint with AllPaintingInWmPaint lets OnPaint draw everything itself; double
        ' buffering keeps the frequent timer repaints from flickering.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If Enabled Then Style = (Style Or ControlStyle.Enabled) Else Style = (Style Xor ControlStyle.Enabled)


        ' init light effect
        HighLightTimer.Interval = 20
        HighLightTimer.Enabled = False
        DimLightTimer.Interval = 20
        DimLightTimer.Enabled = False

        ' Each bitmap is loaded once and kept for the control's lifetime; AssembleBitmap stretches
        ' copies of them on every paint.
        m_TabControl(1) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_bottom.png"))
        m_TabControl(0) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_bottomleft.png"))
        m_TabControl(2) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_bottomright.png"))
        m_TabControl(4) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_center.png"))
        m_TabControl(3) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_left.png"))
        m_TabControl(5) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_right.png"))
        m_TabControl(7) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_top.png"))
        m_TabControl(6) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_topleft.png"))
        m_TabControl(8) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_border_topright.png"))

        m_TabControlTabPage(1) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_bottom.png"))
        m_TabControlTabPage(0) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_bottomleft.png"))
        m_TabControlTabPage(2) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_bottomright.png"))
        m_TabControlTabPage(4) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_center.png"))
        m_TabControlTabPage(3) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_left.png"))
        m_TabControlTabPage(5) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_right.png"))
        m_TabControlTabPage(7) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_top.png"))
        m_TabControlTabPage(6) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_topleft.png"))
        m_TabControlTabPage(8) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_topright.png"))

        m_TabControlSelectedTabPage(1) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_bottom.png"))
        m_TabControlSelectedTabPage(0) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_bottomleft.png"))
        m_TabControlSelectedTabPage(2) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_bottomright.png"))
        m_TabControlSelectedTabPage(4) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_center.png"))
        m_TabControlSelectedTabPage(3) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_left.png"))
        m_TabControlSelectedTabPage(5) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_right.png"))
        m_TabControlSelectedTabPage(7) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_top.png"))
        m_TabControlSelectedTabPage(6) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_topleft.png"))
        m_TabControlSelectedTabPage(8) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("tc_selected_topright.png"))

    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)

        Style = (Style Or ControlStyle.Selected)

        Invalidate()

    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)

        MyBase.OnLostFocus(e)

        ' Xor flips the bit rather than clearing it, so the result depends on the bit's value when
        ' focus leaves.
        Style = (Style Xor ControlStyle.Selected)

        Invalidate()

    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)

        MyBase.OnMouseEnter(e)

        Style = (Style Or ControlStyle.Hover)

        ' test if to refresh the skin

        Invalidate()

    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)

        MyBase.OnMouseLeave(e)

        Style = (Style Xor ControlStyle.Hover)
        ' test if to refresh the skin
        hoverTab = Nothing

        Invalidate()

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(e)
        Style = (Style Or ControlStyle.Hover)

        If hoverTab Is Nothing Then
            Invalidate()
        Else
            ' Repaints only the previously hovered tab so its highlight is erased; with no
            ' previous tab, the whole control is invalidated.
            Invalidate(GetTabRect(TabPages.IndexOf(hoverTab)))
        End If

        hoverTab = TestTab()

    End Sub

    ''' <summary>
    ''' Scans the tab rectangles in order against the cursor position converted to client
    ''' coordinates; returns Nothing when the cursor is over no tab.
    ''' </summary>
    Private Function TestTab() As TabPage

        For index As Integer = 0 To TabCount - 1

            If Me.GetTabRect(index).Contains(PointToClient(Cursor.Position)) Then

                Return Me.TabPages(index)

            End If

        Next index

        Return Nothing

    End Function

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        DrawSkinnedTabControl(pe.Graphics)
    End Sub

    ''' <summary>
    ''' Sets the fade timers from the hover state, draws the body skin, then draws each tab's skin,
    ''' icon and text in index order.
    ''' </summary>
    Private Sub DrawSkinnedTabControl(ByVal ControlGraphics As Graphics)
        Dim imgAttr As New ImageAttributes
        Dim cm1 As New ColorMatrix
        Dim dstRect As Drawing.Rectangle

        Dim textBrush As New SolidBrush(BackColor)
        'if the mouse hover
        If (Style And ControlStyle.Hover) = ControlStyle.Hover Then
            If HighLightTimer.Enabled = False Then
                HighLightTimer.Enabled = True
            End If

            DimLightTimer.Enabled = False

        ElseIf tmp_R >= R_value Then
            HighLightTimer.Enabled = False
            If DimLightTimer.Enabled = False Then
                DimLightTimer.Enabled = True
            End If

        End If
        'paint the background of the control with main skin (the skin of the control itself not the background pic)
        Using skin As Bitmap = GetControlSkin()
            ' imgAttr has no colour matrix yet at this point, so the body skin is drawn with
            ' unchanged colours.
            ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgAttr)
        End Using

        'now draw the tab pages
        Dim iTabCount As Integer = TabCount - 1
        Dim ctrlTab As TabPage
        Dim txtBounds As RectangleF
        For index As Integer = 0 To iTabCount

            ctrlTab = TabPages(index)
            'setting the control Style at false is very important
            If ctrlTab Is Me.SelectedTab Then
                ' GetControlSkin(index) reads this bit to pick the selected or normal tab bitmaps.
                Style = (Style Or ControlStyle.Selected)
            Else
                If (Style And ControlStyle.Selected) = ControlStyle.Selected Then
                    Style = (Style Xor ControlStyle.Selected)
                End If
            End If
            Dim tabSkin As Bitmap = GetControlSkin(index)
            'if the mouse hover over a tabpages
            If Me.hoverTab Is ctrlTab Then

                ' Applies the current fade offset, so only the hovered tab lightens.
                imgAttr.SetColorMatrix(cmNormal, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)

                dstRect = GetTabRect(index)

                ' The source height is 5 pixels shorter than the destination, so the bottom 5 rows
                ' of the assembled skin are left out and the rest is stretched over the full tab
                ' rectangle.
                ControlGraphics.DrawImage(tabSkin, dstRect, 0, 0, dstRect.Width, dstRect.Height - 5, GraphicsUnit.Pixel, imgAttr)

            Else

                ' remove the mouse over state

                cm1.Matrix33 = 1

                imgAttr.SetColorMatrix(cm1, ColorMatrixFlag.Default, ColorAdjustType.Default)

                dstRect = GetTabRect(index)

                ' This overload takes no ImageAttributes, so tabs that are not hovered are drawn
                ' without the matrix set just above.
                ControlGraphics.DrawImage(tabSkin, dstRect, 0, 0, dstRect.Width, dstRect.Height - 5, GraphicsUnit.Pixel)

            End If
            tabSkin.Dispose()


            ' Text bounds start as the whole tab rectangle and shrink if an icon is drawn.
            txtBounds.X = GetTabRect(index).X
            txtBounds.Y = GetTabRect(index).Y
            txtBounds.Width = GetTabRect(index).Width
            txtBounds.Height = GetTabRect(index).Height

            'check if the tabpage has an icon assigned
            If Not (ImageList Is Nothing) AndAlso (ctrlTab.ImageIndex >= 0) Then

                Dim listImage As Image = ImageList.Images(ctrlTab.ImageIndex)
                Dim iconBmp As New Drawing.Bitmap(listImage)
                listImage.Dispose()
                Dim iconRect As New Drawing.Rectangle(0, 0, iconBmp.Width, iconBmp.Height)
                ' Centres the icon vertically, 5 px from the tab's left edge. Example: tab height
                ' 24 and icon height 16 give a 4 px offset from the top.
                iconRect.Offset(CInt(txtBounds.X + 5), CInt(txtBounds.Top + CInt(txtBounds.Height - iconRect.Height) / 2))
                ' For a 16 px icon, the text starts 23 px further right and is 25 px narrower,
                ' leaving 2 px more room on the right.
                txtBounds.X += iconBmp.Width + 7
                txtBounds.Width -= iconBmp.Width + 9
                ControlGraphics.DrawImageUnscaled(iconBmp, iconRect)
                iconBmp.Dispose()

            End If

            ' Single line, centred both ways, trimmed with an ellipsis at word boundaries;
            ' HotkeyPrefix.Show renders an ampersand as an underline on the next character.
            Dim fmText As New StringFormat(StringFormatFlags.NoWrap)
            fmText.Alignment = StringAlignment.Center
            fmText.LineAlignment = StringAlignment.Center
            fmText.Trimming = StringTrimming.EllipsisWord
            fmText.HotkeyPrefix = HotkeyPrefix.Show
            If ctrlTab.Enabled = True Then
                If ctrlTab Is Me.SelectedTab Then
                    textBrush.Color = m_SelectedTabPageForeColor
                Else
                    textBrush.Color = m_TabPageForeColor
                End If

                ControlGraphics.DrawString(ctrlTab.Text, Me.Font, textBrush, txtBounds, fmText)
            Else
                ' Disabled tabs use the system disabled-text look against the control's back
                ' colour instead of the brush colours.
                ControlPaint.DrawStringDisabled(ControlGraphics, ctrlTab.Text, Me.Font, Me.BackColor, txtBounds, fmText)
            End If
            fmText.Dispose()
        Next

        cm1 = Nothing
        textBrush.Dispose()
        imgAttr.Dispose()

    End Sub

    ''' <summary>
    ''' Body skin sized to the whole control; the caller disposes it.
    ''' </summary>
    Private Function GetControlSkin() As Bitmap
        Return AssembleBitmap(m_TabControl)
    End Function

    ''' <summary>
    ''' Chooses the bitmap set from the Selected bit, which the paint loop sets for each tab before
    ''' calling this.
    ''' </summary>
    Private Function GetControlSkin(ByVal tabIndex As Integer) As Bitmap
        If (Style And ControlStyle.Selected) = ControlStyle.Selected Then
            Return AssembleBitmap(m_TabControlSelectedTabPage, tabIndex)
        Else
            Return AssembleBitmap(m_TabControlTabPage, tabIndex)
        End If

    End Function

    ''' <summary>
    ''' Returns a new control-sized bitmap with all nine cells drawn into it; the caller owns it and
    ''' must dispose it.
    ''' </summary>
    Private Function AssembleBitmap(ByVal Parts() As Bitmap) As Bitmap
        Dim resultImage As New Bitmap(Width, Height)
        Dim grResult As Graphics = Graphics.FromImage(resultImage)

        For i As Integer = 0 To 8

            DrawPart(i, Parts, grResult)

        Next i

        grResult.Dispose()

        Return resultImage
    End Function

    ''' <summary>
    ''' Same assembly as above, but sized to the tab's rectangle; DrawPart measures against that
    ''' rectangle.
    ''' </summary>
    Private Function AssembleBitmap(ByVal Parts() As Bitmap, ByVal tabIndex As Integer) As Bitmap
        Dim resultImage As New Bitmap(GetTabRect(tabIndex).Width, GetTabRect(tabIndex).Height)
        Dim grResult As Graphics = Graphics.FromImage(resultImage)

        For i As Integer = 0 To 8

            DrawPart(i, Parts, grResult, tabIndex)

        Next i

        grResult.Dispose()

        Return resultImage
    End Function

    ''' <summary>
    ''' Corners keep their natural size, while edges and centre stretch to fill. Part 0 sets the
    ''' left column width and the bottom row height, part 2 the right column width, and part 6 the
    ''' top row height. Example: Width 200 with 6 px side parts puts the middle column at x = 6, 188
    ''' px wide.
    ''' </summary>
    Private Sub DrawPart(ByVal partIndex As Integer, ByVal parts() As Bitmap, ByVal grResult As Graphics)
        Dim partX, partY, partWidth, partHeight As Integer

        Select Case partIndex
            Case 0 To 2
                partY = Height - parts(0).Height
                partHeight = parts(0).Height
            Case 3 To 5
                partY = parts(6).Height
                partHeight = Height - parts(0).Height - parts(6).Height
            Case 6 To 8
                partY = 0
                partHeight = parts(6).Height
        End Select

        Select Case partIndex
            Case 0, 3, 6
                partX = 0
                partWidth = parts(0).Width
            Case 1, 4, 7
                partX = parts(0).Width
                partWidth = Width - parts(0).Width - parts(2).Width
            Case 2, 5, 8
                partX = Width - parts(2).Width
                partWidth = parts(2).Width
        End Select

        ' When the control is smaller than its corners, the computed size can be zero or negative;
        ' clamping to 1 keeps the Bitmap created in GetResizedElement valid.
        If partWidth <= 0 Then partWidth = 1
        If partHeight <= 0 Then partHeight = 1

        ' A resized copy is made only when the cell size differs from the source bitmap; otherwise
        ' the source is drawn directly.
        If parts(partIndex).Width <> partWidth Or parts(partIndex).Height <> partHeight Then
            Using resized As Bitmap = GetResizedElement(parts(partIndex), partWidth, partHeight)
                grResult.DrawImage(resized, partX, partY, partWidth, partHeight)
            End Using
        Else
            grResult.DrawImage(parts(partIndex), partX, partY, parts(partIndex).Width, parts(partIndex).Height)
        End If
    End Sub

    ''' <summary>
    ''' Same layout as the control-sized overload, with the tab rectangle's width and height in
    ''' place of the control's.
    ''' </summary>
    Private Sub DrawPart(ByVal partIndex As Integer, ByVal parts() As Bitmap, ByVal grResult As Graphics, ByVal tabIndex As Integer)
        Dim partX, partY, partWidth, partHeight As Integer

        Select Case partIndex
            Case 0 To 2
                partY = GetTabRect(tabIndex).Height - parts(0).Height
                partHeight = parts(0).Height
            Case 3 To 5
                partY = parts(6).Height
                partHeight = GetTabRect(tabIndex).Height - parts(0).Height - parts(6).Height
            Case 6 To 8
                partY = 0
                partHeight = parts(6).Height
        End Select

        Select Case partIndex
            Case 0, 3, 6
                partX = 0
                partWidth = parts(0).Width
            Case 1, 4, 7
                partX = parts(0).Width
                partWidth = GetTabRect(tabIndex).Width - parts(0).Width - parts(2).Width
            Case 2, 5, 8
                partX = GetTabRect(tabIndex).Width - parts(2).Width
                partWidth = parts(2).Width
        End Select

        If partWidth <= 0 Then partWidth = 1
        If partHeight <= 0 Then partHeight = 1

        If parts(partIndex).Width <> partWidth Or parts(partIndex).Height <> partHeight Then
            Using resized As Bitmap = GetResizedElement(parts(partIndex), partWidth, partHeight)
                grResult.DrawImage(resized, partX, partY, partWidth, partHeight)
            End Using
        Else
            grResult.DrawImage(parts(partIndex), partX, partY, parts(partIndex).Width, parts(partIndex).Height)
        End If
    End Sub

    ''' <summary>
    ''' Nearest-neighbour scaling without smoothing keeps stretched edges sharp. Copying the source
    ''' resolution stops DrawImage from rescaling the result for DPI. The caller disposes the
    ''' returned bitmap.
    ''' </summary>
    Private Function GetResizedElement(ByVal srcBitmap As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim resultBitmap As New Bitmap(width, height)
        resultBitmap.SetResolution(srcBitmap.HorizontalResolution, srcBitmap.VerticalResolution)
        Dim grResult As Graphics = Graphics.FromImage(resultBitmap)

        grResult.InterpolationMode = InterpolationMode.NearestNeighbor
        grResult.SmoothingMode = SmoothingMode.None
        grResult.PixelOffsetMode = PixelOffsetMode.HighQuality

        grResult.DrawImage(srcBitmap, New Rectangle(0, 0, width, height), New Rectangle(0, 0, srcBitmap.Width, srcBitmap.Height), GraphicsUnit.Pixel)
        grResult.Dispose()

        Return resultBitmap
    End Function

    ''' <summary>
    ''' Each tick steps toward the target, then rebuilds the matrix and repaints. From 0, R goes to
    ''' 20 and then 40 (G about 56.2, B about 68.1). On the third tick R is not below 37, so the
    ''' timer stops with the last matrix kept.
    ''' </summary>
    Private Sub Highlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles HighLightTimer.Tick
        'fade to 37.52.63

        Dim redOffset, greenOffset, blueOffset, alphaOffset As Single

        If tmp_R < R_value Then
            tmp_R += HighlightSpeed
            tmp_G += HighlightSpeed * (G_value / R_value)
            tmp_B += HighlightSpeed * (B_value / R_value)
        Else
            HighLightTimer.Enabled = False
        End If


        redOffset = tmp_R / 255
        greenOffset = tmp_G / 255
        blueOffset = tmp_B / 255

        alphaOffset = 0

        ' The fifth row of a ColorMatrix is an offset added to each channel on the 0-1 scale, so
        ' this lightens the hovered tab by adding colour. alphaOffset at 0 leaves alpha unchanged.
        cmNormal = New ColorMatrix(New Single()() {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {redOffset, greenOffset, blueOffset, alphaOffset, 1}})

        Invalidate()
    End Sub

    ''' <summary>
    ''' Reverses Highlight by the same steps: from R = 40 it goes to 20 and then 0, and the next
    ''' tick stops the timer. Each tick still rebuilds the matrix from the current values and
    ''' repaints.
    ''' </summary>
    Private Sub Dimlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles DimLightTimer.Tick

        'fade to normal

        Dim redOffset, greenOffset, blueOffset, alphaOffset As Single

        If tmp_R > 0 Then
            tmp_R -= HighlightSpeed
            tmp_G -= HighlightSpeed * (G_value / R_value)
            tmp_B -= HighlightSpeed * (B_value / R_value)
        Else
            DimLightTimer.Enabled = False
        End If


        redOffset = tmp_R / 255
        greenOffset = tmp_G / 255
        blueOffset = tmp_B / 255

        alphaOffset = 0

        cmNormal = New ColorMatrix(New Single()() {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {redOffset, greenOffset, blueOffset, alphaOffset, 1}})
        Invalidate()

    End Sub

#Region "Style Flags"

    ''' <summary>
    ''' Each value is a distinct power of two, so several states can be held in one Byte at once.
    ''' </summary>
    Private Enum ControlStyle As Byte
        None = 0
        Hover = 1
        [Enabled] = 2
        [Checked] = 4
        Selected = 8
        Pressed = 16
    End Enum

#End Region

End Class
