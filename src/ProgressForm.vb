''' <summary>
''' The progress window asks for confirmation on close only while CloseWarning is True.
''' </summary>
Public Class ProgressForm
    Private m_closeWarning As Boolean

    Public Property CloseWarning As Boolean
        Get
            Return m_closeWarning
        End Get
        Set(ByVal value As Boolean)
            m_closeWarning = value
        End Set
    End Property

    Private Sub ProgressForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not m_closeWarning Then Exit Sub

        If MIMessageBox.Show(My.Resources.strConfirmExit, My.Resources.strProductCaption, MIMessageBox.MIMessageBoxButtons.YesNo, MIMessageBox.MIMessageBoxIcon.Warning) <> MIMessageBox.DialogResult.Yes Then
            e.Cancel = True
            Exit Sub
        End If
        ' A confirmed close tells the installer the run was cancelled.
        Installer.ReportResult = Installer.ControlIds.IDCANCEL
    End Sub

    Private Sub ProgressForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is a shared Control setting, so it switches off cross-thread checks for every
        ' control in the process.
        CheckForIllegalCrossThreadCalls = False
    End Sub

    ''' <summary>
    ''' Only the range is applied. The current value is left as it is.
    ''' </summary>
    Public Sub SetupProgress(ByVal min As Integer, ByVal max As Integer, ByVal value As Integer)
        pbrProgress.Minimum = min
        pbrProgress.Maximum = max
    End Sub

    ''' <summary>
    ''' Adds value as a step, capped at Maximum. For example, 95 plus a step of 10 with a maximum of
    ''' 100 gives 100.
    ''' </summary>
    Public Sub UpdateProgress(ByVal value As Integer)
        If (pbrProgress.Value + value) > pbrProgress.Maximum Then
            pbrProgress.Value = pbrProgress.Maximum
        Else
            pbrProgress.Value += value
        End If
        Application.DoEvents()
    End Sub

End Class
