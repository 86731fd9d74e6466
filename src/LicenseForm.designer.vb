Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseForm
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
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(LicenseForm))
        Me.pbLicense = New System.Windows.Forms.PictureBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.lblLicenseTitle = New System.Windows.Forms.Label()
        Me.lblLicenseDescription = New System.Windows.Forms.Label()
        Me.chbAccept = New System.Windows.Forms.CheckBox()
        Me.btnNext = New Button()
        CType(Me.pbLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbLicense
        '
        Me.pbLicense.BackColor = System.Drawing.Color.Transparent
        Me.pbLicense.Image = Global.Telbebex.Install.My.Resources.Resources.book
        resources.ApplyResources(Me.pbLicense, "pbLicense")
        Me.pbLicense.Name = "pbLicense"
        Me.pbLicense.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        '
        'lblLicenseTitle
        '
        resources.ApplyResources(Me.lblLicenseTitle, "lblLicenseTitle")
        Me.lblLicenseTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenseTitle.ForeColor = System.Drawing.Color.White
        Me.lblLicenseTitle.Name = "lblLicenseTitle"
        '
        'lblLicenseDescription
        '
        resources.ApplyResources(Me.lblLicenseDescription, "lblLicenseDescription")
        Me.lblLicenseDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenseDescription.ForeColor = System.Drawing.Color.White
        Me.lblLicenseDescription.Name = "lblLicenseDescription"
        '
        'chbAccept
        '
        resources.ApplyResources(Me.chbAccept, "chbAccept")
        Me.chbAccept.BackColor = System.Drawing.Color.Transparent
        Me.chbAccept.ForeColor = System.Drawing.Color.White
        Me.chbAccept.Name = "chbAccept"
        Me.chbAccept.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'LicenseForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.chbAccept)
        Me.Controls.Add(Me.lblLicenseDescription)
        Me.Controls.Add(Me.lblLicenseTitle)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.pbLicense)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseForm"
        CType(Me.pbLicense, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbLicense As System.Windows.Forms.PictureBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents lblLicenseTitle As System.Windows.Forms.Label
    Friend WithEvents lblLicenseDescription As System.Windows.Forms.Label
    Friend WithEvents chbAccept As System.Windows.Forms.CheckBox
    Friend WithEvents btnNext As Button
End Class
