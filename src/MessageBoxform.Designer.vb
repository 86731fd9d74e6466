<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxform
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                ' Освобождение управляемых объектов.
                If Not IsNothing(myIcon) Then
                    myIcon.Dispose()
                End If
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chbMessage As System.Windows.Forms.CheckBox
    Friend WithEvents btnNotoAll As System.Windows.Forms.Button
    Friend WithEvents btnYestoAll As System.Windows.Forms.Button
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnIgnore As System.Windows.Forms.Button
    Friend WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnRegistration As System.Windows.Forms.Button

    'Является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте программу "Конструктор форм Windows Form".  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageBoxform))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.chbMessage = New System.Windows.Forms.CheckBox()
        Me.btnRegistration = New System.Windows.Forms.Button()
        Me.btnNotoAll = New System.Windows.Forms.Button()
        Me.btnYestoAll = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnIgnore = New System.Windows.Forms.Button()
        Me.btnRetry = New System.Windows.Forms.Button()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AccessibleDescription = Nothing
        Me.lblMessage.AccessibleName = Nothing
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = Nothing
        Me.lblMessage.Name = "lblMessage"
        '
        'chbMessage
        '
        Me.chbMessage.AccessibleDescription = Nothing
        Me.chbMessage.AccessibleName = Nothing
        Me.chbMessage.AllowDrop = True
        resources.ApplyResources(Me.chbMessage, "chbMessage")
        Me.chbMessage.BackColor = System.Drawing.Color.Transparent
        Me.chbMessage.BackgroundImage = Nothing
        Me.chbMessage.Font = Nothing
        Me.chbMessage.Name = "chbMessage"
        Me.chbMessage.UseVisualStyleBackColor = False
        '
        'btnRegistration
        '
        Me.btnRegistration.AccessibleDescription = Nothing
        Me.btnRegistration.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRegistration, "btnRegistration")
        Me.btnRegistration.BackgroundImage = Nothing
        Me.btnRegistration.Font = Nothing
        Me.btnRegistration.Name = "btnRegistration"
        '
        'btnNotoAll
        '
        Me.btnNotoAll.AccessibleDescription = Nothing
        Me.btnNotoAll.AccessibleName = Nothing
        resources.ApplyResources(Me.btnNotoAll, "btnNotoAll")
        Me.btnNotoAll.BackgroundImage = Nothing
        Me.btnNotoAll.Font = Nothing
        Me.btnNotoAll.Name = "btnNotoAll"
        '
        'btnYestoAll
        '
        Me.btnYestoAll.AccessibleDescription = Nothing
        Me.btnYestoAll.AccessibleName = Nothing
        resources.ApplyResources(Me.btnYestoAll, "btnYestoAll")
        Me.btnYestoAll.BackgroundImage = Nothing
        Me.btnYestoAll.Font = Nothing
        Me.btnYestoAll.Name = "btnYestoAll"
        '
        'btnNo
        '
        Me.btnNo.AccessibleDescription = Nothing
        Me.btnNo.AccessibleName = Nothing
        resources.ApplyResources(Me.btnNo, "btnNo")
        Me.btnNo.BackgroundImage = Nothing
        Me.btnNo.Font = Nothing
        Me.btnNo.Name = "btnNo"
        '
        'btnYes
        '
        Me.btnYes.AccessibleDescription = Nothing
        Me.btnYes.AccessibleName = Nothing
        resources.ApplyResources(Me.btnYes, "btnYes")
        Me.btnYes.BackgroundImage = Nothing
        Me.btnYes.Font = Nothing
        Me.btnYes.Name = "btnYes"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.Font = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'btnIgnore
        '
        Me.btnIgnore.AccessibleDescription = Nothing
        Me.btnIgnore.AccessibleName = Nothing
        resources.ApplyResources(Me.btnIgnore, "btnIgnore")
        Me.btnIgnore.BackgroundImage = Nothing
        Me.btnIgnore.Font = Nothing
        Me.btnIgnore.Name = "btnIgnore"
        '
        'btnRetry
        '
        Me.btnRetry.AccessibleDescription = Nothing
        Me.btnRetry.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRetry, "btnRetry")
        Me.btnRetry.BackgroundImage = Nothing
        Me.btnRetry.Font = Nothing
        Me.btnRetry.Name = "btnRetry"
        '
        'btnAbort
        '
        Me.btnAbort.AccessibleDescription = Nothing
        Me.btnAbort.AccessibleName = Nothing
        resources.ApplyResources(Me.btnAbort, "btnAbort")
        Me.btnAbort.BackgroundImage = Nothing
        Me.btnAbort.Font = Nothing
        Me.btnAbort.Name = "btnAbort"
        '
        'MessageBoxform
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.BackgroundImage = Nothing
        Me.ControlBox = False
        Me.Controls.Add(Me.btnRegistration)
        Me.Controls.Add(Me.btnNotoAll)
        Me.Controls.Add(Me.btnYestoAll)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnIgnore)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.chbMessage)
        Me.Controls.Add(Me.lblMessage)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MessageBoxform"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
