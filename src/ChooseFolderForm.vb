' Lets the user pick, create, rename and delete folders on fixed drives, and returns the chosen
' path in InstallFolder. The process working directory acts as the navigation cursor. Each move
' sets it with Directory.SetCurrentDirectory, and FillDrives, the list handlers and the rename and
' delete code read it back. FillDrives rebuilds the drive combo with one indented row per level of
' that directory, then calls FillFolders to list its subfolders; the noupd flag stops the combo's
' own selection change from re-entering that rebuild. OK accepts the text box path only after
' ValidateFolder passes, which may create the folder.
Imports System.IO

Public Class ChooseFolderForm
    ''' <summary>
    ''' Path picked so far; navigation and list selection overwrite it, and btnOK_Click sets it to
    ''' the validated text box value before closing with OK.
    ''' </summary>
    Private m_installFolder As String
    ''' <summary>
    ''' Starting folder for Load; if it is blank, Load replaces it with a default under Program
    ''' Files.
    ''' </summary>
    Private m_currentFolder As String
    ''' <summary>
    ''' Name of the item before a label edit, so AfterLabelEdit can find the folder to move;
    ''' CreateNewFolder also sets it to the proposed name.
    ''' </summary>
    Private oldName As String
    ''' <summary>
    ''' True from CreateNewFolder until AfterLabelEdit handles the edit, telling AfterLabelEdit to
    ''' create a folder rather than rename one.
    ''' </summary>
    Private createDirectory As Boolean
    ''' <summary>
    ''' Icons for the owner-drawn combo, added in Load: index 0 is the drive image and index 1 the
    ''' folder image.
    ''' </summary>
    Private ilCombo As System.Windows.Forms.ImageList
    ''' <summary>
    ''' While True, FillDrives and both FillFolders overloads return at once, so setting
    ''' cbDrives.SelectedItem inside FillDrives cannot rebuild the combo from its own
    ''' SelectedIndexChanged handler.
    ''' </summary>
    Private noupd As Boolean
#Region "Properties"
    Public Property InstallFolder() As String
        Get
            Return m_installFolder
        End Get
        Set(ByVal value As String)
            m_installFolder = value
        End Set
    End Property
    Public Property CurrentFolder() As String
        Get
            Return m_currentFolder
        End Get
        Set(ByVal value As String)
            m_currentFolder = value
        End Set
    End Property
#End Region
#Region "Methods"
    Private Sub ChooseFolderForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ilCombo = New ImageList()
        ilCombo.ColorDepth = ColorDepth.Depth32Bit
        ilCombo.ImageSize = New Size(16, 16)

        ilCombo.Images.Add(My.Resources.diskdrive)
        ilCombo.Images.Add(My.Resources.smallfolder)

        ' In Visual Basic a Nothing string compares equal to String.Empty, so a folder that was
        ' never set also takes the default here.
        If m_currentFolder = String.Empty OrElse m_currentFolder.Trim() = String.Empty Then
            m_currentFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "Telbebex\TRZ Pro")
        End If

        ' ValidateFolder creates the folder if it is missing; if the path has bad characters or
        ' cannot be created, the form closes without setting OK.
        If Not ValidateFolder(m_currentFolder) Then
            Me.Close()
            Exit Sub
        End If

        ' Everything after this reads the working directory, so it must be set before FillDrives
        ' runs.
        Directory.SetCurrentDirectory(m_currentFolder)
        tbFolder.Text = m_currentFolder
        FillDrives()
        
        ' A root such as "C:\" has no parent, so going up is turned off from the start.
        If Directory.GetParent(m_currentFolder) Is Nothing Then
            btnUpLevel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing a row navigates to its stored path. The following FillDrives rebuilds the combo, so
    ''' rows deeper than the chosen level disappear. When FillDrives itself sets the selection, this
    ''' handler still runs, but its nested FillDrives call returns at once because noupd is set.
    ''' </summary>
    Private Sub cbDrives_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDrives.SelectedIndexChanged
        m_installFolder = CType(cbDrives.SelectedItem, ComboItem).FullPath
        Directory.SetCurrentDirectory(m_installFolder)
        tbFolder.Text = m_installFolder
        FillDrives()
        If Directory.GetParent(m_installFolder) Is Nothing Then
            btnUpLevel.Enabled = False
        Else
            btnUpLevel.Enabled = True
        End If
    End Sub

    Private Sub lvFolders_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFolders.DoubleClick
        If lvFolders.SelectedItems.Count > 0 Then
            ' The item text is only the folder name, so it is joined to the working directory to
            ' get the full path.
            m_installFolder = Path.Combine(Directory.GetCurrentDirectory, lvFolders.SelectedItems(0).Text)
            Directory.SetCurrentDirectory(m_installFolder)
            tbFolder.Text = m_installFolder
            FillDrives()
            If Directory.GetParent(tbFolder.Text) Is Nothing Then
                btnUpLevel.Enabled = False
            Else
                btnUpLevel.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnUpLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpLevel.Click
        ' The parent is taken from the working directory, not from the text box, which list
        ' selection may already have moved one level down.
        If Directory.GetParent(Directory.GetCurrentDirectory) Is Nothing Then
            btnUpLevel.Enabled = False
        Else
            m_installFolder = Directory.GetParent(Directory.GetCurrentDirectory).FullName
            Directory.SetCurrentDirectory(m_installFolder)
            FillDrives()
            If Directory.GetParent(m_installFolder) Is Nothing Then
                btnUpLevel.Enabled = False
            Else
                btnUpLevel.Enabled = True
            End If
        End If
        ' At a root nothing changes above, so this rewrites the previous path into the text box.
        tbFolder.Text = m_installFolder
    End Sub

    Private Sub lvFolders_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvFolders.KeyDown
        ' Keyboard shortcuts in the list: Enter opens the folder, Backspace goes up, F2 renames
        ' and Delete deletes.
        Select Case e.KeyCode
            Case Keys.Enter
                lvFolders_DoubleClick(Me, New EventArgs())
            Case Keys.Back
                btnUpLevel_Click(Me, New EventArgs())
            Case Keys.F2
                If lvFolders.SelectedItems.Count > 0 Then
                    ' LabelEdit stays off except during an edit; AfterLabelEdit turns it off
                    ' again.
                    lvFolders.LabelEdit = True
                    lvFolders.SelectedItems(0).BeginEdit()
                End If
            Case Keys.Delete
                DeleteItem()
        End Select
    End Sub

    ''' <summary>
    ''' Selecting an item only updates the proposed path; the working directory changes only when
    ''' the item is opened.
    ''' </summary>
    Private Sub lvFolders_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFolders.SelectedIndexChanged
        If lvFolders.SelectedItems.Count > 0 Then
            m_installFolder = Path.Combine(Directory.GetCurrentDirectory, lvFolders.SelectedItems(0).Text)
            tbFolder.Text = m_installFolder
        End If
    End Sub

    ''' <summary>
    ''' Records the name before the edit, so a rename can move the folder from it.
    ''' </summary>
    Private Sub lvFolders_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvFolders.BeforeLabelEdit
        If lvFolders.SelectedItems.Count > 0 Then
            oldName = lvFolders.SelectedItems(0).Text
        End If
    End Sub

    Private Sub lvFolders_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvFolders.AfterLabelEdit
        If lvFolders.SelectedItems.Count > 0 Then
            ' A new folder is made under its edited name; if no name was typed, e.Label is Nothing
            ' and the proposed name is kept.
            If createDirectory Then
                Dim newFolderName As String
                If e.Label Is Nothing Then
                    newFolderName = lvFolders.SelectedItems(0).Text
                Else
                    newFolderName = e.Label
                End If
                ' An existing name is rejected and editing restarts, except for the free name
                ' proposed by CreateNewFolder in any letter case.
                If newFolderName.ToLower <> lvFolders.Items(e.Item).Text.ToLower And Directory.Exists(Path.Combine(Directory.GetCurrentDirectory, newFolderName)) Then
                    MIMessageBox.Show(My.Resources.strRenameError, My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                    e.CancelEdit = True
                    lvFolders.Items(e.Item).BeginEdit()
                    Exit Sub
                Else
                    Try
                        ' CreateDirectory does nothing when the folder already exists, so keeping
                        ' the proposed name in another letter case adds no second folder.
                        Directory.CreateDirectory(Path.Combine(Directory.GetCurrentDirectory, newFolderName))
                    Catch ex As ArgumentException
                        e.CancelEdit = True
                        lvFolders.Items(e.Item).Text = oldName
                        Directory.CreateDirectory(oldName)
                        MIMessageBox.Show(My.Resources.strInvalidCharacters, My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                    Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                        ' No folder was made, so its item goes too.
                        e.CancelEdit = True
                        lvFolders.Items.RemoveAt(e.Item)
                        MIMessageBox.Show(String.Format(My.Resources.strErrorCreatingFolder, newFolderName), My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                    End Try
                    createDirectory = False
                End If
            Else
                ' Rename branch: the folder is moved from oldName to the new label in the working
                ' directory. A Nothing label means the edit made no change, so nothing is moved.
                Try
                    If Not e.Label Is Nothing Then
                        Directory.Move(Path.Combine(Directory.GetCurrentDirectory, oldName), Path.Combine(Directory.GetCurrentDirectory, e.Label))
                    End If
                Catch ex As IOException
                    e.CancelEdit = True
                Catch ex As ArgumentException
                    e.CancelEdit = True
                    MIMessageBox.Show(My.Resources.strInvalidCharacters, My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                End Try
            End If
        Else
            ' Reached when no item is selected. A folder is created only while the working
            ' directory still has no subfolders, and an empty label falls back to "New Folder".
            If Directory.GetDirectories(Directory.GetCurrentDirectory).Length = 0 Then
                If createDirectory Then
                    Dim newFolderName As String
                    If e.Label Is Nothing Then
                        newFolderName = "New Folder"
                    Else
                        newFolderName = e.Label
                    End If
                    lvFolders.Items(e.Item).Text = newFolderName
                    Directory.CreateDirectory(Path.Combine(Directory.GetCurrentDirectory, newFolderName))
                    createDirectory = False
                End If
            End If
        End If
        ' Closing label editing here means F2 and CreateNewFolder must turn it on again before the
        ' next edit.
        lvFolders.LabelEdit = False
    End Sub

    Private Sub cbDrives_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cbDrives.DrawItem
        Dim img As Integer
        If e.Index <> -1 Then
            ' Row 0 is the first drive and gets the drive icon; all other rows start with the
            ' folder icon.
            Select Case e.Index
                Case 0
                    img = 0
                Case 1
                    img = 1
                Case Else
                    img = 1
            End Select
            'Draw background of control
            e.DrawBackground()
            Dim ci As ComboItem = CType(cbDrives.Items(e.Index), ComboItem)
            Dim measureFormat As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
            ' Width of the row's leading spaces in the combo font, used to indent the icon in the
            ' open list.
            Dim indentSize As SizeF = e.Graphics.MeasureString(ci.Spaces, cbDrives.Font, 500, measureFormat)
            measureFormat.Dispose()
            Dim textBrush As New SolidBrush(e.ForeColor)
            ' In the closed box the icon is chosen by content: a drive row such as "C:\" has a
            ' colon in both Text and FullPath, while a folder row's Text has none.
            If Not cbDrives.DroppedDown Then
                If ci.FullPath.IndexOf(":") > -1 And ci.Text.IndexOf(":") > -1 Then
                    img = 0
                Else
                    img = 1
                End If
                ilCombo.Draw(e.Graphics, e.Bounds.X, e.Bounds.Y, img)
                ' The text is trimmed so the selected folder shows without its indent, placed 1
                ' pixel past the 16-pixel icon.
                e.Graphics.DrawString(Trim(ci.Text), cbDrives.Font, textBrush, e.Bounds.X + 1 + ilCombo.ImageSize.Width, e.Bounds.Y)
            Else
                If e.Bounds.Y = 3 Then
                    ilCombo.Draw(e.Graphics, e.Bounds.X, e.Bounds.Y, img)
                    e.Graphics.DrawString(Trim(ci.Text), cbDrives.Font, textBrush, e.Bounds.X + 1 + ilCombo.ImageSize.Width, e.Bounds.Y)
                Else
                    ' Drive rows have no Spaces value; folder rows get their icon moved 5 pixels
                    ' left of the measured indent. In both cases the text starts after the icon
                    ' width, and its leading spaces provide the indent.
                    If IsNothing(ci.Spaces) Then
                        If ci.FullPath.IndexOf(":") > -1 And ci.Text.IndexOf(":") > -1 Then
                            img = 0
                        Else
                            img = 1
                        End If
                        ilCombo.Draw(e.Graphics, CInt(e.Bounds.X + 1 + indentSize.Width), e.Bounds.Y, img)
                        e.Graphics.DrawString(ci.Text, cbDrives.Font, textBrush, e.Bounds.X + ilCombo.ImageSize.Width, e.Bounds.Y)
                    Else
                        ilCombo.Draw(e.Graphics, CInt(e.Bounds.X + 1 + indentSize.Width - 5), e.Bounds.Y, img)
                        e.Graphics.DrawString(ci.Text, cbDrives.Font, textBrush, e.Bounds.X + ilCombo.ImageSize.Width, e.Bounds.Y)
                    End If
                End If
            End If
            textBrush.Dispose()
            e.DrawFocusRectangle()
        End If
    End Sub

    Private Sub btnNewFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        CreateNewFolder()
    End Sub

    Private Sub mnuCreateFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateFolder.Click
        ' The menu entry shares the button's behaviour.
        btnNewFolder_Click(sender, e)
    End Sub

    Private Sub mnuDeleteFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteFolder.Click
        DeleteItem()
    End Sub

    ''' <summary>
    ''' The typed path is checked and may be created before it is accepted, and only then is
    ''' DialogResult set.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateFolder(tbFolder.Text) Then
            m_installFolder = tbFolder.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub tbFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbFolder.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the path box acts like OK.
            btnOK_Click(sender, New EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from the fixed drives and inserts one indented row per level of the
    ''' current directory under its drive. Example: for "C:\Program Files\Telbebex" it inserts "
    ''' Program Files" (path "C:\Program Files\") and then "Telbebex" indented by 10 spaces (path
    ''' "C:\Program Files\Telbebex\"), and selects the last row.
    ''' </summary>
    Private Sub FillDrives()
        Dim ci As ComboItem
        ' Skipped while noupd is set by an outer FillDrives.
        If Not noupd Then
            cbDrives.Items.Clear()
            Dim drives As IO.DriveInfo() = IO.DriveInfo.GetDrives()
            Dim drive As IO.DriveInfo
            For Each drive In drives
                ' Only fixed drives are listed; each row's text and path are the drive name, such
                ' as "C:\".
                If drive.DriveType = DriveType.Fixed Then
                    cbDrives.Items.Add(New ComboItem(drive.Name, drive.Name))
                End If
            Next
            ' Paths longer than 3 characters lie below a drive root, so folder rows are inserted.
            ' A root path such as "C:\" only selects its drive row.
            If Directory.GetCurrentDirectory.Length > 3 Then
                For i As Integer = 0 To cbDrives.Items.Count - 1
                    ' The first 3 characters, such as "c:\", are compared without regard to case
                    ' to find the drive row.
                    If CType(cbDrives.Items(i), ComboItem).Text.ToLower = Directory.GetCurrentDirectory.Substring(0, 3).ToLower Then
                        Dim m As Integer = i + 1
                        ' Splitting "C:\A\B" on backslashes gives "C:", "A" and "B", upper bound
                        ' 2. Row j=1 gets path "C:\A\" and row j=2 gets "C:\A\B\".
                        For j As Integer = 1 To SplittedDirs(Directory.GetCurrentDirectory).GetUpperBound(0)
                            ci = New ComboItem
                            For k As Integer = 0 To j
                                ci.FullPath += SplittedDirs(Directory.GetCurrentDirectory)(k) & "\"
                            Next
                            ci.Spaces = Space(j * 5)
                            ci.Text = Space(j * 5) + SplittedDirs(Directory.GetCurrentDirectory)(j)
                            cbDrives.Items.Insert(m, ci)
                            m += 1
                            If j = SplittedDirs(Directory.GetCurrentDirectory).GetUpperBound(0) Then
                                ' Only the deepest row is selected, with noupd set so the
                                ' selection event does not rebuild the combo.
                                noupd = True
                                cbDrives.SelectedItem = ci
                                noupd = False
                            End If
                        Next
                        ' The list is filled from the selected row, which is the full current
                        ' directory with a trailing backslash.
                        FillFolders(CType(cbDrives.SelectedItem, ComboItem).FullPath)
                        Exit For
                    End If
                Next
            Else
                ' At a drive root the matching drive row is selected in the same guarded way and
                ' its subfolders are listed.
                For Each cbitem As ComboItem In cbDrives.Items
                    If cbitem.FullPath.ToLower = Directory.GetCurrentDirectory.ToLower Then
                        noupd = True
                        cbDrives.SelectedItem = cbitem
                        noupd = False
                        FillFolders(cbitem.FullPath)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
    Private Function SplittedDirs(ByVal pth As String) As String()
        Return pth.Split("\"c)
    End Function

    ''' <summary>
    ''' Lists the subfolders of the working directory by name only, each with image 0 of ilFolder.
    ''' </summary>
    Private Sub FillFolders()
        If Not noupd Then
            lvFolders.Items.Clear()
            Dim item As ListViewItem
            For Each pth As String In Directory.GetDirectories(Directory.GetCurrentDirectory)
                item = New ListViewItem
                item.Text = Path.GetFileName(pth)
                item.ImageIndex = 0
                item.BackColor = lvFolders.BackColor
                lvFolders.Items.Add(item)
            Next
            lvFolders.SmallImageList = ilFolder
            lvFolders.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the parameterless overload, but lists the given folder.
    ''' </summary>
    Private Sub FillFolders(ByVal startupFolder As String)
        If Not noupd Then
            lvFolders.Items.Clear()
            Dim item As ListViewItem
            ' A folder the user may not read is shown without subfolders.
            Try
                For Each pth As String In Directory.GetDirectories(startupFolder)
                    item = New ListViewItem
                    item.Text = Path.GetFileName(pth)
                    item.ImageIndex = 0
                    item.BackColor = lvFolders.BackColor
                    lvFolders.Items.Add(item)
                Next
            Catch ex As UnauthorizedAccessException
            End Try
            lvFolders.SmallImageList = ilFolder
            lvFolders.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Finds the first free name. If "New Folder" and "New Folder (2)" both exist, the loop stops
    ''' at "New Folder (3)". Only a list item is added here; AfterLabelEdit creates the folder when
    ''' the edit ends.
    ''' </summary>
    Private Sub CreateNewFolder()
        Dim newFolder As New ListViewItem
        Dim i As Integer = 2
        Dim folderName As String = "New Folder"
        createDirectory = True
        newFolder.Text = folderName
        While Directory.Exists(Path.Combine(Directory.GetCurrentDirectory, folderName))
            folderName = "New Folder (" & i & ")"
            i += 1
        End While
        ' Stored so the rename fallback in AfterLabelEdit can restore the proposed name.
        oldName = folderName
        newFolder.Text = folderName
        newFolder.Name = folderName
        newFolder.ImageIndex = 0
        newFolder.Selected = True
        lvFolders.LabelEdit = True
        lvFolders.Items.Add(newFolder)
        ' The item is looked up by the Name key set above, so the edit starts on the new item.
        lvFolders.Items.Item(newFolder.Name).BeginEdit()
    End Sub

    ''' <summary>
    ''' Deletes the selected folder after a Yes/No confirmation, and removes its list item only if
    ''' the delete succeeds.
    ''' </summary>
    Private Sub DeleteItem()
        If lvFolders.SelectedItems.Count > 0 Then
            If MIMessageBox.Show(String.Format(My.Resources.strConfirmDelete, lvFolders.SelectedItems(0).Text), My.Resources.strWarning, MIMessageBox.MIMessageBoxButtons.YesNo, MIMessageBox.MIMessageBoxIcon.Warning) = MIMessageBox.DialogResult.Yes Then
                Try
                    ' Directory.Delete without the recursive flag fails on a folder that still
                    ' holds anything.
                    Directory.Delete(Path.Combine(Directory.GetCurrentDirectory, lvFolders.SelectedItems(0).Text))
                    lvFolders.SelectedItems(0).Remove()
                Catch ex As Exception
                    ' An IO error on a folder that still has entries gets the in-use message; any
                    ' other failure gets the generic delete error.
                    If TypeOf ex Is IOException AndAlso Directory.GetFileSystemEntries(Path.Combine(Directory.GetCurrentDirectory, lvFolders.SelectedItems(0).Text)).Length > 0 Then
                        MIMessageBox.Show(String.Format(My.Resources.strFolderInUse, lvFolders.SelectedItems(0).Text), My.Resources.strWarning, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                    Else
                        MIMessageBox.Show(String.Format(My.Resources.strErrorDeleteFolder, lvFolders.SelectedItems(0).Text), My.Resources.strWarning, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                    End If
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False after showing an error when the path holds a character from the platform's
    ''' invalid path list or one of the extra wildcard and separator characters. Otherwise it makes
    ''' sure the folder exists.
    ''' </summary>
    Private Function ValidateFolder(ByVal folder As String) As Boolean
        Dim invalidChars() As Char = Path.GetInvalidPathChars
        Dim additionalInvalidChars() As Char = New Char() {"/"c, "*"c, "?"c, "<"c, ">"c, "|"c}
        For Each ch As Char In invalidChars
            If folder.Contains(ch) Then
                MIMessageBox.Show(My.Resources.strInvalidCharacters, My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                Return False
            End If
        Next
        For Each ch As Char In additionalInvalidChars
            If folder.Contains(ch) Then
                MIMessageBox.Show(My.Resources.strInvalidCharacters, My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                Return False
            End If
        Next

        ' A missing folder is created here, so accepting a path in this dialog can create it on
        ' disk.
        If Not Directory.Exists(folder) Then
            Try
                Directory.CreateDirectory(folder)
            Catch ex As Exception
                MIMessageBox.Show(String.Format(My.Resources.strErrorCreatingFolder, folder), My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                Return False
            End Try
        End If
        Return True
    End Function
#End Region

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    End Sub
End Class
