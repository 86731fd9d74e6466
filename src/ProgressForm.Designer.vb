<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressForm))
        Me.pbInstall = New System.Windows.Forms.PictureBox()
        Me.pbrProgress = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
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
        'pbrProgress
        '
        Me.pbrProgress.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.pbrProgress, "pbrProgress")
        Me.pbrProgress.Name = "pbrProgress"
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Name = "lblStatus"
        '
        'ProgressForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Telbebex.Install.My.Resources.Resources.background
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbrProgress)
        Me.Controls.Add(Me.pbInstall)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressForm"
        CType(Me.pbInstall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbInstall As System.Windows.Forms.PictureBox
    Friend WithEvents pbrProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
