<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChooseFolderForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChooseFolderForm))
        Me.pbFolder = New System.Windows.Forms.PictureBox()
        Me.lblChangeFolderTitle = New System.Windows.Forms.Label()
        Me.lblChangeFolderDescription = New System.Windows.Forms.Label()
        Me.cbDrives = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lvFolders = New System.Windows.Forms.ListView()
        Me.mnuContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCreateFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ilFolder = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbFolder = New System.Windows.Forms.TextBox()
        Me.btnNewFolder = New Button()
        Me.btnUpLevel = New Button()
        Me.btnOK = New Button()
        Me.btnCancel = New Button()
        CType(Me.pbFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbFolder
        '
        Me.pbFolder.BackColor = System.Drawing.Color.Transparent
        Me.pbFolder.Image = Global.Telbebex.Install.My.Resources.Resources.folder
        resources.ApplyResources(Me.pbFolder, "pbFolder")
        Me.pbFolder.Name = "pbFolder"
        Me.pbFolder.TabStop = False
        '
        'lblChangeFolderTitle
        '
        resources.ApplyResources(Me.lblChangeFolderTitle, "lblChangeFolderTitle")
        Me.lblChangeFolderTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblChangeFolderTitle.ForeColor = System.Drawing.Color.White
        Me.lblChangeFolderTitle.Name = "lblChangeFolderTitle"
        '
        'lblChangeFolderDescription
        '
        resources.ApplyResources(Me.lblChangeFolderDescription, "lblChangeFolderDescription")
        Me.lblChangeFolderDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblChangeFolderDescription.ForeColor = System.Drawing.Color.White
        Me.lblChangeFolderDescription.Name = "lblChangeFolderDescription"
        '
        'cbDrives
        '
        Me.cbDrives.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.cbDrives.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDrives.FormattingEnabled = True
        resources.ApplyResources(Me.cbDrives, "cbDrives")
        Me.cbDrives.Name = "cbDrives"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'lvFolders
        '
        Me.lvFolders.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lvFolders.ContextMenuStrip = Me.mnuContextMenu
        Me.lvFolders.HideSelection = False
        resources.ApplyResources(Me.lvFolders, "lvFolders")
        Me.lvFolders.MultiSelect = False
        Me.lvFolders.Name = "lvFolders"
        Me.lvFolders.SmallImageList = Me.ilFolder
        Me.lvFolders.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFolders.UseCompatibleStateImageBehavior = False
        Me.lvFolders.View = System.Windows.Forms.View.List
        '
        'mnuContextMenu
        '
        Me.mnuContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateFolder, Me.mnuDeleteFolder})
        Me.mnuContextMenu.Name = "ContextMenu"
        resources.ApplyResources(Me.mnuContextMenu, "mnuContextMenu")
        '
        'mnuCreateFolder
        '
        Me.mnuCreateFolder.Name = "mnuCreateFolder"
        resources.ApplyResources(Me.mnuCreateFolder, "mnuCreateFolder")
        '
        'mnuDeleteFolder
        '
        Me.mnuDeleteFolder.Name = "mnuDeleteFolder"
        resources.ApplyResources(Me.mnuDeleteFolder, "mnuDeleteFolder")
        '
        'ilFolder
        '
        Me.ilFolder.ImageStream = CType(resources.GetObject("ilFolder.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFolder.TransparentColor = System.Drawing.Color.Transparent
        Me.ilFolder.Images.SetKeyName(0, "document.png")
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'tbFolder
        '
        Me.tbFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.tbFolder, "tbFolder")
        Me.tbFolder.Name = "tbFolder"
        '
        'btnNewFolder
        '
        Me.btnNewFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        resources.ApplyResources(Me.btnNewFolder, "btnNewFolder")
        Me.btnNewFolder.Image = Global.Telbebex.Install.My.Resources.Resources.newfolder
        Me.btnNewFolder.Name = "btnNewFolder"
        Me.btnNewFolder.UseVisualStyleBackColor = True
        '
        'btnUpLevel
        '
        Me.btnUpLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        resources.ApplyResources(Me.btnUpLevel, "btnUpLevel")
        Me.btnUpLevel.Image = Global.Telbebex.Install.My.Resources.Resources.uplevel
        Me.btnUpLevel.Name = "btnUpLevel"
        Me.btnUpLevel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ChooseFolderForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.Controls.Add(Me.tbFolder)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lvFolders)
        Me.Controls.Add(Me.btnNewFolder)
        Me.Controls.Add(Me.btnUpLevel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDrives)
        Me.Controls.Add(Me.lblChangeFolderDescription)
        Me.Controls.Add(Me.lblChangeFolderTitle)
        Me.Controls.Add(Me.pbFolder)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChooseFolderForm"
        CType(Me.pbFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pbFolder As System.Windows.Forms.PictureBox
    Friend WithEvents lblChangeFolderTitle As System.Windows.Forms.Label
    Friend WithEvents lblChangeFolderDescription As System.Windows.Forms.Label
    Friend WithEvents cbDrives As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnUpLevel As Button
    Friend WithEvents btnNewFolder As Button
    Friend WithEvents lvFolders As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbFolder As System.Windows.Forms.TextBox
    Friend WithEvents ilFolder As System.Windows.Forms.ImageList
    Friend WithEvents mnuContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCreateFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteFolder As System.Windows.Forms.ToolStripMenuItem
End Class
