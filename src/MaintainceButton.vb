' Draws a Windows Forms button entirely from embedded skin images instead of the standard look.
' Input and focus overrides set or clear bits in the Style flags and call Invalidate. OnPaint then
' hands off to DrawButton, which picks the normal or pressed nine-piece image set, stretches it to
' the control's size through AssembleBitmap and DrawPart, and draws text, image and focus cue over
' it. Hover produces a glow: DrawButton starts HighLightTimer or DimLightTimer, and each tick
' moves the tmp_R, tmp_G and tmp_B offsets, rebuilds cmNormal and invalidates. Painting and timers
' therefore drive each other. Disabled painting halves the skin's alpha and switches to a separate
' text color.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class MaintainceButton
    Inherits Button

    ' <summary>
    ' The Enumeration of the control's states 
    ' </summary>
    Private Enum ControlStyle As Byte
        ''' <summary>
        ''' Values are distinct powers of two so several states combine in the one Style field; each
        ''' test masks with And and compares the result to the flag.
        ''' </summary>
        None = 0
        Hover = 1
        Enabled = 2
        [Checked] = 4
        Selected = 8
        Pressed = 16
    End Enum

    ' <summary>
    ' Private properties of the control.
    ' </summary>
    Private Style As ControlStyle
    ''' <summary>
    ''' Translation matrix applied to the skin while hovering or fading; it starts as the identity
    ''' matrix and is replaced on every HighLightTimer or DimLightTimer tick.
    ''' </summary>
    Private cmNormal As New ColorMatrix

    ''' <summary>
    ''' Shared glow target: tmp_R rises until it reaches R_value, while green and blue grow in the
    ''' ratios G_value/R_value and B_value/R_value, here 1.5 and 2.
    ''' </summary>
    Private Shared R_value As Single = 10.0F
    Private Shared G_value As Single = 15.0F
    Private Shared B_value As Single = 20.0F
    ''' <summary>
    ''' Both timers are started and stopped from DrawButton, and each tick invalidates the control,
    ''' so the glow advances one step per repaint cycle.
    ''' </summary>
    Private WithEvents HighLightTimer As New Timer
    Private WithEvents DimLightTimer As New Timer
    ''' <summary>
    ''' Amount added to or taken from tmp_R per tick. With the defaults, one Highlight tick takes
    ''' tmp_R from 0 to 20, tmp_G to 30 and tmp_B to 40, already past R_value. One Dimlight tick
    ''' then returns all three to 0.
    ''' </summary>
    Private HighlightSpeed As Integer = 20
    ''' <summary>
    ''' Current glow offsets in 0 to 255 color units, shared by Highlight, Dimlight and DrawButton;
    ''' they are divided by 255 before entering the matrix.
    ''' </summary>
    Private tmp_R As Single
    Private tmp_G As Single
    Private tmp_B As Single
    ''' <summary>
    ''' Nine skin pieces indexed as row times three plus column, with row 0 at the bottom: 0 to 2
    ''' are bottom-left, bottom and bottom-right; 3 to 5 are left, center and right; 6 to 8 are
    ''' top-left, top and top-right. DrawPart depends on this layout.
    ''' </summary>
    Private bitmapsButton(8) As Bitmap
    Private bitmapsPressedButton(8) As Bitmap
    ''' <summary>
    ''' Used for text while disabled; m_ForeColor is used while enabled, so the inherited ForeColor
    ''' only affects the focus rectangle.
    ''' </summary>
    Private m_ControlDisabledColor As Color = Color.FromArgb(&HFFA1C3E0)
    Private m_ForeColor As Color = Color.FromArgb(&HFF1D5B95)

#Region " Constructor "

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint makes OnPaint do all drawing, and ResizeRedraw
        ' forces a repaint, and so a new skin assembly, after every size change.
        MyBase.New()

        ' Set the control styles.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw _
        Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        SetStyle(ControlStyles.Opaque, False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Set Enabled as property of the control's Style.
        If Me.Enabled = True Then
            ' Style starts as None here, so this seeds the Enabled bit that DrawButton tests
            ' first.
            Style = Style Or ControlStyle.Enabled
        Else
            Style = Style Xor ControlStyle.Enabled
        End If
        ' Both timers tick every 20 ms but stay off until DrawButton enables one.
        HighLightTimer.Interval = 20
        HighLightTimer.Enabled = False
        DimLightTimer.Interval = 20
        DimLightTimer.Enabled = False

        ' Load the control's skin images.

        bitmapsButton(1) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_bottom.png"))
        ' Each piece is loaded by its exact manifest resource name. A name that is not embedded
        ' yields no stream, which makes the Bitmap constructor and so the whole constructor fail.
        bitmapsButton(0) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_bottomleft.png"))
        bitmapsButton(2) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_bottomright.png"))
        bitmapsButton(4) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_center.png"))
        bitmapsButton(3) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_left.png"))
        bitmapsButton(5) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_right.png"))
        bitmapsButton(7) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_top.png"))
        bitmapsButton(6) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_topleft.png"))
        bitmapsButton(8) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_topright.png"))


        ' The pressed set uses the same index layout, so GetControlSkin can swap arrays without
        ' DrawPart knowing which set it draws.
        bitmapsPressedButton(1) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
        "maint_pressed_bottom.png"))
        bitmapsPressedButton(0) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_bottomleft.png"))
        bitmapsPressedButton(2) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_bottomright.png"))
        bitmapsPressedButton(4) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_center.png"))
        bitmapsPressedButton(3) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_left.png"))
        bitmapsPressedButton(5) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_right.png"))
        bitmapsPressedButton(7) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_top.png"))
        bitmapsPressedButton(6) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_topleft.png"))
        bitmapsPressedButton(8) = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream( _
         "maint_pressed_topright.png"))

    End Sub

#End Region

#Region "Control events and overrides "

    ' <summary>
    '  Control enters in its Pressed style.
    ' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Only the left button sets Pressed, which makes GetControlSkin choose the pressed pieces
        ' and shifts the content by one pixel; any button still triggers a repaint.
        If e.Button = MouseButtons.Left Then
            Style = Style Or ControlStyle.Pressed
        End If
        Invalidate()
    End Sub

    ' <summary>
    '  Control exits its Pressed style.
    ' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Left Then
            ' And Not clears Pressed whether or not it was set.
            Style = Style And Not ControlStyle.Pressed
        End If
        Invalidate()
    End Sub

    ' <summary>
    '  Occurs in space button pressed.
    ' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Space mirrors the left mouse button, so keyboard presses show the same sunken look.
        If e.KeyCode = Keys.Space Then
            Style = Style Or ControlStyle.Pressed
        End If
        Invalidate()
    End Sub

    ' <summary>
    '  Occurs in space button released.
    ' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Space Then
            Style = Style And Not ControlStyle.Pressed
        End If
        Invalidate()
    End Sub

    ' <summary>
    '  Occurs when the control gets focus.
    ' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' Selected makes DrawButton draw the focus rectangle, but only on the enabled path.
        Style = Style Or ControlStyle.Selected
        Invalidate()
    End Sub

    ' <summary>
    '  Occurs when the control loses focus.
    ' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        ' Xor flips the bit; after OnGotFocus has set it, this clears Selected.
        Style = Style Xor ControlStyle.Selected
        Invalidate()
    End Sub

    ' <summary>
    '  Control enters in Hover style.
    ' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        ' Hover makes the next paint start HighLightTimer and draw the skin through cmNormal.
        Style = Style Or ControlStyle.Hover
        Invalidate()
    End Sub

    ' <summary>
    '  Control exits its Hover style.
    ' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Xor flips Hover; after a matching OnMouseEnter this clears it, and the next paint starts
        ' DimLightTimer if tmp_R has reached R_value.
        Style = Style Xor ControlStyle.Hover
        Invalidate()
    End Sub

    ' <summary>
    '  Set the Enabled property.
    ' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)

        ' Keeps the Enabled bit in step with the property, because DrawButton uses it to choose
        ' between the enabled and the disabled drawing path.
        If Me.Enabled = True Then
            Style = Style Or ControlStyle.Enabled
        Else
            Style = Style Xor ControlStyle.Enabled
        End If
        Invalidate()
    End Sub

    ' <summary>
    '  Paint the control.
    ' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' All drawing is delegated to DrawButton; with UserPaint set, nothing else paints the
        ' face.
        DrawButton(pe.Graphics)
    End Sub

    ' <summary>
    '  Draw control's new state.
    ' </summary>
    Private Sub DrawButton(ByVal ControlGraphics As Graphics)

        ' Assigned in both the enabled and the disabled branch and disposed at the end of the
        ' method.
        Dim ControlForeColor As SolidBrush

        Dim imgAttributes As New ImageAttributes()
        Dim ColorMatrix As New ColorMatrix()
        ' A freshly assembled bitmap of the control's size, owned by this method and disposed at
        ' the end.
        Dim skin As Bitmap = GetControlSkin()

        ' Timer control runs on every paint. Hover keeps the highlight running and stops dimming.
        ' Otherwise dimming starts only once tmp_R has reached R_value.
        If (Style And ControlStyle.Hover) = ControlStyle.Hover Then
            HighLightTimer.Enabled = True
            DimLightTimer.Enabled = False
        Else
            If tmp_R >= R_value Then
                HighLightTimer.Enabled = False
                DimLightTimer.Enabled = True
            End If
        End If

        If (Style And ControlStyle.Enabled) = ControlStyle.Enabled Then ' The control is enabled 

            If (Style And ControlStyle.Hover) = ControlStyle.Hover Then ' The cursor is on control
                ' This branch never sets a matrix on imgAttributes, so the pressed skin is drawn
                ' without the hover glow.
                If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then ' The control is pressed
                    ' Draw the control's PRESSED SKIN.
                    ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), _
                    0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
                Else
                    ' Draw the control's HOVER SKIN.
                    imgAttributes.SetColorMatrix(cmNormal, ColorMatrixFlag.[Default], ColorAdjustType.[Default])
                    ' cmNormal's last row adds the current offsets to red, green and blue. For
                    ' example, tmp_R of 20 adds 20/255, about 0.078, to every red value,
                    ' brightening the skin.
                    ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), _
                    0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
                End If

            Else ' The cursor is not in the control's client area
                ColorMatrix.Matrix33 = 1.0F


                ' Outside the hover branch, the matrix is cleared only when tmp_R exactly equals
                ' R_value. In every other case cmNormal is applied, so the glow from Dimlight
                ' stays visible while its offsets fall toward 0.
                If tmp_R = R_value Then
                    imgAttributes.ClearColorMatrix()
                Else
                    imgAttributes.SetColorMatrix(cmNormal, ColorMatrixFlag.[Default], ColorAdjustType.[Default])
                End If
                '  Draw the control's ENABLED SKIN.
                If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then
                    ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), _
                    0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
                Else
                    ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), _
                    0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
                End If
            End If
            ControlForeColor = New SolidBrush(m_ForeColor)

            '  Draw the control's ENABLED TEXT.
            If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then
                ' Text is centered using MeasureString, and pressed adds one pixel right and down.
                ' With Width 100 and text 40 wide, X is 30, or 31 when pressed.
                ControlGraphics.DrawString(Text, Font, ControlForeColor, _
                New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2.0F + 1.0F, _
                (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2.0F + 1.0F))

                If Not IsNothing(Me.Image) Then
                    ' CInt rounds halves to even: an image 15 wide in a button 100 wide gives 85 /
                    ' 2 = 42.5, which becomes 42, then 43 with the pressed offset.
                    Dim X As Integer = CInt((Me.Width - Me.Image.Size.Width) / 2) + 1
                    Dim Y As Integer = CInt((Me.Height - Me.Image.Size.Height) / 2) + 1

                    ControlGraphics.DrawImage(Me.Image, X, Y, _
                    Me.Image.Size.Width, Me.Image.Size.Height)

                End If

                ' draw glyph 
                If Not IsNothing(Me.ImageList) AndAlso Me.ImageIndex >= 0 Then
                    ' A glyph is drawn only when an ImageList is set and ImageIndex is not
                    ' negative. It is centered like Image, drawn over it when both exist, and
                    ' disposed right after drawing.
                    Dim glyph As Image = Me.ImageList.Images(Me.ImageIndex)
                    Dim X As Integer = CInt((Me.Width - glyph.Size.Width) / 2) + 1
                    Dim Y As Integer = CInt((Me.Height - glyph.Size.Height) / 2) + 1
                    ControlGraphics.DrawImage(glyph, X, Y, _
                    glyph.Size.Width, glyph.Size.Height)
                    glyph.Dispose()
                End If
            Else
                ControlGraphics.DrawString(Text, Font, ControlForeColor, _
                New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2.0F, _
                (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2.0F))
                If Not IsNothing(Me.Image) Then
                    Dim X As Integer = CInt((Me.Width - Me.Image.Size.Width) / 2)
                    Dim Y As Integer = CInt((Me.Height - Me.Image.Size.Height) / 2)

                    ControlGraphics.DrawImage(Me.Image, X, Y, _
                    Me.Image.Size.Width, Me.Image.Size.Height)

                End If

                ' draw glyph 
                If Not IsNothing(Me.ImageList) AndAlso Me.ImageIndex >= 0 Then
                    Dim glyph As Image = Me.ImageList.Images(Me.ImageIndex)
                    Dim X As Integer = CInt((Me.Width - glyph.Size.Width) / 2)
                    Dim Y As Integer = CInt((Me.Height - glyph.Size.Height) / 2)
                    ControlGraphics.DrawImage(glyph, X, Y, _
                    glyph.Size.Width, glyph.Size.Height)
                    glyph.Dispose()
                End If
            End If


            ' Draw the focus rectangle
            If (Style And ControlStyle.Selected) = ControlStyle.Selected Then
                ' The focus cue is inset 2 pixels on each side, so a 100 by 30 control gets a
                ' rectangle at (2, 2) sized 96 by 26.
                Dim focusRect As Rectangle = Me.ClientRectangle : focusRect.Width -= 4 : focusRect.Height -= 4 : focusRect.X += 2 : focusRect.Y += 2
                ControlPaint.DrawFocusRectangle(ControlGraphics, focusRect, Me.ForeColor, Me.BackColor)
            End If

        Else ' The control is disabled

            ' Scaling alpha by 0.5 draws the disabled skin half transparent over the background.
            ColorMatrix.Matrix33 = 0.5F
            imgAttributes.SetColorMatrix(ColorMatrix, ColorMatrixFlag.[Default], ColorAdjustType.[Default])
            '  Draw the control's DISABLED SKIN.
            ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), _
            0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
            '  Draw the control's DISABLED TEXT.        

            ControlForeColor = New SolidBrush(m_ControlDisabledColor)
            ' Disabled text, image and glyph use the unpressed centered positions, with no
            ' one-pixel offset.
            ControlGraphics.DrawString(Text, Font, ControlForeColor, _
            New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2.0F, _
            (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2.0F))


            If Not IsNothing(Me.Image) Then
                Dim X As Integer = CInt((Me.Width - Me.Image.Size.Width) / 2)
                Dim Y As Integer = CInt((Me.Height - Me.Image.Size.Height) / 2)

                ControlGraphics.DrawImage(Me.Image, X, Y, _
                Me.Image.Size.Width, Me.Image.Size.Height)

            End If

            ' draw glyph 
            If Not IsNothing(Me.ImageList) AndAlso Me.ImageIndex >= 0 Then
                Dim glyph As Image = Me.ImageList.Images(Me.ImageIndex)
                Dim X As Integer = CInt((Me.Width - glyph.Size.Width) / 2)
                Dim Y As Integer = CInt((Me.Height - glyph.Size.Height) / 2)
                ControlGraphics.DrawImage(glyph, X, Y, _
                glyph.Size.Width, glyph.Size.Height)
                glyph.Dispose()
            End If
        End If

        ColorMatrix = Nothing
        ' Both branches assign ControlForeColor, so it is set at this point.
        ControlForeColor.Dispose()
        skin.Dispose()
        imgAttributes.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a black rounded-rectangle outline from four quarter arcs and four straight sides.
    ''' m_diameter is the diameter of each corner circle, and each side runs between arc ends, half
    ''' a diameter in from each corner.
    ''' </summary>
    Public Sub DrawRoundedRectangle(ByVal objGraphics As Graphics, ByVal m_intxAxis As Integer, ByVal m_intyAxis As Integer, ByVal m_intWidth As Integer, ByVal m_intHeight As Integer, ByVal m_diameter As Integer)
        ' Initializing the Rectangle for the given height and width parameters
        Dim objRectangle As New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
        ' Initializing the Rectangle for drawing Arc i.e. Rounded Corner
        Dim objRectangleArc As New RectangleF(objRectangle.Location, New SizeF(m_diameter, m_diameter))
        ' Creating Pen with Black Color
        Dim Pen As New Pen(Color.Black)
        ' Draw Arc at Top Left Position
        objGraphics.DrawArc(Pen, objRectangleArc, 180, 90)
        ' Top side: with x 0, width 100 and diameter 10 it runs from x 5 to x 95 along the top
        ' edge.
        objGraphics.DrawLine(Pen, m_intxAxis + CInt(m_diameter / 2), m_intyAxis, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis)
        ' Draw Arc at Top Right Position
        objRectangleArc.X = objRectangle.Right - m_diameter
        ' One RectangleF is moved to each corner in turn. Angles run clockwise from the positive x
        ' axis, so 270 to 360 is the top-right quarter.
        objGraphics.DrawArc(Pen, objRectangleArc, 270, 90)
        objGraphics.DrawLine(Pen, m_intxAxis + m_intWidth, m_intyAxis + CInt(m_diameter / 2), m_intxAxis + m_intWidth, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
        ' Draw Arc at Bottom Right Position
        objRectangleArc.Y = objRectangle.Bottom - m_diameter
        ' The bottom side uses the shared Pens.Black; only the Pen created above is disposed at
        ' the end.
        objGraphics.DrawArc(Pens.Black, objRectangleArc, 0, 90)
        objGraphics.DrawLine(Pens.Black, m_intxAxis + CInt(m_diameter / 2), m_intyAxis + m_intHeight, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis + m_intHeight)
        ' Draw Arc at Bottom Left Position
        objRectangleArc.X = objRectangle.Left
        objGraphics.DrawArc(Pen, objRectangleArc, 90, 90)
        objGraphics.DrawLine(Pen, m_intxAxis, m_intyAxis + CInt(m_diameter / 2), m_intxAxis, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
        Pen.Dispose()
    End Sub


    ' <summary>
    '  Return the control's skin.
    ' </summary>
    Private Function GetControlSkin() As Bitmap
        ' Pressed selects the pressed piece set, and every other state uses the normal set; each
        ' call assembles a new bitmap.
        If ((Me.Style And ControlStyle.Pressed) = ControlStyle.Pressed) Then
            Return AssembleBitmap(bitmapsPressedButton)
        Else
            Return AssembleBitmap(bitmapsButton)
        End If
    End Function

    ''' <summary>
    ''' Composes the nine pieces into a bitmap the size of the control, and the caller owns and
    ''' disposes the result. A zero Width or Height makes the Bitmap constructor throw.
    ''' </summary>
    Private Function AssembleBitmap(ByVal Parts() As Bitmap) As Bitmap
        ' The function's code changes the button's bitmap.
        Dim btnBitmap As New Bitmap(Width, Height)
        Dim grResult As Graphics = Graphics.FromImage(btnBitmap)

        ' Draw all parts of the bitmap.
        Dim partIndex As Integer
        ' Pieces go bottom row first, then middle, then top, so where clamped sizes overlap, later
        ' rows cover earlier ones.
        For partIndex = 0 To 8
            Me.DrawPart(partIndex, Parts, grResult)
        Next

        ' Dispose the used resources.
        grResult.Dispose()

        ' Return the modified bitmap.
        Return btnBitmap
    End Function

    ''' <summary>
    ''' Computes where one piece goes and how big it is. Corners keep their native size: piece 0
    ''' gives left width and bottom height, piece 2 gives right width, and piece 6 gives top height.
    ''' Edges stretch along one axis and the center along both.
    ''' </summary>
    Private Sub DrawPart(ByVal partIndex As Integer, ByVal parts() As Bitmap, ByVal grResult As Graphics)
        ' The procedure's code modifies the bitmap.

        ' Determine the DestX of the part.
        Dim partX As Integer
        Select Case partIndex
            Case 0, 3, 6 : partX = 0
            Case 1, 4, 7 : partX = parts(0).Width
            ' For a 100 by 30 button with 5 by 5 corners, the middle column starts at x 5 and the
            ' right column at x 95.
            Case 2, 5, 8 : partX = Me.Width - parts(2).Width
        End Select

        ' Determine the DestY of the part.
        Dim partY, partWidth, partHeight As Integer

        Select Case partIndex
            Case 0 To 2
                partY = Me.Height - parts(0).Height
                partHeight = parts(0).Height
            Case 3 To 5
                partY = parts(6).Height
                ' The middle row fills what the top and bottom rows leave: 30 - 5 - 5 = 20 in that
                ' example.
                partHeight = Me.Height - parts(0).Height - parts(6).Height
            Case 6 To 8
                partY = 0
                partHeight = parts(6).Height
        End Select

        ' Determine the part's width.
        Select Case partIndex
            Case 0, 3, 6 : partWidth = parts(0).Width
            ' The middle column width is 100 - 5 - 5 = 90 in the same example.
            Case 1, 4, 7 : partWidth = Me.Width - parts(0).Width - parts(2).Width
            Case 2, 5, 8 : partWidth = parts(2).Width
        End Select

        ' Be sure that all parts will be painted...
        If partWidth <= 0 Then partWidth = 1
        ' A control smaller than its corners gives zero or negative sizes. Clamping to 1 keeps
        ' GetResizedElement from being asked for an empty bitmap.
        If partHeight <= 0 Then partHeight = 1

        ' Draw the bitmap's parts.
        If parts(partIndex).Width = partWidth And parts(partIndex).Height = partHeight Then
            ' Pieces already at the target size are drawn directly, without an extra bitmap.
            grResult.DrawImage(parts(partIndex), partX, partY, _
            parts(partIndex).Width, parts(partIndex).Height)
        Else
            ' The resized copy exists only for this draw, and Using disposes it right after.
            Using resized As Bitmap = GetResizedElement(parts(partIndex), partWidth, partHeight)
                grResult.DrawImage(resized, partX, partY, partWidth, partHeight)
            End Using
        End If
    End Sub

    ' <summary>
    '  This function resizes a part of the original bitmap
    ' </summary>
    Private Function GetResizedElement(ByVal srcBitmap As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim result As New Bitmap(width, height)
        ' Matching the source resolution keeps the copy at the same DPI as the piece it came from.
        result.SetResolution(srcBitmap.HorizontalResolution, srcBitmap.VerticalResolution)
        Dim destGraphics As Graphics = Graphics.FromImage(result)
        With destGraphics
            ' Nearest neighbor repeats source pixels instead of blending them, so stretched
            ' borders stay hard rather than blurred.
            .InterpolationMode = InterpolationMode.NearestNeighbor
            .SmoothingMode = SmoothingMode.None
            .PixelOffsetMode = PixelOffsetMode.HighQuality
            .DrawImage(srcBitmap, New Rectangle(0, 0, width, height), _
            New Rectangle(0, 0, srcBitmap.Width, srcBitmap.Height), GraphicsUnit.Pixel)
            .Dispose()
        End With
        Return result
    End Function
    ''' <summary>
    ''' Grows the offsets toward R_value in steps of HighlightSpeed and stops the timer once tmp_R
    ''' has reached it. It then rebuilds cmNormal and repaints. A hover paint re-enables the timer,
    ''' so ticks continue while the cursor stays over the button.
    ''' </summary>
    Private Sub Highlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles HighLightTimer.Tick
        Dim tmp_RSingle As Single
        Dim tmp_GSingle As Single
        Dim tmp_BSingle As Single
        Dim tmp_ASingle As Single
        If tmp_R < R_value Then
            tmp_R += HighlightSpeed
            tmp_G += HighlightSpeed * (G_value / R_value)
            tmp_B += HighlightSpeed * (B_value / R_value)
        Else
            HighLightTimer.Enabled = False
        End If
        tmp_RSingle = tmp_R / 255.0F
        tmp_GSingle = tmp_G / 255.0F
        tmp_BSingle = tmp_B / 255.0F
        tmp_ASingle = 0.0F
        ' The identity matrix's fifth row adds tmp_R, tmp_G and tmp_B, scaled to 0..1, to each
        ' pixel's red, green and blue, and leaves alpha alone.
        cmNormal = New ColorMatrix(New Single()() {New Single() {1.0F, 0F, 0F, 0F, 0F}, New Single() {0F, 1.0F, 0F, 0F, 0F}, _
            New Single() {0F, 0F, 1.0F, 0F, 0F}, New Single() {0F, 0F, 0F, 1.0F, 0F}, _
            New Single() {tmp_RSingle, tmp_GSingle, tmp_BSingle, tmp_ASingle, 1.0F}})
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Lowers the offsets by the same steps as Highlight until tmp_R is no longer above 0, then
    ''' stops. Using the same ratios brings green and blue back to 0 together with red.
    ''' </summary>
    Private Sub Dimlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles DimLightTimer.Tick

        Dim tmp_RSingle As Single
        Dim tmp_GSingle As Single
        Dim tmp_BSingle As Single
        Dim tmp_ASingle As Single

        If tmp_R > 0.0F Then
            tmp_R -= HighlightSpeed
            tmp_G -= HighlightSpeed * (G_value / R_value)
            tmp_B -= HighlightSpeed * (B_value / R_value)
        Else
            DimLightTimer.Enabled = False
        End If
        tmp_RSingle = tmp_R / 255.0F
        tmp_GSingle = tmp_G / 255.0F
        tmp_BSingle = tmp_B / 255.0F
        tmp_ASingle = 0.0F

        cmNormal = New ColorMatrix(New Single()() {New Single() {1.0F, 0F, 0F, 0F, 0F}, New Single() {0F, 1.0F, 0F, 0F, 0F}, _
                    New Single() {0F, 0F, 1.0F, 0F, 0F}, New Single() {0F, 0F, 0F, 1.0F, 0F}, _
                    New Single() {tmp_RSingle, tmp_GSingle, tmp_BSingle, tmp_ASingle, 1.0F}})
        Me.Invalidate()

    End Sub

#End Region


End Class
