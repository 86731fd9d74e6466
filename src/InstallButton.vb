' Draws a WinForms button from nine skin bitmaps embedded in the assembly. On every paint, the
' edge and center pieces are stretched to fit the control's size. Mouse, keyboard, focus and
' enabled events set or clear bits in Style and then invalidate. DrawButton reads those bits to
' choose the normal or pressed skin, a brightening or half-alpha color matrix, and one-pixel text
' and image offsets. Two timers share the tmp_R, tmp_G and tmp_B offsets: DrawButton starts the
' highlight timer while hovered and the dim timer after hover ends, and each tick rebuilds
' cmNormal and repaints.
Imports System.Drawing.Imaging

Partial Public Class InstallButton
   Inherits Button

#Region "CONSTANTS"

   ''' <summary>
   ''' Bit flags let several states combine in Style; each handler sets or clears one bit, and
   ''' DrawButton tests each bit with And.
   ''' </summary>
   Private Enum ControlStyle As Byte
      None = &H0
      Hover = &H1
      Enabled = &H2
      Checked = &H4
      Selected = &H8
      Pressed = &H10
   End Enum

#End Region

#Region "VARIABLES"

   ''' <summary>
   ''' Holds the current combination of ControlStyle bits; it starts as None and only the painting
   ''' code reads it.
   ''' </summary>
   Private Style As ControlStyle

   ''' <summary>
   ''' Matrix applied to the skin while hovered or fading out; it stays identity until the first
   ''' timer tick replaces it.
   ''' </summary>
   Private cmNormal As New ColorMatrix

   ''' <summary>
   ''' Both timers get a 20 ms interval in the constructor; DrawButton switches them on, and each
   ''' tick handler switches its own timer off when it reaches its limit.
   ''' </summary>
   Private WithEvents HighLightTimer As New Timer
   Private WithEvents DimLightTimer As New Timer
   ''' <summary>
   ''' Step per tick for red; green and blue steps scale by G_value/R_value and B_value/R_value, so
   ''' a step of 20 moves red 20, green 30 and blue 40.
   ''' </summary>
   Private HighlightSpeed As Integer = 20
   ''' <summary>
   ''' Shared, so every instance uses the same target; tmp_R reaching R_value stops the highlight
   ''' and lets DrawButton start dimming.
   ''' </summary>
   Private Shared R_value As Single = 10
   Private Shared G_value As Single = 15
   Private Shared B_value As Single = 20

   Private m_ControlDisabledColor As Color = Color.FromArgb(&HFFA1C3E0)
   Private m_ForeColor As Color = Color.FromArgb(23, 146, 94)

   ''' <summary>
   ''' Current brightening offsets in 0 to 255 units; the tick handlers divide them by 255 for the
   ''' matrix, so 20 becomes about 0.078 added to red.
   ''' </summary>
   Private tmp_R As Single
   Private tmp_G As Single
   Private tmp_B As Single

   ''' <summary>
   ''' Nine pieces at indices 0 to 8, with the bottom row 0 to 2, the middle row 3 to 5 and the top
   ''' row 6 to 8, each row running left to right as DrawPart expects.
   ''' </summary>
   Private bitmapsButton(8) As Bitmap
   Private bitmapsPressedButton(8) As Bitmap

#End Region

   Public Sub New()
      ' UserPaint together with AllPaintingInWmPaint routes all drawing through OnPaint;
      ' ResizeRedraw is needed because the skin is rebuilt to the new size on every paint.
      SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.AllPaintingInWmPaint, True)
      SetStyle(ControlStyles.Opaque, False)

      InitializeComponent()

      ' Syncs the Enabled bit with the base property, because OnEnabledChanged only fires on later
      ' changes.
      If Enabled Then
         Style = Style Or ControlStyle.Enabled
      Else
         Style = Style Xor ControlStyle.Enabled
      End If

      HighLightTimer.Interval = 20
      HighLightTimer.Enabled = False

      DimLightTimer.Interval = 20
      DimLightTimer.Enabled = False

      'button
      bitmapsButton(1) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_bottom.png"))
      ' The index follows the grid layout used by DrawPart, not the order of the resource names,
      ' so a piece loaded into the wrong slot is drawn in the wrong place.
      bitmapsButton(0) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_bottomleft.png"))
      bitmapsButton(2) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_bottomright.png"))
      bitmapsButton(4) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_center.png"))
      bitmapsButton(3) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_left.png"))
      bitmapsButton(5) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_right.png"))
      bitmapsButton(7) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_top.png"))
      bitmapsButton(6) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_topleft.png"))
      bitmapsButton(8) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_topright.png"))

      ' The pressed set uses the same index layout, so GetControlSkin can swap arrays with nothing
      ' else changing.
      bitmapsPressedButton(1) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_bottom.png"))
      bitmapsPressedButton(0) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_bottomleft.png"))
      bitmapsPressedButton(2) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_bottomright.png"))
      bitmapsPressedButton(4) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_center.png"))
      bitmapsPressedButton(3) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_left.png"))
      bitmapsPressedButton(5) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_right.png"))
      bitmapsPressedButton(7) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_top.png"))
      bitmapsPressedButton(6) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_topleft.png"))
      bitmapsPressedButton(8) = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("inst_pressed_topright.png"))


   End Sub

   Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
      MyBase.OnMouseDown(e)
      ' Only the left button sets Pressed; other buttons still run the base handling and repaint.
      If e.Button = MouseButtons.Left Then
         Style = Style Or ControlStyle.Pressed
      End If
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
      MyBase.OnMouseUp(e)
      If e.Button = MouseButtons.Left Then
         Style = Style And Not ControlStyle.Pressed
      End If
      Me.Invalidate()
   End Sub


   Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
      MyBase.OnKeyDown(e)
      ' Space mirrors the mouse press, so keyboard activation also shows the pressed skin and text
      ' offset.
      If e.KeyCode = Keys.Space Then
         Style = Style Or ControlStyle.Pressed
      End If
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
      MyBase.OnKeyUp(e)
      If e.KeyCode = Keys.Space Then
         Style = Style And Not ControlStyle.Pressed
      End If
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
      MyBase.OnGotFocus(e)
      Style = Style Or ControlStyle.Selected
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
      MyBase.OnLostFocus(e)
      ' Xor toggles the bit, relying on OnGotFocus having set it beforehand.
      Style = Style Xor ControlStyle.Selected
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
      MyBase.OnMouseEnter(e)

      Style = Style Or ControlStyle.Hover
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
      MyBase.OnMouseLeave(e)

      ' Same pairing as with focus: Xor turns off the Hover bit that OnMouseEnter set.
      Style = Style Xor ControlStyle.Hover
      Me.Invalidate()
   End Sub

   Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
      MyBase.OnEnabledChanged(e)
      If Enabled Then
         Style = Style Or ControlStyle.Enabled
      Else
         Style = Style Xor ControlStyle.Enabled
      End If
      Me.Invalidate()

   End Sub

   ''' <summary>
   ''' The base painting is not called, so DrawButton alone covers the whole client area.
   ''' </summary>
   Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
      DrawButton(pe.Graphics)
   End Sub

   Private Sub DrawButton(ByVal ControlGraphics As Graphics)
      Dim myBrush As SolidBrush
      Dim imgAttributes As New ImageAttributes
      Dim MyColorMatrix As New ColorMatrix
      ' Returns a new composite bitmap sized to the control; this method disposes it at the end.
      Dim skin As Bitmap = GetControlSkin()

      ' Hovering keeps the highlight timer running. Once hover ends, dimming starts only if tmp_R
      ' has reached R_value; otherwise both timers keep their current state.
      If (Style And ControlStyle.Hover) = ControlStyle.Hover Then
         HighLightTimer.Enabled = True
         DimLightTimer.Enabled = False
      ElseIf (tmp_R >= R_value) Then
         HighLightTimer.Enabled = False
         DimLightTimer.Enabled = True
      End If

      If (Style And ControlStyle.Enabled) = ControlStyle.Enabled Then
         If (Style And ControlStyle.Hover) = ControlStyle.Hover Then
            If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then
               'button
               ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
               '/button
            Else
               ' Hovered and not pressed, the skin is drawn through cmNormal so the current
               ' offsets brighten it; when pressed, an empty attribute set draws the plain skin.
               imgAttributes.SetColorMatrix(cmNormal, ColorMatrixFlag.Default, ColorAdjustType.Default)
               'button
               ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
               '/button
            End If

         Else
            MyColorMatrix.Matrix33 = 1
            ' When not hovered, offsets exactly at R_value drop the matrix; any other value keeps
            ' drawing through the fading cmNormal that Dimlight rebuilds each tick.
            If tmp_R = R_value Then
               imgAttributes.ClearColorMatrix()
            Else
               imgAttributes.SetColorMatrix(cmNormal, ColorMatrixFlag.Default, ColorAdjustType.Default)
            End If
            If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then
               'button
               ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
               '/button
            Else
               'button
               ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
               '/button
            End If
         End If

         myBrush = New SolidBrush(m_ForeColor)
         If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then
            ' Pressed text is centered, then shifted one pixel right and down; with width 100 and
            ' text width 60, the string starts at x = 21 instead of 20.
            ControlGraphics.DrawString(Text, Font, myBrush, New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2 + 1, (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2 + 1))
            If Not IsNothing(Image) Then
               ControlGraphics.DrawImage(Image, CInt((Width - Image.Size.Width) / 2) + 1, CInt((Height - Image.Size.Height) / 2) + 1, Image.Size.Width, Image.Size.Height)
            End If
            If Not IsNothing(ImageList) AndAlso ImageIndex >= 0 Then
               Dim newImage As Image = ImageList.Images(ImageIndex)
               ControlGraphics.DrawImage(newImage, CInt((Width - newImage.Size.Width) / 2) + 1, CInt((Height - newImage.Size.Height) / 2) + 1, newImage.Size.Width, newImage.Size.Height)
               newImage.Dispose()
            End If
         Else
            ControlGraphics.DrawString(Text, Font, myBrush, New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2, (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2))
            If Not IsNothing(Image) Then
               ControlGraphics.DrawImage(Image, CInt((Width - Image.Size.Width) / 2), CInt((Height - Image.Size.Height) / 2), Image.Size.Width, Image.Size.Height)
            End If
            If Not IsNothing(ImageList) AndAlso ImageIndex >= 0 Then
               Dim newImage As Image = ImageList.Images(ImageIndex)
               ControlGraphics.DrawImage(newImage, CInt((Width - newImage.Size.Width) / 2), CInt((Height - newImage.Size.Height) / 2), newImage.Size.Width, newImage.Size.Height)
               newImage.Dispose()
            End If
         End If

         ' Focus cue: the client rectangle is inset 2 px per side, so a 100x40 control gets a
         ' dotted frame at (2,2) sized 96x36.
         If (Style And ControlStyle.Selected) = ControlStyle.Selected Then
            Dim rc As Rectangle
            rc = ClientRectangle
            rc.Width -= 4
            rc.Height -= 4
            rc.X += 2
            rc.Y += 2
            ControlPaint.DrawFocusRectangle(ControlGraphics, rc, ForeColor, BackColor)
         End If
      Else
         ' Disabled: Matrix33 scales alpha, so 0.5 draws the skin at half opacity; text uses
         ' m_ControlDisabledColor and never gets the pressed offset.
         MyColorMatrix.Matrix33 = 0.5
         imgAttributes.SetColorMatrix(MyColorMatrix, ColorMatrixFlag.Default, ColorAdjustType.Default)
         'button
         ControlGraphics.DrawImage(skin, New Rectangle(0, 0, Width, Height), 0, 0, Width, Height, GraphicsUnit.Pixel, imgAttributes)
         '/button

         myBrush = New SolidBrush(m_ControlDisabledColor)
         ControlGraphics.DrawString(Text, Font, myBrush, New PointF((Width - ControlGraphics.MeasureString(Text, Font).Width) / 2, (Height - ControlGraphics.MeasureString(Text, Font).Height) / 2))
         If Not IsNothing(Image) Then
            ControlGraphics.DrawImage(Image, CInt((Width - Image.Size.Width) / 2), CInt((Height - Image.Size.Height) / 2), Image.Size.Width, Image.Size.Height)
         End If
         If Not IsNothing(ImageList) AndAlso ImageIndex >= 0 Then
            Dim newImage As Image = ImageList.Images(ImageIndex)
            ControlGraphics.DrawImage(newImage, CInt((Width - newImage.Size.Width) / 2), CInt((Height - newImage.Size.Height) / 2), newImage.Size.Width, newImage.Size.Height)
            newImage.Dispose()
         End If

      End If
      MyColorMatrix = Nothing
      ' Both the enabled and disabled branches assign myBrush, so it is set before this dispose.
      myBrush.Dispose()
      skin.Dispose()
      imgAttributes.Dispose()

   End Sub

   ''' <summary>
   ''' Outlines a rounded rectangle using four quarter-arcs drawn in a diameter-sized square, joined
   ''' by four lines shortened by diameter/2 at each end.
   ''' </summary>
   Public Sub DrawRoundedRectangle(ByVal objGraphics As Graphics, ByVal m_intxAxis As Integer, ByVal m_intyAxis As Integer, ByVal m_intWidth As Integer, ByVal m_intHeight As Integer, ByVal m_diameter As Integer)
      Dim rect As New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
      Dim arc As New RectangleF(rect.Location, New SizeF(m_diameter, m_diameter))
      Dim myPen As Pen = New Pen(Color.Black)
      ' top left arc  
      objGraphics.DrawArc(myPen, arc, 180, 90)

      ' top side  
      objGraphics.DrawLine(myPen, m_intxAxis + CInt(m_diameter / 2), m_intyAxis, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis)

      ' top right arc  
      arc.X = rect.Right - m_diameter
      ' The arc square moves to the right edge; later steps change only Y and then X, so each
      ' corner reuses the coordinate set for the previous one.
      objGraphics.DrawArc(myPen, arc, 270, 90)

      ' right side  
      objGraphics.DrawLine(myPen, m_intxAxis + m_intWidth, m_intyAxis + CInt(m_diameter / 2), m_intxAxis + m_intWidth, m_intyAxis + m_intHeight - CInt(m_diameter / 2))

      ' bottom right arc  
      arc.Y = rect.Bottom - m_diameter
      ' GDI+ angles run clockwise from the positive x-axis, so a start of 0 with a sweep of 90
      ' traces the bottom-right corner.
      objGraphics.DrawArc(Pens.Black, arc, 0, 90)

      ' bottom side  
      objGraphics.DrawLine(Pens.Black, m_intxAxis + CInt(m_diameter / 2), m_intyAxis + m_intHeight, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis + m_intHeight)

      ' bottom left arc  
      arc.X = rect.Left
      objGraphics.DrawArc(myPen, arc, 90, 90)

      ' left side  
      objGraphics.DrawLine(myPen, m_intxAxis, m_intyAxis + CInt(m_diameter / 2), m_intxAxis, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
      myPen.Dispose()
   End Sub

#Region "ButtonSkin"

   ''' <summary>
   ''' Only the Pressed bit picks the piece set; hover and focus change the drawing elsewhere, not
   ''' the skin pieces.
   ''' </summary>
   Private Function GetControlSkin() As Bitmap
      If (Style And ControlStyle.Pressed) = ControlStyle.Pressed Then
         Return AssembleBitmap(bitmapsPressedButton)
      Else
         Return AssembleBitmap(bitmapsButton)
      End If
   End Function


   Private Function AssembleBitmap(ByVal Parts As Bitmap()) As Bitmap
      ' The composite matches the current Width and Height; the caller owns and disposes it.
      Dim bm_result As Bitmap = New Bitmap(Width, Height)
      Dim gr_result As Graphics = Graphics.FromImage(bm_result)
      Dim i As Integer
      For i = 0 To 8
         DrawPart(i, Parts, gr_result)
      Next
      gr_result.Dispose()
      Return bm_result
   End Function

   ''' <summary>
   ''' Places one piece: corners keep their native size, edges stretch along one axis and the center
   ''' stretches along both. Row heights come from pieces 0 and 6, and column widths from pieces 0
   ''' and 2.
   ''' </summary>
   Private Sub DrawPart(ByVal partIndex As Integer, ByVal parts As Bitmap(), ByVal grResult As Graphics)
      ' Prepare part dimensions...
      Dim partX, partY, partWidth, partHeight As Integer
      Select Case partIndex
         Case 0, 1, 2
            partY = Height - parts(0).Height
            partHeight = parts(0).Height
         Case 3, 4, 5
            partY = parts(6).Height
            partHeight = Height - parts(0).Height - parts(6).Height
         Case 6, 7, 8
            partY = 0
            partHeight = parts(6).Height
      End Select
      Select Case partIndex
         Case 0, 3, 6
            partX = 0
            partWidth = parts(0).Width
         Case 1, 4, 7
            partX = parts(0).Width
            ' With Width 100 and 8-px left and right corners, the middle column starts at x = 8
            ' and is 84 wide.
            partWidth = Width - parts(0).Width - parts(2).Width
         Case 2, 5, 8
            partX = Width - parts(2).Width
            partWidth = parts(2).Width
      End Select
      ' Correcting size: avoids artifacts when using tiny sizes. 
      If partWidth <= 0 Then
         ' When the control is smaller than its corners combined, the middle span becomes zero or
         ' negative; clamping to 1 keeps the resize bitmap's size valid.
         partWidth = 1
      End If
      If partHeight <= 0 Then
         partHeight = 1
      End If
      ' Drawing
      If parts(partIndex).Width <> partWidth Or parts(partIndex).Height <> partHeight Then
         ' Only pieces whose size differs are rescaled into a temporary bitmap, which Using
         ' disposes after drawing.
         Using resized As Bitmap = GetResizedElement(parts(partIndex), partWidth, partHeight)
            grResult.DrawImage(resized, partX, partY, partWidth, partHeight)
         End Using
      Else
         grResult.DrawImage(parts(partIndex), partX, partY, parts(partIndex).Width, parts(partIndex).Height)
      End If
   End Sub

   ''' <summary>
   ''' Stretches a piece into a new bitmap of the requested size; the caller is responsible for
   ''' disposing it.
   ''' </summary>
   Private Function GetResizedElement(ByVal srcBitmap As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
      Dim result As Bitmap = New Bitmap(width, height)
      ' Copying the source DPI prevents DrawImage from rescaling the piece for a resolution
      ' difference.
      result.SetResolution(srcBitmap.HorizontalResolution, srcBitmap.VerticalResolution)
      Dim gr As Graphics = Graphics.FromImage(result)
      ' Nearest-neighbor with HighQuality pixel offset repeats source pixels instead of blending
      ' them, so stretched borders keep hard edges.
      gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor
      gr.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
      gr.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
      gr.DrawImage(srcBitmap, New Rectangle(0, 0, width, height), New Rectangle(0, 0, srcBitmap.Width, srcBitmap.Height), GraphicsUnit.Pixel)
      gr.Dispose()
      Return result
   End Function



#End Region

#Region "TIMER EVENT"

   ''' <summary>
   ''' Steps the offsets up until tmp_R is no longer below R_value, then disables its own timer;
   ''' cmNormal is rebuilt and the control repainted on every tick, including the final one.
   ''' Starting from 0, one tick gives 20, 30 and 40, and the next tick sees 20 and stops.
   ''' </summary>
   Private Sub Highlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles HighLightTimer.Tick
      ' Increase Color

      If tmp_R < R_value Then
         tmp_R += HighlightSpeed
         tmp_G += HighlightSpeed * (G_value / R_value)
         tmp_B += HighlightSpeed * (B_value / R_value)
      Else
         HighLightTimer.Enabled = False
      End If
      Dim a_R As Single = tmp_R / 255
      Dim a_G As Single = tmp_G / 255
      Dim a_B As Single = tmp_B / 255
      Dim a_Off As Single = 0
      ' Only the fifth row differs from identity: it adds a_R, a_G and a_B to each pixel's red,
      ' green and blue, leaving alpha unchanged.
      cmNormal = New ColorMatrix(New Single()() _
               {New Single() {1, 0, 0, 0, 0}, _
               New Single() {0, 1, 0, 0, 0}, _
               New Single() {0, 0, 1, 0, 0}, _
               New Single() {0, 0, 0, 1, 0}, _
               New Single() {a_R, a_G, a_B, _
               a_Off, 1}})
      Me.Invalidate()

   End Sub

   ''' <summary>
   ''' Mirror of Highlight: subtracts the same steps while tmp_R is above 0. From 20, 30 and 40, one
   ''' tick returns to 0, 0 and 0, and the next tick stops the timer.
   ''' </summary>
   Private Sub Dimlight(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles DimLightTimer.Tick
      ' Decrease Color
      If tmp_R > 0 Then
         tmp_R -= HighlightSpeed
         tmp_G -= HighlightSpeed * (G_value / R_value)
         tmp_B -= HighlightSpeed * (B_value / R_value)
      Else
         DimLightTimer.Enabled = False
      End If

      Dim a_R As Single = tmp_R / 255
      Dim a_G As Single = tmp_G / 255
      Dim a_B As Single = tmp_B / 255
      Dim a_Off As Single = 0

      cmNormal = New ColorMatrix(New Single()() _
        {New Single() {1, 0, 0, 0, 0}, _
         New Single() {0, 1, 0, 0, 0}, _
         New Single() {0, 0, 1, 0, 0}, _
         New Single() {0, 0, 0, 1, 0}, _
         New Single() {a_R, a_G, a_B, _
         a_Off, 1}})
      ' The repaint applies the new matrix, and DrawButton re-checks hover on each paint, so
      ' re-entering the control switches back to the highlight timer.
      Me.Invalidate()
   End Sub

#End Region

End Class
