' Stand-in for the Windows Installer engine (the "WindowsInstaller.Installer" automation object of
' msi.dll), which cannot be loaded off Windows. It offers only the members that the setup's
' Installer class calls. A package is a zip archive standing for the .msi: its entries ProductCode
' and ProductVersion stand for the package's Property table, every other entry is a product file.
' Installed products are recorded under HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall,
' and failures are raised as COM errors that carry the Windows Installer error code.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<ProgId("WindowsInstaller.Installer"), ComVisible(True)>
Public Class Installer
    Private Const INSTALLSTATE_UNKNOWN As Integer = -1
    Private Const INSTALLSTATE_ABSENT As Integer = 2
    Private Const INSTALLSTATE_DEFAULT As Integer = 5
    Private Const ERROR_INSTALL_FAILURE As Integer = 1603
    Private Const ERROR_UNKNOWN_PRODUCT As Integer = 1605
    Private Const ERROR_INSTALL_PACKAGE_OPEN_FAILED As Integer = 1619
    Private Const ERROR_INSTALL_PACKAGE_INVALID As Integer = 1620
    Private Const ERROR_PRODUCT_VERSION As Integer = 1638
    Private Const PRODUCTS_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
    Private ReadOnly PropertyEntries As String() = {"ProductCode", "ProductVersion"}

    Public Function ProductState(ByVal productCode As String) As Integer
        Using record As RegistryKey = Registry.LocalMachine.OpenSubKey(PRODUCTS_KEY & productCode)
            Return If(record Is Nothing, INSTALLSTATE_UNKNOWN, INSTALLSTATE_DEFAULT)
        End Using
    End Function

    Public Function ProductInfo(ByVal productCode As String, ByVal attribute As String) As String
        Using record As RegistryKey = Registry.LocalMachine.OpenSubKey(PRODUCTS_KEY & productCode)
            If record Is Nothing Then Throw Failure(ERROR_UNKNOWN_PRODUCT)
            Return CStr(record.GetValue(attribute, String.Empty))
        End Using
    End Function

    ''' <summary>
    ''' Installs the package into INSTALLDIR, or with REINSTALL set unpacks it again into the folder
    ''' the product was installed in.
    ''' </summary>
    Public Sub InstallProduct(ByVal packagePath As String, Optional ByVal propertyValues As String = "")
        Dim properties As Dictionary(Of String, String) = ParseProperties(propertyValues)
        Dim archive As ZipArchive
        Try
            archive = ZipFile.OpenRead(packagePath)
        Catch ex As InvalidDataException
            Throw Failure(ERROR_INSTALL_PACKAGE_INVALID)
        Catch ex As Exception
            Throw Failure(ERROR_INSTALL_PACKAGE_OPEN_FAILED)
        End Try

        Using archive
            Dim productCode As String = ReadProperty(archive, "ProductCode")
            Dim productVersion As String = ReadProperty(archive, "ProductVersion")
            Dim folder As String
            Using record As RegistryKey = Registry.LocalMachine.OpenSubKey(PRODUCTS_KEY & productCode)
                If properties.ContainsKey("REINSTALL") Then
                    If record Is Nothing Then Throw Failure(ERROR_UNKNOWN_PRODUCT)
                    folder = CStr(record.GetValue("InstallLocation"))
                Else
                    If record IsNot Nothing AndAlso CStr(record.GetValue("DisplayVersion")) <> productVersion Then Throw Failure(ERROR_PRODUCT_VERSION)
                    If Not properties.TryGetValue("INSTALLDIR", folder) Then Throw Failure(ERROR_INSTALL_FAILURE)
                End If
            End Using

            Dim files As New List(Of String)
            Try
                For Each entry As ZipArchiveEntry In archive.Entries
                    If PropertyEntries.Contains(entry.FullName) OrElse entry.Name = String.Empty Then Continue For
                    Dim target As String = Path.Combine(folder, entry.FullName)
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    entry.ExtractToFile(target, True)
                    files.Add(target)
                Next
            Catch ex As Exception
                Throw Failure(ERROR_INSTALL_FAILURE)
            End Try

            Using record As RegistryKey = Registry.LocalMachine.CreateSubKey(PRODUCTS_KEY & productCode)
                record.SetValue("InstallLocation", folder)
                record.SetValue("DisplayVersion", productVersion)
                record.SetValue("Files", files.ToArray(), RegistryValueKind.MultiString)
            End Using
            Console.WriteLine("Windows Installer stand-in: {0} {1} installed in {2}", productCode, productVersion, folder)
        End Using
    End Sub

    ''' <summary>
    ''' Only removal (INSTALLSTATE_ABSENT) is offered: the files recorded at install are deleted,
    ''' then the record.
    ''' </summary>
    Public Sub ConfigureProduct(ByVal productCode As String, ByVal installLevel As Integer, ByVal installState As Integer)
        If installState <> INSTALLSTATE_ABSENT Then Throw Failure(ERROR_INSTALL_FAILURE)
        Using record As RegistryKey = Registry.LocalMachine.OpenSubKey(PRODUCTS_KEY & productCode)
            If record Is Nothing Then Throw Failure(ERROR_UNKNOWN_PRODUCT)
            For Each file As String In CType(record.GetValue("Files", New String() {}), String())
                If IO.File.Exists(file) Then IO.File.Delete(file)
            Next
        End Using
        Registry.LocalMachine.DeleteSubKeyTree(PRODUCTS_KEY & productCode)
        Console.WriteLine("Windows Installer stand-in: {0} removed", productCode)
    End Sub

    ''' <summary>
    ''' Reads NAME=value pairs separated by spaces; a value may be quoted to hold spaces.
    ''' </summary>
    Private Shared Function ParseProperties(ByVal propertyValues As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim pattern As String = "(\w+)=(""[^""]*""|\S*)"
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(If(propertyValues, String.Empty), pattern)
            result(m.Groups(1).Value) = m.Groups(2).Value.Trim(""""c)
        Next
        Return result
    End Function

    Private Shared Function ReadProperty(ByVal archive As ZipArchive, ByVal name As String) As String
        Dim entry As ZipArchiveEntry = archive.GetEntry(name)
        If entry Is Nothing Then Throw Failure(ERROR_INSTALL_PACKAGE_INVALID)
        Using reader As New StreamReader(entry.Open())
            Return reader.ReadToEnd().Trim()
        End Using
    End Function

    Private Shared Function Failure(ByVal errorCode As Integer) As COMException
        Return New COMException(String.Format("Windows Installer error {0}", errorCode), &H80070000 Or errorCode)
    End Function
End Class
