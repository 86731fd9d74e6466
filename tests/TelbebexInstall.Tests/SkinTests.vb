Imports System.Drawing

Public Class SkinTests
    ''' <summary>
    ''' The control's own paint, into a picture of its size.
    ''' </summary>
    Private Shared Function Painted(ByVal c As Control) As Bitmap
        Dim picture As New Bitmap(c.Width, c.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(c, {New PaintEventArgs(g, New Rectangle(Point.Empty, picture.Size))})
        End Using
        Return picture
    End Function

    <Fact>
    Public Sub SkinnedControlsPaintTheirSkin()
        Dim skins As New Dictionary(Of Control, Color) From {
            {New Button With {.Size = New Size(88, 28)}, Color.FromArgb(214, 230, 245)},
            {New InstallButton With {.Size = New Size(88, 28)}, Color.FromArgb(206, 238, 206)},
            {New MaintainceButton With {.Size = New Size(64, 64)}, Color.FromArgb(214, 230, 245)},
            {New TabControl With {.Size = New Size(200, 120)}, Color.FromArgb(238, 247, 254)}}
        Using host As New Form
            For Each c As Control In skins.Keys
                host.Controls.Add(c)
            Next
            CType(skins.Keys.Last(), TabControl).TabPages.Add("Page")
            host.Show()
            For Each skin As KeyValuePair(Of Control, Color) In skins
                Using picture As Bitmap = Painted(skin.Key)
                    Dim middle As Color = picture.GetPixel(picture.Width \ 2, picture.Height \ 2)
                    ' The hover fade tints the skin a little, so the colour is compared within a margin.
                    Dim near As Boolean = Math.Abs(CInt(skin.Value.R) - middle.R) < 12 AndAlso Math.Abs(CInt(skin.Value.G) - middle.G) < 12 AndAlso Math.Abs(CInt(skin.Value.B) - middle.B) < 12
                    Assert.True(near, skin.Key.GetType().Name & " painted " & middle.ToString())
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ButtonsDrawAnImageListImageChosenByKey()
        Using images As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit}, host As New Form
            Dim glyph As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(glyph)
                g.Clear(Color.Red)
            End Using
            images.Images.Add("go", glyph)
            Dim buttons As System.Windows.Forms.Button() = {New Button, New InstallButton, New MaintainceButton}
            For Each b As System.Windows.Forms.Button In buttons
                b.Size = New Size(64, 64)
                b.ImageList = images
                b.ImageKey = "go"
                host.Controls.Add(b)
            Next
            host.Show()
            For Each b As System.Windows.Forms.Button In buttons
                Using picture As Bitmap = Painted(b)
                    Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(32, 32).ToArgb())
                End Using
            Next
        End Using
    End Sub
End Class
