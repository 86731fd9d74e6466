''' <summary>
''' Paints a skinned push button itself instead of leaving it to the base button. Focus, mouse, key
''' and enable events set or clear bits in Style and call Invalidate. OnPaint then calls DrawButton,
''' which reads those bits, builds a skin from nine slices through GetControlSkin, AssembleBitmap
''' and DrawPart, and draws the text, images and focus rectangle over it. Hovering starts
''' HighLightTimer, whose ticks raise tmp_R, tmp_G and tmp_B and rebuild cmNormal as a colour offset
''' that DrawButton applies to the skin. DimLightTimer lowers them again after the pointer leaves.
''' The slices are loaded once in the constructor, while the assembled skin is rebuilt and disposed
''' on every paint.
''' </summary>
Public Class Button
    Inherits System.Windows.Forms.Button
    ''' <summary>
    ''' Bit flags combined into Style, so several states can hold at once; each value is a distinct
    ''' power of two so And tests a single state.
    ''' </summary>
    Private Enum ControlStyle As Byte
        None = 0
        Hover = 1
        Enabled = 2
        Checked = 4
        Selected = 8
        Pressed = 16
    End Enum
    ''' <summary>
    ''' Current state bits; every event override changes it before calling Invalidate, and
    ''' DrawButton and GetControlSkin only read it.
    ''' </summary>
    Dim Style As ControlStyle
    ''' <summary>
    ''' Colour matrix applied to the skin while enabled and not pressed; Highlight and Dimlight
    ''' replace it on each tick, so it always carries the latest tint offsets.
    ''' </summary>
    Dim cmNormal As New Imaging.ColorMatrix
    ''' <summary>
    ''' Both timers tick every 20 ms once enabled; DrawButton switches between them depending on
    ''' hover, and each tick handler disables its own timer when its limit is reached.
    ''' </summary>
    Dim WithEvents HighLightTimer, DimLightTimer As New Timer
    ''' <summary>
    ''' Amount added to or taken from tmp_R per tick; with R_value at 10, one tick from 0 gives 20,
    ''' which already meets the target.
    ''' </summary>
    Dim HighlightSpeed As Int32 = 20
    ''' <summary>
    ''' Text colour used only in the disabled branch of DrawButton.
    ''' </summary>
    Private m_ControlDisabledColor As Color = Color.FromArgb(&HFFA1C3E0)
    ''' <summary>
    ''' Text colour for the enabled branches; the ForeColor property is only used for the focus
    ''' rectangle.
    ''' </summary>
    Private m_ForeColor As Color = Color.FromArgb(&HFF1D5B95)
    '==========================================================
    Shared R_value As Single = 10
    Shared G_value As Single = 15
    Shared B_value As Single = 20
    ''' <summary>
    ''' Per-instance current tint, stepped by the timer handlers and divided by 255 into matrix
    ''' offsets.
    ''' </summary>
    Dim tmp_R As Single
    Dim tmp_G As Single
    Dim tmp_B As Single
    '==========================================================
    Dim bitmapsButton(8) As Bitmap
    Dim bitmapsPressedButton(8) As Bitmap
    Public Sub New()

        ' UserPaint with AllPaintingInWmPaint makes OnPaint the only painter, and ResizeRedraw
        ' repaints on resize so the stretched skin is rebuilt at the new size.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or _
                 ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        SetStyle(ControlStyles.Opaque, False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Me.Enabled Then Style = Style Or ControlStyle.Enabled Else Style = Style Xor ControlStyle.Enabled
        ' Timers start disabled; DrawButton enables the right one on the first paint that needs
        ' it.
        HighLightTimer.Interval = 20
        HighLightTimer.Enabled = False
        DimLightTimer.Interval = 20
        DimLightTimer.Enabled = False
        ' Slots are filled by grid position, not by load order; a resource name that is not found
        ' gives a Nothing stream and the Bitmap constructor throws.
        bitmapsButton(1) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_bottom.png"))
        bitmapsButton(0) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_bottomleft.png"))
        bitmapsButton(2) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_bottomright.png"))
        bitmapsButton(4) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_center.png"))
        bitmapsButton(3) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_left.png"))
        bitmapsButton(5) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_right.png"))
        bitmapsButton(7) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_top.png"))
        bitmapsButton(6) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_topleft.png"))
        bitmapsButton(8) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_topright.png"))

        ' Same grid layout for the pressed skin, which GetControlSkin picks while the Pressed bit
        ' is set.
        bitmapsPressedButton(1) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_bottom.png"))
        bitmapsPressedButton(0) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_bottomleft.png"))
        bitmapsPressedButton(2) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_bottomright.png"))
        bitmapsPressedButton(4) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_center.png"))
        bitmapsPressedButton(3) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_left.png"))
        bitmapsPressedButton(5) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_right.png"))
        bitmapsPressedButton(7) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_top.png"))
        bitmapsPressedButton(6) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_topleft.png"))
        bitmapsPressedButton(8) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("btn_pressed_topright.png"))
    End Sub

#Region "Overrides"
    ''' <summary>
    ''' Only the left button sets Pressed, but the control repaints for any button.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then
            Style = Style Or ControlStyle.Pressed
        End If
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Left Then
            ' And Not clears the bit whatever its previous value.
            Style = Style And Not ControlStyle.Pressed
        End If
        Invalidate()
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Space sets Pressed so keyboard presses show the pushed skin and text offset too.
        If e.KeyCode = Keys.Space Then
            Style = Style Or ControlStyle.Pressed
        End If
        Invalidate()
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Space Then
            Style = Style And Not ControlStyle.Pressed
        End If
        Invalidate()
    End Sub
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        Style = Style Or ControlStyle.Selected
        Invalidate()
    End Sub
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        ' Xor flips the bit; it is expected to be set here by OnGotFocus.
        Style = Style Xor ControlStyle.Selected
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        Style = Style Or ControlStyle.Hover
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Xor flips the bit; it is expected to be set here by OnMouseEnter.
        Style = Style Xor ControlStyle.Hover
        Invalidate()
    End Sub
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled Then Style = Style Or ControlStyle.Enabled Else Style = Style Xor ControlStyle.Enabled
        Invalidate()
    End Sub
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' All drawing goes through DrawButton.
        DrawButton(pe.Graphics)
    End Sub
    Private Sub DrawButton(ByVal ControlGraphics As Graphics)
        ' b is assigned in both the enabled and the disabled branch before use, so the final
        ' Dispose always has a brush.
        Dim b As SolidBrush
        Dim imgattr As New Imaging.ImageAttributes
        Dim cm As New Drawing.Imaging.ColorMatrix
        ' A fresh skin bitmap at the current control size, owned here and disposed at the end.
        Dim skin As Bitmap = GetControlSkin()
        ' Hover starts the fade-in; without hover, the fade-out starts only once the tint has
        ' reached R_value, and Dimlight stops itself at 0.
        If Style And ControlStyle.Hover Then
            HighLightTimer.Enabled = True
            DimLightTimer.Enabled = False
        ElseIf tmp_R >= R_value Then
            HighLightTimer.Enabled = False
            DimLightTimer.Enabled = True
        End If
        If Style And ControlStyle.Enabled Then
            If Style And ControlStyle.Hover Then
                If Style And ControlStyle.Pressed Then
                    ' Pressed while hovered: the empty ImageAttributes draws the pressed skin
                    ' without tint.
                    ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Me.Width, Me.Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgattr)
                Else
                    ' Hovered and not pressed: cmNormal adds the current offsets, e.g. tmp_R 20
                    ' adds 20/255 ≈ 0.078 to red.
                    imgattr.SetColorMatrix(cmNormal, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Default) ''Dimlight
                    ControlGraphics.DrawImage(skin,
                                          New Rectangle(0, 0, Me.Width, Me.Height),
                                         0, 0, Width, Height, GraphicsUnit.Pixel, imgattr) ''Dimlight
                End If
            Else
                cm.Matrix33 = 1
                ' Outside hover, cmNormal still carries the fading offsets while DimLightTimer
                ' runs; at tmp_R 0 its offsets are zero and the skin draws unchanged.
                If tmp_R = R_value Then
                    imgattr.ClearColorMatrix()
                Else
                    imgattr.SetColorMatrix(cmNormal, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Default) ''Dimlight
                End If
                If Style And ControlStyle.Pressed Then
                    ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Me.Width, Me.Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgattr)

                Else
                    ControlGraphics.DrawImage(skin,
                                              New Rectangle(0, 0, Me.Width, Me.Height),
                                              0, 0, Width, Height, GraphicsUnit.Pixel, imgattr)
                End If
            End If

            b = New SolidBrush(m_ForeColor)
            If Style And ControlStyle.Pressed Then
                ' Text is centred and shifted one pixel right and down to look pushed; width 75
                ' with text 30 wide gives x = (75 − 30) / 2 + 1 = 23.5.
                ControlGraphics.DrawString(Text, Font, b,
                                           New PointF((Me.Width - ControlGraphics.MeasureString(Text, Font).Width) / 2 + 1,
                                                      (Me.Height - ControlGraphics.MeasureString(Text, Font).Height) / 2 + 1))
                If Not IsNothing(Me.Image) Then
                    ' CInt rounds the half-pixel centre before adding the one-pixel press shift.
                    Dim x As Integer = CInt((Me.Width - Me.Image.Size.Width) / 2) + 1
                    Dim y As Integer = CInt((Me.Height - Me.Image.Size.Height) / 2) + 1
                    ControlGraphics.DrawImage(Me.Image, x, y, Me.Image.Size.Width, Me.Image.Size.Height)
                End If
                ' When both Image and ImageList are set, both are drawn, centred on top of each
                ' other. The list image is drawn here only when ImageIndex chooses it; one chosen by
                ' ImageKey comes through Image.
                If Not IsNothing(Me.ImageList) AndAlso Me.ImageIndex >= 0 Then
                    Dim listImage As Image = Me.ImageList.Images(Me.ImageIndex)
                    Dim x As Integer = CInt((Me.Width - listImage.Size.Width) / 2) + 1
                    Dim y As Integer = CInt((Me.Height - listImage.Size.Height) / 2) + 1
                    ControlGraphics.DrawImage(listImage, x, y, listImage.Size.Width, listImage.Size.Height)
                    ' The list image is disposed right after drawing; the next paint fetches it
                    ' again from the ImageList.
                    listImage.Dispose()
                End If
            Else
                ControlGraphics.DrawString(Text, Font, b,
                                           New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2,
                                                      (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2))
                If Not IsNothing(Me.Image) Then
                    ' Assigning the Double quotient to Integer rounds to even, e.g. (75 − 16) / 2
                    ' = 29.5 becomes 30.
                    Dim x As Integer = (Me.Width - Me.Image.Size.Width) / 2
                    Dim y As Integer = (Me.Height - Me.Image.Size.Height) / 2
                    ControlGraphics.DrawImage(Me.Image, x, y, Me.Image.Size.Width, Me.Image.Size.Height)
                End If
                If Not IsNothing(Me.ImageList) AndAlso Me.ImageIndex >= 0 Then
                    Dim listImage As Image = Me.ImageList.Images(Me.ImageIndex)
                    Dim x As Integer = (Me.Width - listImage.Size.Width) / 2
                    Dim y As Integer = (Me.Height - listImage.Size.Height) / 2
                    ControlGraphics.DrawImage(listImage, x, y, listImage.Size.Width, listImage.Size.Height)
                    listImage.Dispose()
                End If
            End If
            If Style And ControlStyle.Selected Then
                ' Focus rectangle inset by 2 on each side; a 75×23 client area gives (2, 2, 71,
                ' 19).
                Dim r As Rectangle = ClientRectangle
                r.Width -= 4
                r.Height -= 4
                r.X += 2
                r.Y += 2
                System.Windows.Forms.ControlPaint.DrawFocusRectangle(ControlGraphics, r, ForeColor, BackColor)
            End If

        Else
            ' Disabled: a fresh ColorMatrix is the identity, and setting Matrix33 to 0.5 halves
            ' the skin's alpha.
            cm.Matrix33 = 0.5

            imgattr.SetColorMatrix(cm, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Default)
            ControlGraphics.DrawImage(skin,
                                          New Rectangle(0, 0, Me.Width, Me.Height),
                                         0, 0, Width, Height, GraphicsUnit.Pixel, imgattr)
            b = New SolidBrush(m_ControlDisabledColor)
            ControlGraphics.DrawString(Text, Font, b, _
                                       New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2, _
                                                  (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2))
            If Not IsNothing(Me.Image) Then
                Dim x As Integer = (Me.Width - Me.Image.Size.Width) / 2
                Dim y As Integer = (Me.Height - Me.Image.Size.Height) / 2
                ControlGraphics.DrawImage(Me.Image, x, y, Me.Image.Size.Width, Me.Image.Size.Height)
            End If
            If Not IsNothing(Me.ImageList) AndAlso Me.ImageIndex >= 0 Then
                Dim listImage As Image = Me.ImageList.Images(Me.ImageIndex)
                Dim x As Integer = (Me.Width - listImage.Size.Width) / 2
                Dim y As Integer = (Me.Height - listImage.Size.Height) / 2
                ControlGraphics.DrawImage(listImage, x, y, listImage.Size.Width, listImage.Size.Height)
                listImage.Dispose()
            End If
        End If

        'Cleaning Up
        cm = Nothing
        ' Brush, skin and attributes are created on each paint, so all are released here.
        b.Dispose()
        skin.Dispose()
        imgattr.Dispose()

    End Sub
    ''' <summary>
    ''' Outlines a rounded rectangle from four quarter arcs of the given diameter and four straight
    ''' sides inset by the radius; x 0, y 0, width 100, height 40, diameter 10 gives a top line from
    ''' 5 to 95 and a right line at x 100 from 5 to 35.
    ''' </summary>
    Public Sub DrawRoundedRectangle(ByVal objGraphics As Graphics, ByVal m_intxAxis As Integer, ByVal m_intyAxis As Integer, ByVal m_intWidth As Integer, ByVal m_intHeight As Integer, ByVal m_diameter As Integer)
        Dim rectangle1 As New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
        Dim arcRectangle As New RectangleF(rectangle1.Location, New SizeF(m_diameter, m_diameter))
        Dim pen1 As New Pen(Color.Black)
        objGraphics.DrawArc(pen1, arcRectangle, 180, 90)
        objGraphics.DrawLine(pen1, m_intxAxis + CInt(m_diameter / 2), m_intyAxis, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis)
        ' The same arc rectangle is moved clockwise round the corners: top-left, top-right,
        ' bottom-right, bottom-left.
        arcRectangle.X = rectangle1.Right - m_diameter
        objGraphics.DrawArc(pen1, arcRectangle, 270, 90)
        objGraphics.DrawLine(pen1, m_intxAxis + m_intWidth, m_intyAxis + CInt(m_diameter / 2), m_intxAxis + m_intWidth, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
        arcRectangle.Y = rectangle1.Bottom - m_diameter
        objGraphics.DrawArc(Pens.Black, arcRectangle, 0, 90)
        objGraphics.DrawLine(Pens.Black, m_intxAxis + CInt(m_diameter / 2), m_intyAxis + m_intHeight, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis + m_intHeight)
        arcRectangle.X = rectangle1.Left
        objGraphics.DrawArc(pen1, arcRectangle, 90, 90)
        objGraphics.DrawLine(pen1, m_intxAxis, m_intyAxis + CInt(m_diameter / 2), m_intxAxis, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
        ' Only pen1 is created here; Pens.Black is a shared system pen and is not disposed.
        pen1.Dispose()
    End Sub

#End Region
#Region "Skinning"
    ''' <summary>
    ''' Returns a new bitmap on every call; the caller owns and disposes it.
    ''' </summary>
    Private Function GetControlSkin() As Bitmap
        If Style And ControlStyle.Pressed Then
            Return AssembleBitmap(bitmapsPressedButton)
        Else
            Return AssembleBitmap(bitmapsButton)
        End If
    End Function
    Private Function AssembleBitmap(ByVal Parts() As Bitmap) As Bitmap
        '=============================================================
        ' Method to draw the control's skin image.
        ' We accept in the Parts array a set of bitmaps
        ' to be combined into one. The ordering is:
        ' | 6 7 8 |
        ' | 3 4 5 |
        ' | 0 1 2 |
        ' The idea is to take the given bitmaps, resize them as
        ' required, and paint them all together in the control.
        ' The center bitmap (# 4) is painted fully. The corners (# 6, 8, 0 and 2)
        ' are _not_ resized.
        '=============================================================
        Dim bmResult As New Bitmap(Me.Width, Me.Height)
        ' Slices are drawn in index order; if the control is smaller than the corners, later
        ' slices overlap earlier ones.
        Dim grControl As Graphics = Graphics.FromImage(bmResult)
        For Index As Int32 = 0 To 8
            DrawPart(Index, Parts, grControl)
        Next
        grControl.Dispose()
        Return bmResult
    End Function
    Private Sub DrawPart(ByVal partIndex As Int32, ByVal parts() As Bitmap, ByVal grResult As Graphics)
        Dim pointOffX As Int32, pointOffY As Int32
        Dim partWidth As Int32, partHeight As Int32
        Select Case partIndex
            Case 0 To 2
                ' Every bottom-row slice takes the height of slot 0 and every top-row slice the
                ' height of slot 6; the middle row stretches to fill the rest, e.g. height 23 with
                ' 3-pixel corners gives 17 starting at y 3.
                pointOffY = Me.Height - parts(0).Height
                partHeight = parts(0).Height
            Case 3 To 5
                pointOffY = parts(6).Height
                partHeight = Me.Height - parts(0).Height - parts(6).Height
            Case 6 To 8
                pointOffY = 0
                partHeight = parts(6).Height
        End Select
        Select Case partIndex
            Case 0, 3, 6
                ' Columns follow the same rule: slot 0 width on the left, slot 2 width on the
                ' right, and the middle stretched, e.g. width 75 with 3-pixel corners gives 69
                ' starting at x 3.
                pointOffX = 0 : partWidth = parts(0).Width
            Case 1, 4, 7
                pointOffX = parts(0).Width
                partWidth = Me.Width - parts(0).Width - parts(2).Width
            Case 2, 5, 8
                pointOffX = Me.Width - parts(2).Width
                partWidth = parts(2).Width
        End Select
        ' Sanity check:
        If partWidth <= 0 Then partWidth = 1
        ' A control smaller than its corners would give zero or negative sizes, e.g. height 5 with
        ' 3-pixel corners gives −1; the minimum of 1 keeps the Bitmap constructor valid.
        If partHeight <= 0 Then partHeight = 1
        ' Drawing:
        If (parts(partIndex).Width <> partWidth) Or _
           (parts(partIndex).Height <> partHeight) Then
            ' Paint a resized edge:
            Using resized As Bitmap = GetResizedElement(parts(partIndex), partWidth, partHeight)
                ' Edges and the centre normally differ from their target size and are stretched;
                ' corners usually match and take the other branch.
                grResult.DrawImage(resized, pointOffX, pointOffY, partWidth, partHeight)
            End Using
        Else
            ' Paint the corner as is:
            grResult.DrawImage(parts(partIndex), pointOffX, pointOffY, parts(partIndex).Width, parts(partIndex).Height)
        End If
    End Sub

    Private Function GetResizedElement(ByVal srcBitmap As Bitmap, ByVal width As Int32, ByVal height As Int32) As Bitmap
        Dim resizedBitmap As New Bitmap(width, height)
        ' The resized slice takes the source resolution.
        resizedBitmap.SetResolution(srcBitmap.HorizontalResolution, srcBitmap.VerticalResolution)

        Dim resizedBitmapGraphics As Graphics = Graphics.FromImage(resizedBitmap)
        ' Nearest-neighbour sampling with smoothing off repeats source pixels instead of blending
        ' them, so stretched edges keep hard lines; HighQuality pixel offset aligns sampling to
        ' pixel centres.
        resizedBitmapGraphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        resizedBitmapGraphics.SmoothingMode = Drawing2D.SmoothingMode.None
        resizedBitmapGraphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        resizedBitmapGraphics.DrawImage(srcBitmap, New Rectangle(0, 0, width, height), New Rectangle(0, 0, srcBitmap.Width, srcBitmap.Height), GraphicsUnit.Pixel)

        resizedBitmapGraphics.Dispose()
        Return resizedBitmap
    End Function
#End Region
    Private Sub Highlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles HighLightTimer.Tick
        ' One tick from 0 with speed 20 sets tmp_R 20, tmp_G 30 and tmp_B 40; the next tick sees
        ' 20 ≥ 10 and stops the timer.
        If tmp_R < R_value Then
            tmp_R += HighlightSpeed
            tmp_G += HighlightSpeed * (G_value / R_value)
            tmp_B += HighlightSpeed * (B_value / R_value)


        Else

            HighLightTimer.Enabled = False

        End If

        ' Offsets go in the matrix's last row, which adds them to each channel as a fraction of
        ' full intensity, e.g. 30 / 255 ≈ 0.118 for green.
        Dim redOffset = tmp_R / 255
        Dim greenOffset = tmp_G / 255
        Dim blueOffset = tmp_B / 255
        Dim alphaOffset = 0


        cmNormal = New Drawing.Imaging.ColorMatrix(New Single()() _
                                                      {New Single() {1.0F, 0, 0, 0, 0},
                                                       New Single() {0, 1.0F, 0, 0, 0},
                                                       New Single() {0, 0, 1.0F, 0, 0},
                                                       New Single() {0, 0, 0, 1.0F, 0},
                                                       New Single() {redOffset, greenOffset, blueOffset, alphaOffset, 1.0F}})
        ' The repaint makes DrawButton use the new cmNormal.
        Invalidate()
    End Sub
    Private Sub Dimlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles DimLightTimer.Tick
        ' Steps down by the same amounts, so 20, 30 and 40 return to 0 in one tick, and the next
        ' tick stops the timer.
        If tmp_R > 0 Then

            tmp_R = tmp_R - HighlightSpeed
            tmp_G = tmp_G - HighlightSpeed * (G_value / R_value)
            tmp_B = tmp_B - HighlightSpeed * (B_value / R_value)
        Else

            DimLightTimer.Enabled = False

        End If

        Dim redOffset = tmp_R / 255
        Dim greenOffset = tmp_G / 255
        Dim blueOffset = tmp_B / 255
        Dim alphaOffset = 0


        ' With all offsets back at 0 this matrix is the identity, leaving the skin's colours
        ' unchanged.
        cmNormal = New Drawing.Imaging.ColorMatrix(New Single()() _
                                                      {New Single() {1.0F, 0, 0, 0, 0},
                                                       New Single() {0, 1.0F, 0, 0, 0},
                                                       New Single() {0, 0, 1.0F, 0, 0},
                                                       New Single() {0, 0, 0, 1.0F, 0},
                                                       New Single() {redOffset, greenOffset, blueOffset, alphaOffset, 1.0F}})
        Invalidate()
    End Sub
End Class
