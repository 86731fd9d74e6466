<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedForm))
        Me.tbcAdvanced = New TabControl()
        Me.tpFolder = New System.Windows.Forms.TabPage()
        Me.btnBrowse = New Button()
        Me.tbPath = New System.Windows.Forms.TextBox()
        Me.lblFolderDescription2 = New System.Windows.Forms.Label()
        Me.lblFolderDescription = New System.Windows.Forms.Label()
        Me.lblFolderTitle = New System.Windows.Forms.Label()
        Me.pbFolder = New System.Windows.Forms.PictureBox()
        Me.tpUser = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbOrganization = New System.Windows.Forms.TextBox()
        Me.tbUserName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbInitials = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gpbSQLSettings = New System.Windows.Forms.GroupBox()
        Me.tbSQLPassword = New System.Windows.Forms.TextBox()
        Me.tbSQLUsername = New System.Windows.Forms.TextBox()
        Me.lblSQLPassword = New System.Windows.Forms.Label()
        Me.cbCreateSQLUser = New System.Windows.Forms.CheckBox()
        Me.lblSQLUsername = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblUserInformationTitle = New System.Windows.Forms.Label()
        Me.btnInstall = New Telbebex.Install.InstallButton()
        Me.tbcAdvanced.SuspendLayout()
        Me.tpFolder.SuspendLayout()
        CType(Me.pbFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpUser.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gpbSQLSettings.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbcAdvanced
        '
        resources.ApplyResources(Me.tbcAdvanced, "tbcAdvanced")
        Me.tbcAdvanced.Controls.Add(Me.tpFolder)
        Me.tbcAdvanced.Controls.Add(Me.tpUser)
        Me.tbcAdvanced.Name = "tbcAdvanced"
        Me.tbcAdvanced.SelectedIndex = 0
        '
        'tpFolder
        '
        resources.ApplyResources(Me.tpFolder, "tpFolder")
        Me.tpFolder.BackColor = System.Drawing.Color.Transparent
        Me.tpFolder.Controls.Add(Me.btnBrowse)
        Me.tpFolder.Controls.Add(Me.tbPath)
        Me.tpFolder.Controls.Add(Me.lblFolderDescription2)
        Me.tpFolder.Controls.Add(Me.lblFolderDescription)
        Me.tpFolder.Controls.Add(Me.lblFolderTitle)
        Me.tpFolder.Controls.Add(Me.pbFolder)
        Me.tpFolder.Name = "tpFolder"
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'tbPath
        '
        resources.ApplyResources(Me.tbPath, "tbPath")
        Me.tbPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tbPath.Name = "tbPath"
        '
        'lblFolderDescription2
        '
        resources.ApplyResources(Me.lblFolderDescription2, "lblFolderDescription2")
        Me.lblFolderDescription2.BackColor = System.Drawing.Color.Transparent
        Me.lblFolderDescription2.Name = "lblFolderDescription2"
        '
        'lblFolderDescription
        '
        resources.ApplyResources(Me.lblFolderDescription, "lblFolderDescription")
        Me.lblFolderDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblFolderDescription.Name = "lblFolderDescription"
        '
        'lblFolderTitle
        '
        resources.ApplyResources(Me.lblFolderTitle, "lblFolderTitle")
        Me.lblFolderTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFolderTitle.Name = "lblFolderTitle"
        '
        'pbFolder
        '
        resources.ApplyResources(Me.pbFolder, "pbFolder")
        Me.pbFolder.BackColor = System.Drawing.Color.Transparent
        Me.pbFolder.Image = Global.Telbebex.Install.My.Resources.Resources.folder
        Me.pbFolder.Name = "pbFolder"
        Me.pbFolder.TabStop = False
        '
        'tpUser
        '
        resources.ApplyResources(Me.tpUser, "tpUser")
        Me.tpUser.BackColor = System.Drawing.Color.Transparent
        Me.tpUser.Controls.Add(Me.GroupBox1)
        Me.tpUser.Controls.Add(Me.gpbSQLSettings)
        Me.tpUser.Controls.Add(Me.PictureBox1)
        Me.tpUser.Controls.Add(Me.lblUserInformationTitle)
        Me.tpUser.Name = "tpUser"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tbOrganization)
        Me.GroupBox1.Controls.Add(Me.tbUserName)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.tbInitials)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'tbOrganization
        '
        resources.ApplyResources(Me.tbOrganization, "tbOrganization")
        Me.tbOrganization.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tbOrganization.Name = "tbOrganization"
        '
        'tbUserName
        '
        resources.ApplyResources(Me.tbUserName, "tbUserName")
        Me.tbUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tbUserName.Name = "tbUserName"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        '
        'tbInitials
        '
        resources.ApplyResources(Me.tbInitials, "tbInitials")
        Me.tbInitials.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tbInitials.Name = "tbInitials"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        '
        'gpbSQLSettings
        '
        resources.ApplyResources(Me.gpbSQLSettings, "gpbSQLSettings")
        Me.gpbSQLSettings.Controls.Add(Me.tbSQLPassword)
        Me.gpbSQLSettings.Controls.Add(Me.tbSQLUsername)
        Me.gpbSQLSettings.Controls.Add(Me.lblSQLPassword)
        Me.gpbSQLSettings.Controls.Add(Me.cbCreateSQLUser)
        Me.gpbSQLSettings.Controls.Add(Me.lblSQLUsername)
        Me.gpbSQLSettings.Name = "gpbSQLSettings"
        Me.gpbSQLSettings.TabStop = False
        '
        'tbSQLPassword
        '
        resources.ApplyResources(Me.tbSQLPassword, "tbSQLPassword")
        Me.tbSQLPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tbSQLPassword.Name = "tbSQLPassword"
        '
        'tbSQLUsername
        '
        resources.ApplyResources(Me.tbSQLUsername, "tbSQLUsername")
        Me.tbSQLUsername.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tbSQLUsername.Name = "tbSQLUsername"
        '
        'lblSQLPassword
        '
        resources.ApplyResources(Me.lblSQLPassword, "lblSQLPassword")
        Me.lblSQLPassword.Name = "lblSQLPassword"
        '
        'cbCreateSQLUser
        '
        resources.ApplyResources(Me.cbCreateSQLUser, "cbCreateSQLUser")
        Me.cbCreateSQLUser.Name = "cbCreateSQLUser"
        Me.cbCreateSQLUser.UseVisualStyleBackColor = True
        '
        'lblSQLUsername
        '
        resources.ApplyResources(Me.lblSQLUsername, "lblSQLUsername")
        Me.lblSQLUsername.Name = "lblSQLUsername"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.Telbebex.Install.My.Resources.Resources.users
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lblUserInformationTitle
        '
        resources.ApplyResources(Me.lblUserInformationTitle, "lblUserInformationTitle")
        Me.lblUserInformationTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblUserInformationTitle.Name = "lblUserInformationTitle"
        '
        'btnInstall
        '
        resources.ApplyResources(Me.btnInstall, "btnInstall")
        Me.btnInstall.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'AdvancedForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.tbcAdvanced)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedForm"
        Me.tbcAdvanced.ResumeLayout(False)
        Me.tpFolder.ResumeLayout(False)
        Me.tpFolder.PerformLayout()
        CType(Me.pbFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpUser.ResumeLayout(False)
        Me.tpUser.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gpbSQLSettings.ResumeLayout(False)
        Me.gpbSQLSettings.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcAdvanced As TabControl
    Friend WithEvents tpFolder As System.Windows.Forms.TabPage
    Friend WithEvents tpUser As System.Windows.Forms.TabPage
    Friend WithEvents btnInstall As InstallButton
    Friend WithEvents pbFolder As System.Windows.Forms.PictureBox
    Friend WithEvents lblFolderTitle As System.Windows.Forms.Label
    Friend WithEvents lblFolderDescription2 As System.Windows.Forms.Label
    Friend WithEvents lblFolderDescription As System.Windows.Forms.Label
    Friend WithEvents tbPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserInformationTitle As System.Windows.Forms.Label
    Friend WithEvents tbInitials As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbOrganization As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gpbSQLSettings As System.Windows.Forms.GroupBox
    Friend WithEvents tbSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbSQLUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLPassword As System.Windows.Forms.Label
    Friend WithEvents cbCreateSQLUser As System.Windows.Forms.CheckBox
    Friend WithEvents lblSQLUsername As System.Windows.Forms.Label
End Class
