Imports System.IO
Imports Microsoft.Win32

Public Class FinishForm
    Private Sub FinishForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The match is exact and case-sensitive against whole arguments.
        If My.Application.CommandLineArgs.Contains("/runtopmost") Then
            chbLaunchProduct.Visible = False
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
