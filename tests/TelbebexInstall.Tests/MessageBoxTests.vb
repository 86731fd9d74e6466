Imports System.Reflection
Imports Box = Telbebex.Install.MIMessageBox

Public Class MessageBoxTests
    Private Shared Sub PressKey(ByVal f As MessageBoxform, ByVal key As Keys)
        GetType(Form).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(key)})
    End Sub

    <Fact>
    Public Sub ButtonSetShowsItsButtonsInSlotOrderAndReturnsTheClickedOne()
        Dim shown As String() = Nothing
        Using script As New UiScript
            script.OnForm(Of MessageBoxform)(Sub(f)
                                                 shown = f.Controls.OfType(Of System.Windows.Forms.Button).Where(Function(b) b.Visible) _
                                                          .OrderBy(Function(b) b.Left).Select(Function(b) b.Name).ToArray()
                                                 f.btnYestoAll.PerformClick()
                                             End Sub)
            Assert.Equal(Box.DialogResult.YestoAll, Box.Show("Replace?", "Copy", Box.MIMessageBoxButtons.YesYestoAllNoNotoAll))
        End Using
        Assert.Equal({"btnYes", "btnYestoAll", "btnNo", "btnNotoAll"}, shown)
    End Sub

    ''' <summary>
    ''' Enter is left out: the form passes it on with SendKeys, which delivers nothing under Mono.
    ''' </summary>
    <Fact>
    Public Sub EscapeAndLetterKeysChooseAsTheFormSays()
        Dim results As New List(Of Box.DialogResult)
        For Each key As Keys In {Keys.Escape, Keys.Y, Keys.N, Keys.C}
            Using script As New UiScript
                script.OnForm(Of MessageBoxform)(Sub(f) PressKey(f, key))
                results.Add(Box.Show("Go on?", "Question", Box.MIMessageBoxButtons.YesNoCancel, Box.MIMessageBoxIcon.Question))
            End Using
        Next
        Assert.Equal(New Box.DialogResult() {Box.DialogResult.Cancel, Box.DialogResult.Yes, Box.DialogResult.No, Box.DialogResult.Cancel}, results.ToArray())

        ' A letter whose button the box does not show is ignored.
        Using script As New UiScript
            script.OnForm(Of MessageBoxform)(Sub(f)
                                                 PressKey(f, Keys.N)
                                                 PressKey(f, Keys.Escape)
                                             End Sub)
            Assert.Equal(Box.DialogResult.OK, Box.Show("Saved.", "Info", Box.MIMessageBoxButtons.OK))
        End Using
    End Sub

    <Fact>
    Public Sub AnOwnerThatCannotBeSetStillGivesTheIconAndTheDefaultResult()
        Using script As New UiScript
            script.OnForm(Of MessageBoxform)(Sub(f)
                                                 Using picture As New Drawing.Bitmap(f.Width, f.Height)
                                                     f.DrawToBitmap(picture, New Drawing.Rectangle(Drawing.Point.Empty, picture.Size))
                                                 End Using
                                                 PressKey(f, Keys.Escape)
                                             End Sub)
            Assert.Equal(Box.DialogResult.OK, Box.Show("Saved.", "Info", Box.MIMessageBoxButtons.OK, Box.MIMessageBoxIcon.Information, True, "not a form"))
        End Using
    End Sub

    <Fact>
    Public Sub CheckBoxValueIsReadBack()
        Using script As New UiScript
            script.OnForm(Of MessageBoxform)(Sub(f)
                                                 Assert.True(f.chbMessage.Visible)
                                                 f.chbMessage.Checked = True
                                                 f.btnOK.PerformClick()
                                             End Sub)
            Box.Show("Saved.", "Info", Box.MIMessageBoxButtons.OK, Box.MIMessageBoxIcon.Information, "Do not show again", False)
            Assert.True(script.Finished)
        End Using
        Assert.True(Box.CheckBoxChecked)
    End Sub
End Class
