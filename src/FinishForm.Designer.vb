<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FinishForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FinishForm))
        Me.lblLicenseDescription = New System.Windows.Forms.Label()
        Me.pbFolder = New System.Windows.Forms.PictureBox()
        Me.chbLaunchProduct = New System.Windows.Forms.CheckBox()
        Me.btnInstall = New System.Windows.Forms.Button()
        CType(Me.pbFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLicenseDescription
        '
        resources.ApplyResources(Me.lblLicenseDescription, "lblLicenseDescription")
        Me.lblLicenseDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenseDescription.ForeColor = System.Drawing.Color.White
        Me.lblLicenseDescription.Name = "lblLicenseDescription"
        '
        'pbFolder
        '
        Me.pbFolder.BackColor = System.Drawing.Color.Transparent
        Me.pbFolder.Image = My.Resources.Resources.icon
        resources.ApplyResources(Me.pbFolder, "pbFolder")
        Me.pbFolder.Name = "pbFolder"
        Me.pbFolder.TabStop = False
        '
        'chbLaunchProduct
        '
        resources.ApplyResources(Me.chbLaunchProduct, "chbLaunchProduct")
        Me.chbLaunchProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chbLaunchProduct.ForeColor = System.Drawing.Color.White
        Me.chbLaunchProduct.Name = "chbLaunchProduct"
        Me.chbLaunchProduct.UseVisualStyleBackColor = False
        '
        'btnInstall
        '
        Me.btnInstall.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnInstall.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnInstall, "btnInstall")
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'FinishForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.Controls.Add(Me.chbLaunchProduct)
        Me.Controls.Add(Me.pbFolder)
        Me.Controls.Add(Me.lblLicenseDescription)
        Me.Controls.Add(Me.btnInstall)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FinishForm"
        CType(Me.pbFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents lblLicenseDescription As System.Windows.Forms.Label
    Friend WithEvents pbFolder As System.Windows.Forms.PictureBox
    Friend WithEvents chbLaunchProduct As System.Windows.Forms.CheckBox
End Class
