Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallationTypeForm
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
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(InstallationTypeForm))
        Me.pbInstall = New System.Windows.Forms.PictureBox()
        Me.lblInstallationType = New System.Windows.Forms.Label()
        Me.lblInstallationTypeDescription = New System.Windows.Forms.Label()
        Me.btnNext = New Telbebex.Install.InstallButton()
        Me.btnCustomize = New Button()
        CType(Me.pbInstall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbInstall
        '
        Me.pbInstall.BackColor = System.Drawing.Color.Transparent
        Me.pbInstall.ErrorImage = Global.Telbebex.Install.My.Resources.Resources.install
        Me.pbInstall.Image = Global.Telbebex.Install.My.Resources.Resources.install
        resources.ApplyResources(Me.pbInstall, "pbInstall")
        Me.pbInstall.Name = "pbInstall"
        Me.pbInstall.TabStop = False
        '
        'lblInstallationType
        '
        resources.ApplyResources(Me.lblInstallationType, "lblInstallationType")
        Me.lblInstallationType.BackColor = System.Drawing.Color.Transparent
        Me.lblInstallationType.ForeColor = System.Drawing.Color.White
        Me.lblInstallationType.Name = "lblInstallationType"
        '
        'lblInstallationTypeDescription
        '
        resources.ApplyResources(Me.lblInstallationTypeDescription, "lblInstallationTypeDescription")
        Me.lblInstallationTypeDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblInstallationTypeDescription.ForeColor = System.Drawing.Color.White
        Me.lblInstallationTypeDescription.Name = "lblInstallationTypeDescription"
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCustomize
        '
        Me.btnCustomize.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnCustomize.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btnCustomize, "btnCustomize")
        Me.btnCustomize.Name = "btnCustomize"
        Me.btnCustomize.UseVisualStyleBackColor = True
        '
        'InstallationTypeForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCustomize)
        Me.Controls.Add(Me.lblInstallationTypeDescription)
        Me.Controls.Add(Me.lblInstallationType)
        Me.Controls.Add(Me.pbInstall)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InstallationTypeForm"
        CType(Me.pbInstall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbInstall As System.Windows.Forms.PictureBox
    Friend WithEvents lblInstallationType As System.Windows.Forms.Label
    Friend WithEvents lblInstallationTypeDescription As System.Windows.Forms.Label
    Friend WithEvents btnCustomize As Button
    Friend WithEvents btnNext As Telbebex.Install.InstallButton
End Class
