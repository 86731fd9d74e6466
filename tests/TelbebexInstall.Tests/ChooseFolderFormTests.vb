Imports System.Reflection

Public Class ChooseFolderFormTests
    Private ReadOnly m_Scratch As String = Machine.Reset()

    ''' <summary>
    ''' Raises a ListView event the way the control does when the user acts on it.
    ''' </summary>
    Private Shared Sub Raise(ByVal list As ListView, ByVal handler As String, ByVal e As EventArgs)
        ' ListView's protected OnAfterLabelEdit and OnKeyDown are found by name and invoked. This
        ' raises the event to the form's handlers without a real edit or key press.
        list.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {e})
    End Sub

    Private Function OpenChooser() As ChooseFolderForm
        Dim f As New ChooseFolderForm With {.CurrentFolder = "Browse"}
        f.Show()
        Return f
    End Function

    Private Shared Function NewFolder(ByVal f As ChooseFolderForm, ByVal name As String) As ListViewItem
        f.btnNewFolder.PerformClick()
        Dim item As ListViewItem = f.lvFolders.Items.Cast(Of ListViewItem).Last()
        ' Raising the event this way does not change item.Text. The item therefore keeps the New
        ' Folder caption the button gave it, while the form acts on the confirmed name.
        Raise(f.lvFolders, "OnAfterLabelEdit", New LabelEditEventArgs(item.Index, name))
        Return item
    End Function

    <Fact>
    Public Sub NewFolderIsCreatedUnderTheConfirmedName()
        Using f As ChooseFolderForm = OpenChooser()
            Assert.Equal("New Folder", NewFolder(f, "Reports").Text)
            Assert.True(Directory.Exists(Path.Combine(m_Scratch, "Browse", "Reports")))
            ' Only the confirmed name must exist; no folder may be left under the placeholder
            ' caption.
            Assert.False(Directory.Exists(Path.Combine(m_Scratch, "Browse", "New Folder")))
        End Using
    End Sub

    <Fact>
    Public Sub ANewFolderThatCannotBeCreatedIsReportedAndLeftOut()
        Using f As ChooseFolderForm = OpenChooser()
            ' A file named Notes in the browsed folder makes creating a folder of that name fail.
            ' That failure should bring up the error box and drop the item.
            File.WriteAllText(Path.Combine(m_Scratch, "Browse", "Notes"), "")
            Using script As New UiScript
                script.OnForm(Of MessageBoxform)(Sub(m) m.btnOK.PerformClick())
                NewFolder(f, "Notes")
                Assert.Equal("MessageBoxform: " & String.Format(Res.strErrorCreatingFolder, "Notes"), script.Seen(0))
            End Using
            Assert.Empty(f.lvFolders.Items)
        End Using
    End Sub

    <Fact>
    Public Sub RenameMovesTheFolderAndDeleteAsksBeforeRemovingIt()
        Using f As ChooseFolderForm = OpenChooser()
            ' Confirming the placeholder name leaves a folder called New Folder, ready to be
            ' renamed.
            Dim item As ListViewItem = NewFolder(f, "New Folder")
            item.Selected = True
            Raise(f.lvFolders, "OnKeyDown", New KeyEventArgs(Keys.F2))
            Raise(f.lvFolders, "OnAfterLabelEdit", New LabelEditEventArgs(item.Index, "Archive"))
            Assert.True(Directory.Exists(Path.Combine(m_Scratch, "Browse", "Archive")))
            Assert.False(Directory.Exists(Path.Combine(m_Scratch, "Browse", "New Folder")))

            ' The caption is set by hand because the raised label edit left it at New Folder.
            ' Delete is expected to ask about the name that is shown.
            item.Text = "Archive"
            item.Selected = True
            Using script As New UiScript
                ' The first Delete is answered No and must keep the folder. The second is answered
                ' Yes, and its message is the one checked as Seen(1).
                script.OnForm(Of MessageBoxform)(Sub(m) m.btnNo.PerformClick())
                Raise(f.lvFolders, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                Assert.True(Directory.Exists(Path.Combine(m_Scratch, "Browse", "Archive")))
                script.OnForm(Of MessageBoxform)(Sub(m) m.btnYes.PerformClick())
                Raise(f.lvFolders, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                Assert.Equal("MessageBoxform: " & String.Format(Res.strConfirmDelete, "Archive"), script.Seen(1))
            End Using
            Assert.False(Directory.Exists(Path.Combine(m_Scratch, "Browse", "Archive")))
            Assert.Empty(f.lvFolders.Items)
        End Using
    End Sub

    <Fact>
    Public Sub OKRefusesAPathWithCharactersThatAreNotAllowed()
        Using f As ChooseFolderForm = OpenChooser()
            ' The question mark is not allowed in a path, so OK should leave the dialog open after
            ' the message.
            f.tbFolder.Text = "Target?"
            Using script As New UiScript
                script.OnForm(Of MessageBoxform)(Sub(m) m.btnOK.PerformClick())
                f.btnOK.PerformClick()
                Assert.Equal("MessageBoxform: " & Res.strInvalidCharacters, script.Seen(0))
            End Using
            Assert.True(f.Visible)
            f.tbFolder.Text = "Target"
            f.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal("Target", f.InstallFolder)
            Assert.True(Directory.Exists(Path.Combine(m_Scratch, "Browse", "Target")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelLeavesTheAdvancedFolderAsItWas()
        Using f As New AdvancedForm
            f.Show()
            f.tbPath.Text = "Kept"
            Using script As New UiScript
                ' Cancelling the chooser that Browse opens must leave the typed folder in tbPath
                ' untouched.
                script.OnForm(Of ChooseFolderForm)(Sub(c) c.btnCancel.PerformClick())
                f.btnBrowse.PerformClick()
                Assert.True(script.Finished)
            End Using
            Assert.Equal("Kept", f.tbPath.Text)
        End Using
    End Sub
End Class
