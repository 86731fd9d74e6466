Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MaintainceForm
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
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(MaintainceForm))
        Me.lblMaintainceTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRepairDescription = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRemove = New Telbebex.Install.MaintainceButton()
        Me.btnRepair = New Telbebex.Install.MaintainceButton()
        Me.btnNext = New Button()
        Me.SuspendLayout()
        '
        'lblMaintainceTitle
        '
        resources.ApplyResources(Me.lblMaintainceTitle, "lblMaintainceTitle")
        Me.lblMaintainceTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblMaintainceTitle.ForeColor = System.Drawing.Color.White
        Me.lblMaintainceTitle.Name = "lblMaintainceTitle"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'lblRepairDescription
        '
        resources.ApplyResources(Me.lblRepairDescription, "lblRepairDescription")
        Me.lblRepairDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblRepairDescription.ForeColor = System.Drawing.Color.White
        Me.lblRepairDescription.Name = "lblRepairDescription"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnRemove.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Image = Global.Telbebex.Install.My.Resources.Resources.remove
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnRepair
        '
        Me.btnRepair.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnRepair.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnRepair, "btnRepair")
        Me.btnRepair.Image = Global.Telbebex.Install.My.Resources.Resources.repair
        Me.btnRepair.Name = "btnRepair"
        Me.btnRepair.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'MaintainceForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnRepair)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblMaintainceTitle)
        Me.Controls.Add(Me.lblRepairDescription)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MaintainceForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMaintainceTitle As System.Windows.Forms.Label
    Friend WithEvents btnNext As Button
    Friend WithEvents btnRepair As Telbebex.Install.MaintainceButton
    Friend WithEvents btnRemove As Telbebex.Install.MaintainceButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRepairDescription As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
