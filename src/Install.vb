Imports System.IO
Imports Microsoft.Win32

Public Class FinishForm
    Private Sub FinishForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The match is exact and case-sensitive against whole arguments.
        If My.Application.CommandLineArgs.Contains("/runtopmost") Then
            chbLaunchProduct.Visible = False
            chbLaunchProduct.Checked = False
        End If
    End Sub

End Class

''' <summary>
''' Removes the content of install folders that hold the product's executable.
''' </summary>
Friend Class InstallFolderCleaner
    Private Const MAIN_EXECUTABLE As String = "Telbebex TRZ.exe"
    Private Const BIN_PATH_KEY As String = "SOFTWARE\Telbebex\TRZ Pro"
    Private Const BIN_PATH_VALUE As String = "Install Bin Path"

    Private ReadOnly _folders As New List(Of String)

    Public Sub Capture(ParamArray candidates As String())
        Dim values As New List(Of String)(candidates)
        Try
            values.Add(CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\" & BIN_PATH_KEY, BIN_PATH_VALUE, Nothing)))
        Catch
        End Try

        For Each value In values
            Try
                If String.IsNullOrWhiteSpace(value) Then Continue For

                ' Trimming the trailing backslash and expanding to a full path lets "C:\App\" and
                ' "C:\app" count as the same folder in the duplicate check below.
                Dim folder As String = Path.GetFullPath(value.Trim().TrimEnd("\"c))

                ' Only folders that hold the executable are kept, so a wrong path never gets
                ' emptied.
                If IO.File.Exists(Path.Combine(folder, MAIN_EXECUTABLE)) = False Then Continue For
                If _folders.Exists(Function(f) String.Equals(f, folder, StringComparison.OrdinalIgnoreCase)) Then Continue For

                _folders.Add(folder)
            Catch
            End Try
        Next
    End Sub

    Public Sub Clean()
        For Each folder In _folders
            Try
                If IO.Directory.Exists(folder) = False Then Continue For

                For Each file In Directory.GetFiles(folder)
                    TryDeleteFile(file)
                Next

                For Each subFolder In Directory.GetDirectories(folder)
                    TryDeleteFolder(subFolder)
                Next

                ' The folder itself goes last; if any file stays locked, this fails quietly.
                TryDeleteFolder(folder)
            Catch
            End Try
        Next
    End Sub

    Private Shared Sub TryDeleteFile(filePath As String)
        Try
            ' File.Delete fails on read-only files, so attributes are reset first.
            File.SetAttributes(filePath, FileAttributes.Normal)
            File.Delete(filePath)
        Catch
        End Try
    End Sub

    Private Shared Sub TryDeleteFolder(folder As String)
        Try
            Directory.Delete(folder, True)
        Catch
        End Try
    End Sub
End Class

''' <summary>
''' Drives Windows Installer through its automation object for the product's package, which lies
''' beside the setup program. The object is late bound, so any engine registered under the ProgId
''' serves.
''' </summary>
Friend Class Installer
    Public Enum ControlIds
        IDOK = 1
        IDCANCEL = 2
    End Enum

    Private Const PRODUCT_CODE As String = "{6F3B2C1E-5A7D-4E8B-9C21-7D4A1B9E3F20}"
    Private Const PACKAGE_NAME As String = "Telbebex TRZ Pro.msi"
    Private Const INSTALLSTATE_ABSENT As Integer = 2
    Private Const INSTALLSTATE_DEFAULT As Integer = 5
    Public Const ERROR_INSTALL_USEREXIT As Integer = 1602

    Public Shared Event UpdateStatus(ByVal status As String)

    ''' <summary>
    ''' Set to IDCANCEL when the user confirms closing the progress window.
    ''' </summary>
    Public Shared ReportResult As ControlIds

    Private ReadOnly m_Engine As Object

    Private Sub New(ByVal engine As Object)
        m_Engine = engine
    End Sub

    ''' <summary>
    ''' Reports the initialization status and creates the Windows Installer automation object.
    ''' Returns Nothing when the engine cannot be created.
    ''' </summary>
    Public Shared Function Create() As Installer
        RaiseEvent UpdateStatus(My.Resources.strInitialization)
        Try
            Return New Installer(CreateObject("WindowsInstaller.Installer"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared ReadOnly Property PackagePath() As String
        Get
            Return Path.Combine(Path.GetDirectoryName(GetType(Installer).Assembly.Location), PACKAGE_NAME)
        End Get
    End Property

    Public ReadOnly Property IsInstalled() As Boolean
        Get
            Return m_Engine.ProductState(PRODUCT_CODE) = INSTALLSTATE_DEFAULT
        End Get
    End Property

    Public ReadOnly Property InstallLocation() As String
        Get
            Return m_Engine.ProductInfo(PRODUCT_CODE, "InstallLocation")
        End Get
    End Property

    ''' <summary>
    ''' Runs the steps in before, the package action and the steps in after, each one step of the
    ''' progress window. Returns 0 or the Windows Installer error code; a confirmed close of the
    ''' progress window stops the run before its next step with ERROR_INSTALL_USEREXIT.
    ''' </summary>
    Public Function Run(ByVal act As Main.Action, ByVal folder As String, ByVal before As System.Action(), ByVal after As System.Action()) As Integer
        Dim result As Integer = 0
        Dim steps As New List(Of System.Action)(before)
        steps.Add(Sub() result = RunPackage(act, folder))
        steps.AddRange(after)

        Dim progress As New ProgressForm
        ReportResult = ControlIds.IDOK
        progress.SetupProgress(0, steps.Count, 0)
        progress.CloseWarning = True
        progress.Show()
        For Each stp As System.Action In steps
            If ReportResult = ControlIds.IDCANCEL Then
                result = ERROR_INSTALL_USEREXIT
                Exit For
            End If
            stp()
            If result <> 0 Then Exit For
            progress.UpdateProgress(1)
        Next
        progress.CloseWarning = False
        If Not progress.IsDisposed Then progress.Close()
        Return result
    End Function

    Private Function RunPackage(ByVal act As Main.Action, ByVal folder As String) As Integer
        Try
            Select Case act
                Case Main.Action.Install
                    m_Engine.InstallProduct(PackagePath, String.Format("INSTALLDIR=""{0}""", folder))
                Case Main.Action.Reinstall
                    m_Engine.InstallProduct(PackagePath, "REINSTALL=ALL REINSTALLMODE=omus")
                Case Main.Action.Uninstall
                    m_Engine.ConfigureProduct(PRODUCT_CODE, 0, INSTALLSTATE_ABSENT)
            End Select
            Return 0
        Catch ex As Exception
            ' Windows Installer errors carry the error code in the low word of the HRESULT.
            Return ex.HResult And &HFFFF
        End Try
    End Function
End Class
