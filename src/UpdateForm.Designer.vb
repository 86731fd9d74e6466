<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateForm))
        Me.pbKey = New System.Windows.Forms.PictureBox()
        Me.lblUpdateTitle = New System.Windows.Forms.Label()
        Me.lblUpdateDescription = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.tbCode = New System.Windows.Forms.TextBox()
        Me.btnOK = New Button()
        Me.btnCancel = New Button()
        CType(Me.pbKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbKey
        '
        Me.pbKey.BackColor = System.Drawing.Color.Transparent
        Me.pbKey.Image = Global.Telbebex.Install.My.Resources.Resources.key
        resources.ApplyResources(Me.pbKey, "pbKey")
        Me.pbKey.Name = "pbKey"
        Me.pbKey.TabStop = False
        '
        'lblUpdateTitle
        '
        resources.ApplyResources(Me.lblUpdateTitle, "lblUpdateTitle")
        Me.lblUpdateTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdateTitle.ForeColor = System.Drawing.Color.White
        Me.lblUpdateTitle.Name = "lblUpdateTitle"
        '
        'lblUpdateDescription
        '
        resources.ApplyResources(Me.lblUpdateDescription, "lblUpdateDescription")
        Me.lblUpdateDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdateDescription.ForeColor = System.Drawing.Color.White
        Me.lblUpdateDescription.Name = "lblUpdateDescription"
        '
        'lblCode
        '
        resources.ApplyResources(Me.lblCode, "lblCode")
        Me.lblCode.BackColor = System.Drawing.Color.Transparent
        Me.lblCode.ForeColor = System.Drawing.Color.White
        Me.lblCode.Name = "lblCode"
        '
        'tbCode
        '
        Me.tbCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.tbCode, "tbCode")
        Me.tbCode.Name = "tbCode"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'UpdateForm
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tbCode)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.lblUpdateDescription)
        Me.Controls.Add(Me.lblUpdateTitle)
        Me.Controls.Add(Me.pbKey)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateForm"
        CType(Me.pbKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbKey As System.Windows.Forms.PictureBox
    Friend WithEvents lblUpdateTitle As System.Windows.Forms.Label
    Friend WithEvents lblUpdateDescription As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents tbCode As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
