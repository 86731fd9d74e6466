Option Strict On
Option Explicit On

Imports System.Management
Imports System.Security
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Threading

''' <summary>
''' Runs a Windows setup from start to finish. It sets the thread's number and date formats and its
''' UI language, requires an administrator, then reads a DPAPI-protected version string and its
''' entropy from the registry to decide whether this version installs as a free update or first
''' needs the update dialog. After that check, RunSetup chooses between maintenance and the install
''' wizard, and RunAction passes the chosen action to Installer.Run together with steps that clear
''' old templates before it and widen file-system and registry permissions after it. The module
''' fields sn, en and di carry state from Main into IsUpdateFree and IsPreviousVersionInstalled, so
''' those calls must run in Main's order. Other helpers detect the OS version, keep a per-product
''' flag string in the registry and in two files, and unpack a simple record archive.
''' </summary>
Module Main
    ''' <summary>
    ''' The three operations RunAction understands; Uninstall skips the package check and the before
    ''' and after steps, and returns before the SQL and finish steps.
    ''' </summary>
    Public Enum Action
        Install
        Reinstall
        Uninstall
    End Enum

    ''' <summary>
    ''' Each value is a 1-based character position in the flag string read by CheckSUPTOProduct and
    ''' written by SetSUPTOProduct; for example WHP = 1 addresses the first character and Delivery =
    ''' 31 the thirty-first.
    ''' </summary>
    Private Enum SUPTOProduct
        None = 0
        WHP = 1
        WHPL = 2
        PoolManager = 15
        Hotel = 24
        Fitness = 30
        Delivery = 31
        UNKNOWN = 900
    End Enum

    ''' <summary>
    ''' The values rise with each release, so ApplyFolderPermissions can test os &gt;= WindowsVista
    ''' to choose between iCACLS and CACLS.
    ''' </summary>
    Public Enum OSVersion As Byte
        Unknown = 0
        Windows95 = 1
        Windows98 = 2
        Windows98SE = 3
        WindowsMe = 4
        WindowsNT351 = 5
        WindowsNT4 = 6
        Windows2K = 7
        WindowsXP = 8
        Windows2K3 = 9
        WindowsVista = 10
        Windows7 = 11
        Windows8 = 12
        Windows81 = 13
        Windows10 = 14
        Windows11 = 15
    End Enum

    ''' <summary>
    ''' Windows Installer's return code for "another version of this product is already installed";
    ''' RunAction shows strAnotherVersionError for it instead of the generic error.
    ''' </summary>
    Const ERROR_PRODUCT_VERSION As Integer = 1638
    ''' <summary>
    ''' Set to True by IsPreviousVersionInstalled when any of its registry values exist, and cleared
    ''' there again by the /trusted=true argument; Main reads it afterwards to decide whether to
    ''' write the protected version values.
    ''' </summary>
    Dim di As Boolean = False
    Dim m_SUPTOInstallationSelected As Boolean = False
    Dim m_SUPTOProduct As SUPTOProduct = SUPTOProduct.None
    ''' <summary>
    ''' Version string of the existing installation; Main decodes it from the registry, or sets it
    ''' to currVersion or to 3.00.001 when the values are missing, and then passes it to
    ''' IsUpdateFree.
    ''' </summary>
    Public sn As String
    ''' <summary>
    ''' Entropy bytes used with ed and dd; Main loads them from the Driver registry value, or
    ''' replaces them with 16 fresh random bytes when either stored value is missing.
    ''' </summary>
    Dim en As Byte()

    Public update As Boolean
    ''' <summary>
    ''' The version this setup installs; IsUpdateFree compares it part by part with sn, and Main
    ''' stores it protected in the Folder and InstallFolder values.
    ''' </summary>
    Private Const currVersion As String = "3.07.059"
    ''' <summary>
    ''' Written as DisplayVersion under an Uninstall key by SetSUPTOFlag.
    ''' </summary>
    Private Const SUPTOVersion As String = "3.07.100"
    Public idus As String


    ''' <summary>
    ''' Subfolders of the install path; RemovePreviousExcelDocuments and RemovePreviousUserReports
    ''' clear template files from the first two before the package runs.
    ''' </summary>
    Private Const ExcelDocumentsFolder As String = "Templates"
    Private Const UsersReportsFolder As String = "UsersReports"
    Private Const ReportsFolder As String = "Documents"
    Private Const PictureFolder As String = "Pictures"

    Friend Const BuildDate As String = "01.10.2025"

    ''' <summary>
    ''' Returns the process exit code: 0 on success, on a cancelled maintenance or wizard screen, or
    ''' when the user is not an administrator; 1 on errors, a declined update, or a user exit from
    ''' the installer.
    ''' </summary>
    <STAThread()> Public Function Main() As Integer
        Try
            ' Fixed formats for this thread: dot as the decimal and date separator, dd.MM.yyyy and
            ' HH:mm:ss, so parsing and formatting do not depend on the machine's regional
            ' settings.
            Dim ci As System.Globalization.CultureInfo = New Globalization.CultureInfo("en-US")
            ci.NumberFormat.NumberDecimalSeparator = "."
            ci.NumberFormat.CurrencyDecimalSeparator = "."
            ci.DateTimeFormat.DateSeparator = "."
            ci.DateTimeFormat.ShortDatePattern = "dd.MM.yyyy"
            ci.DateTimeFormat.TimeSeparator = ":"
            ci.DateTimeFormat.ShortTimePattern = "HH:mm:ss"
            Thread.CurrentThread.CurrentCulture = ci

            update = False
            ' Runs after CurrentCulture has been set to en-US, so SetupUILanguage's fallback of
            ' "the current culture" gives en-US, not the machine's own culture.
            SetupUILanguage()

            My.User.InitializeWithWindowsUser()
            ' A non-administrator gets a warning and exit code 0; the HKLM writes and ACL changes
            ' below need elevation.
            If (My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) = False) Then
                MIMessageBox.Show(My.Resources.strAdminError,
                                  My.Resources.strProductCaption,
                                  MIMessageBox.MIMessageBoxButtons.OK,
                                  MIMessageBox.MIMessageBoxIcon.Warning)

                Return 0
            End If

            ' Folder holds the version string protected by ed, and Driver holds the entropy used
            ' to protect it; both are raw byte arrays, so DirectCast fails with an exception if
            ' either value was stored as another type.
            Dim appFolder As Byte() = DirectCast(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Folder", Nothing), Byte())
            en = DirectCast(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Driver", Nothing), Byte())
            ' Or evaluates both sides; if either value is missing, the stored version cannot be
            ' decoded, so currVersion is used for now.
            If appFolder Is Nothing Or en Is Nothing Then
                sn = currVersion
            Else
                ' dd throws when the entropy does not match the data, and the exception reaches
                ' the Catch at the end of Main as an internal error.
                Dim buffer As Byte() = dd(en, appFolder)
                sn = System.Text.Encoding.ASCII.GetString(buffer)
            End If

            Dim InstallPathO As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                                                         "Telbebex\Utility Center")

            'Упдейт от версия, инсталирана с инсталацията за рекламна кампания
            If appFolder Is Nothing Or en Is Nothing Then
                ' Fresh entropy replaces en, so that the mrgR computed below and written in the
                ' update-free branch can later be decoded with the Driver value stored alongside
                ' it.
                Dim entropy As Byte() = CreateRandomEntropy()

                Dim vrs As Byte() = System.Text.Encoding.ASCII.GetBytes(currVersion)
                Dim mrg As Byte() = Nothing
                mrg = ed(entropy, vrs)
                en = entropy
                ' The fixed 3.00.001 makes IsUpdateFree take its special path, which reads the
                ' version from an installed executable's file version when other traces of an
                ' installation exist.
                sn = "3.00.001"
            Else
                Dim buffer As Byte() = dd(en, appFolder)
                sn = System.Text.Encoding.ASCII.GetString(buffer)
            End If

            Dim vrsR As Byte()
            vrsR = System.Text.Encoding.ASCII.GetBytes(currVersion)
            Dim mrgR As Byte() = Nothing
            ' The current version protected with en, whether en was stored or was just created;
            ' only the update-free branch writes it back, together with en as Driver.
            mrgR = ed(en, vrsR)

            ' Not free means currVersion is ahead of sn in some part; then, if traces of an
            ' earlier installation exist, the update dialog decides whether setup continues.
            If IsUpdateFree(sn) = False Then
                If IsPreviousVersionInstalled() Then
                    Dim updateForm As New UpdateForm
                    If updateForm.ShowDialog() = DialogResult.OK Then
                        ' Accepting the update stores the current version under new entropy, so
                        ' the next run decodes sn as currVersion and IsUpdateFree returns True.
                        Dim entropy As Byte() = CreateRandomEntropy()

                        Dim vrs As Byte() = System.Text.Encoding.ASCII.GetBytes(currVersion)
                        Dim mrg As Byte() = Nothing
                        mrg = ed(entropy, vrs)

                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Folder", mrg)
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "InstallFolder", mrg)
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Driver", entropy)
                        Return RunSetup()
                    Else
                        ' Declining the update exits with 1 and writes nothing to the registry.
                        Return 1
                    End If
                Else
                    ' di here is the False just returned by IsPreviousVersionInstalled, so with no
                    ' earlier traces, or with /trusted=true, the current version is recorded
                    ' before setup runs.
                    If Not di Then
                        Dim entropy As Byte() = CreateRandomEntropy()

                        Dim vrs As Byte() = System.Text.Encoding.ASCII.GetBytes(currVersion)
                        Dim mrg As Byte() = Nothing
                        mrg = ed(entropy, vrs)

                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Folder", mrg)
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "InstallFolder", mrg)
                        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Driver", entropy)
                    End If
                    Return RunSetup()
                End If
            Else
                ' Update is free: the stored values are rewritten with mrgR and en, which also
                ' records the fresh entropy created above when the values were missing.
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Folder", mrgR)
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "InstallFolder", mrgR)
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Driver", en)

                Return RunSetup()
            End If

        Catch ex As Exception
            ' Catches failures from registry reads, decoding and the setup screens alike; the
            ' message has an "Exception - " prefix before it is formatted into strInternalError.
            MIMessageBox.Show(String.Format(My.Resources.strInternalError, "Exception - " + ex.Message),
                    My.Resources.strProductCaption,
                    MIMessageBox.MIMessageBoxButtons.OK,
                    MIMessageBox.MIMessageBoxIcon.Error)

            Return 1
        End Try
    End Function

    ''' <summary>
    ''' The setup screens after the gate: maintenance when the product is installed, else the install
    ''' wizard. A screen closed or cancelled ends setup without a change. Returns the exit code.
    ''' </summary>
    Private Function RunSetup() As Integer
        ' The logo stays visible only while Installer.Create runs and is closed before its result
        ' is checked, so it also closes when Create returns Nothing.
        Dim logo As New LogoForm
        logo.Show()
        Dim setup As Installer = Installer.Create()
        logo.Close()
        If setup Is Nothing Then
            MIMessageBox.Show(My.Resources.strInitializationError, My.Resources.strProductCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
            Return 1
        End If

        If setup.IsInstalled Then
            Dim installedFolder As String = setup.InstallLocation
            ' OK repairs by reinstalling into the current folder; Yes uninstalls; any other result
            ' leaves the product untouched and exits with 0.
            Select Case New MaintainceForm().ShowDialog()
                Case DialogResult.OK
                    Return RunAction(setup, Action.Reinstall, installedFolder, Nothing)
                Case DialogResult.Yes
                    ' The folder's contents are captured before the uninstall, and Clean runs only
                    ' when RunAction returned 0, so a failed uninstall leaves the folder as it
                    ' was.
                    Dim cleaner As New InstallFolderCleaner
                    cleaner.Capture(installedFolder)
                    Dim result As Integer = RunAction(setup, Action.Uninstall, installedFolder, Nothing)
                    If result = 0 Then cleaner.Clean()
                    Return result
                Case Else
                    Return 0
            End Select
        End If

        If New WelcomeForm().ShowDialog() <> DialogResult.OK Then Return 0
        If New LicenseForm().ShowDialog() <> DialogResult.OK Then Return 0
        ' Default target folder under Program Files; the advanced screen may replace it before the
        ' install.
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "Telbebex\TRZ Pro")
        Dim advanced As AdvancedForm = Nothing
        ' OK keeps the default folder, Yes opens the advanced screen with that folder filled in,
        ' and any other result ends setup with 0.
        Select Case New InstallationTypeForm().ShowDialog()
            Case DialogResult.OK
            Case DialogResult.Yes
                advanced = New AdvancedForm
                advanced.tbPath.Text = folder
                If advanced.ShowDialog() <> DialogResult.OK Then Return 0
                folder = advanced.tbPath.Text
            Case Else
                Return 0
        End Select
        ' GetFullPath turns the folder typed on the advanced screen into an absolute path; an
        ' invalid path throws and is reported by Main's Catch.
        Return RunAction(setup, Action.Install, IO.Path.GetFullPath(folder), advanced)
    End Function

    ''' <summary>
    ''' Runs the package action with Main's own steps around it, then, after an install or repair,
    ''' the custom SQL login and the finish screen. Returns the exit code.
    ''' </summary>
    Private Function RunAction(ByVal setup As Installer, ByVal act As Action, ByVal folder As String, ByVal advanced As AdvancedForm) As Integer
        ' Only install and reinstall need the package file; uninstall goes ahead without it.
        If act <> Action.Uninstall AndAlso Not IO.File.Exists(Installer.PackagePath) Then
            MIMessageBox.Show(My.Resources.strMissingMSI, My.Resources.strProductCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
            Return 1
        End If

        ' Empty arrays for uninstall; for the other actions the steps are run by Installer.Run,
        ' the removals before the package and the permission steps after it, in the order listed.
        Dim before As System.Action() = {}
        Dim after As System.Action() = {}
        If act <> Action.Uninstall Then
            before = {Sub() RemovePreviousExcelDocuments(folder), Sub() RemovePreviousUserReports(folder)}
            ' The install folder and the common application data folder get folder rights first,
            ' then the registry keys, then the config file.
            after = {Sub() ApplyFolderPermissions(folder, ApplicationDataPath()), AddressOf ApplyRegistryPermissions, AddressOf GrantAccessToDeviceTestToolConfig}
        End If

        Select Case setup.Run(act, folder, before, after)
            Case 0
            ' A user exit from the installer returns 1 with no message, since the user already
            ' knows.
            Case Installer.ERROR_INSTALL_USEREXIT
                Return 1
            Case ERROR_PRODUCT_VERSION
                MIMessageBox.Show(My.Resources.strAnotherVersionError, My.Resources.strProductCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                Return 1
            Case Else
                MIMessageBox.Show(If(act = Action.Uninstall, My.Resources.strUninstallError, My.Resources.strReinstallError), My.Resources.strProductCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
                Return 1
        End Select
        ' Uninstall stops here with success; the SQL login and the finish screen belong only to
        ' install and repair.
        If act = Action.Uninstall Then Return 0

        ' advanced is set only on the install path when the advanced screen was accepted, so a
        ' reinstall never creates the SQL login.
        If advanced IsNot Nothing AndAlso advanced.CreateCustomSQLUser Then
            ' The three SQL calls run in this order on one connection object, which is disposed
            ' after the last one.
            Dim sql As New SQLClient(advanced.SQLUsername, advanced.SQLPassword)
            sql.CreateUser()
            sql.DisableSystemAdministrator()
            sql.SetTrigger()
            sql.Dispose()
        End If

        Dim finish As New FinishForm
        finish.ShowDialog()
        If finish.chbLaunchProduct.Checked Then
            Try
                ' Start failures, such as a missing executable, show strErrorLaunch, but the
                ' return code stays 0 because the install itself succeeded.
                Process.Start(IO.Path.Combine(folder, "Telbebex TRZ.exe"))
            Catch ex As Exception
                MIMessageBox.Show(My.Resources.strErrorLaunch, My.Resources.strProductCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
            End Try
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Sets only CurrentUICulture, which picks the resource strings; only the first command-line
    ''' argument is checked. For example /lang=1049 leaves "1049" after the Replace and selects
    ''' ru-ru; an unknown code such as /lang=9999 falls back to the current culture.
    ''' </summary>
    Public Sub SetupUILanguage()
        Dim lngCulture As System.Globalization.CultureInfo = Nothing

        If (My.Application.CommandLineArgs.Count > 0) Then
            If My.Application.CommandLineArgs(0).Contains("/lang=") Then
                Dim language As String = My.Application.CommandLineArgs(0).Replace("/lang=", "")
                Select Case language
                    Case "1026" ' Bulgarian
                        lngCulture = New System.Globalization.CultureInfo("bg-bg")
                    Case "1049" ' Russian
                        lngCulture = New System.Globalization.CultureInfo("ru-ru")
                    Case "1048" ' Romanian
                        lngCulture = New System.Globalization.CultureInfo("ro-ro")
                    Case "1031" ' German
                        lngCulture = New System.Globalization.CultureInfo("de-de")
                    Case Else
                        ' Falls back to CurrentCulture.Name, which Main has already set to en-US
                        ' before calling this method.
                        lngCulture = New System.Globalization.CultureInfo( _
                                            System.Globalization.CultureInfo.CurrentCulture.Name)
                End Select

                System.Threading.Thread.CurrentThread.CurrentUICulture = lngCulture
            Else
                lngCulture = New System.Globalization.CultureInfo( _
                                                    System.Globalization.CultureInfo.CurrentCulture.Name)
                System.Threading.Thread.CurrentThread.CurrentUICulture = lngCulture
            End If
        Else
            lngCulture = New System.Globalization.CultureInfo( _
                                                    System.Globalization.CultureInfo.CurrentCulture.Name)

            System.Threading.Thread.CurrentThread.CurrentUICulture = lngCulture
        End If
    End Sub

    ''' <summary>
    ''' Returns False when any part of currVersion is numerically greater than the same part of
    ''' version, checked in order major, minor, build. For example version 3.07.059 against
    ''' currVersion 3.07.059 gives True, while 3.06.100 gives False because 7 &gt; 6. Val ignores
    ''' leading zeros, so "059" counts as 59.
    ''' </summary>
    Private Function IsUpdateFree(ByVal version As String) As Boolean
        Dim vs() As String = currVersion.Split(New Char() {CChar(".")})
        Dim os() As String = version.Split(New Char() {CChar(".")})

        ' The 3.00.001 marker set by Main: if a config file or the HiddenState value shows an
        ' earlier installation, the executable's ProductVersion is compared instead, checking the
        ' (x86) Program Files path first.
        If (version = "3.00.001") Then
            If (System.IO.File.Exists("C:\\ProgramData\\Telbebex\\Utility Center\\UtilityCenter.config")) Or My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "HiddenState", Nothing) IsNot Nothing Then
                Dim filePath As String = "C:\Program Files (x86)\Telbebex\Utility Center\UtilityCenter.exe"

                If Not System.IO.File.Exists(filePath) Then
                    filePath = "C:\Program Files\Telbebex\Utility Center\UtilityCenter.exe"
                End If

                If System.IO.File.Exists(filePath) Then
                    Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(filePath)
                    ' If neither executable exists, os keeps 3.00.001, and against 3.07.059 the
                    ' minor part 7 > 0 makes the result False.
                    os = versionInfo.ProductVersion.Split(New Char() {CChar(".")})
                End If
            End If
        End If

        ' Only the first three parts are compared; a version with fewer than three parts throws
        ' IndexOutOfRangeException, which Main's Catch reports.
        If Val(vs(0)) > Val(os(0)) Then
            Return False
        ElseIf Val(vs(1)) > Val(os(1)) Then
            Return False
        ElseIf Val(vs(2)) > Val(os(2)) Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Sets di to True when any of seven values under the key exists, the unnamed default value
    ''' included, and returns di. The /trusted=true argument, anywhere on the command line, clears
    ''' it again.
    ''' </summary>
    Private Function IsPreviousVersionInstalled() As Boolean
        ' idus gets a fixed value on every call.
        idus = "000001"
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "AutoStartServer", Nothing) IsNot Nothing) Then
            di = True
        End If
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "HiddenState", Nothing) IsNot Nothing) Then
            di = True
        End If
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "ServerState", Nothing) IsNot Nothing) Then
            di = True
        End If
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Driver", Nothing) IsNot Nothing) Then
            di = True
        End If
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "Folder", Nothing) IsNot Nothing) Then
            di = True
        End If
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "InstallFolder", Nothing) IsNot Nothing) Then
            di = True
        End If
        If (My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center", "", Nothing) IsNot Nothing) Then
            di = True
        End If

        If My.Application.CommandLineArgs.Contains("/trusted=true") Then
            If (di) Then
                di = False
            End If
        End If

        Return di
    End Function

    ''' <summary>
    ''' Loads the key pair from its XML form and decrypts with PKCS#1 v1.5 padding, because the OAEP
    ''' flag is False.
    ''' </summary>
    Private Function RSADecrypt(ByVal arr As Byte(), ByVal RSAkey As String) As Byte()
        Dim RSA As New RSACryptoServiceProvider()

        RSA.FromXmlString(RSAkey)

        Return RSA.Decrypt(arr, False)
    End Function

    ''' <summary>
    ''' Unpacks records laid out as a 100-byte file name in code page 1251, padded and trimmed, then
    ''' a 10-character decimal length, then that many bytes of content. Any error, such as a bad
    ''' length field, stops extraction silently, and files already written are kept.
    ''' </summary>
    Private Sub DecompressFile(ByVal archiveFileName As String, ByVal extractFolder As String)
        Dim i, c As Integer
        Dim fName As String
        Dim unZipFile As IO.Stream
        If Not IO.File.Exists(archiveFileName) Then
            Exit Sub
        End If

        Try
            ' The file stream is closed through the GZipStream that DecompressData closes.
            Dim zip As IO.FileStream = IO.File.OpenRead(archiveFileName)
            Dim data As Byte() = DecompressData(zip)
            i = 0
            ' The bound Length - 1 leaves out the single trailing byte that ReadAllBytesFromStream
            ' appends. For example, a name plus the length field "0000000042" writes 42 bytes and
            ' moves i forward by 100 + 10 + 42 = 152.
            While i < data.Length() - 1
                fName = System.Text.Encoding.GetEncoding(1251).GetString(data, i, 100)
                fName = fName.Trim()
                i = i + 100
                c = CInt(System.Text.Encoding.GetEncoding(1251).GetString(data, i, 10))
                If Not IO.Directory.Exists(extractFolder) Then
                    IO.Directory.CreateDirectory(extractFolder)
                End If
                unZipFile = IO.File.Create(IO.Path.Combine(extractFolder, fName))
                unZipFile.Write(data, i + 10, c)
                unZipFile.Close()
                i = i + c + 10
            End While
        Catch
        End Try
    End Sub

    Private Function DecompressData(ByVal zip As System.IO.FileStream) As Byte()
        Dim gzip As New System.IO.Compression.GZipStream(zip, System.IO.Compression.CompressionMode.Decompress)
        Dim b As Byte()
        b = ReadAllBytesFromStream(gzip)
        gzip.Close()

        Return b
    End Function

    ''' <summary>
    ''' Grows the array by up to one million bytes per read, then trims it to the bytes read so far.
    ''' The result is one byte longer than the data and ends with a zero byte. For example, a
    ''' 10-byte stream leaves an 11-byte array after the first read, and the second read returns 0
    ''' and stops the loop.
    ''' </summary>
    Private Function ReadAllBytesFromStream(ByVal zip As System.IO.Stream) As Byte()
        Dim bytesRead As Integer = 0
        Dim totalBytesRead As Integer = 0
        Dim arr(1000000) As Byte
        While True
            ReDim Preserve arr(totalBytesRead + 1000000)
            Dim curBytesRead As Integer = zip.Read(arr, bytesRead, 1000000)
            ReDim Preserve arr(totalBytesRead + curBytesRead)
            If curBytesRead = 0 Then Exit While
            bytesRead += curBytesRead
            totalBytesRead += curBytesRead
        End While

        Return arr
    End Function

    ''' <summary>
    ''' Grants full control on three folders twice: first to the built-in Users group by its
    ''' well-known SID S-1-5-32-545, then to the current user by name. The commands and each line of
    ''' tool output are appended to a temporary log file.
    ''' </summary>
    Private Sub ApplyFolderPermissions(ByVal installPath As String, ByVal dataPath As String)
        Dim dirs(2) As String
        ' Removes the product's subfolder segment where present, so the grant covers the parent
        ' vendor folder; the data path returned by ApplicationDataPath ends in that segment, so
        ' dirs(1) becomes its parent.
        dirs(0) = installPath.Replace("\Warehouse Pro\", "")
        dirs(1) = dataPath.Replace("\Warehouse Pro", "")
        'Integration path
        dirs(2) = IO.Path.Combine(Environment.GetEnvironmentVariable("windir"), "assembly\gac_msil\operations")

        Dim permissions As New Process
        Dim tempFile = IO.Path.GetTempFileName()
        Dim os As OSVersion = GetOSVersion()
        Dim useICacls As Boolean = True
        Dim arg As String = String.Empty
        Dim res As String = String.Empty

        Console.WriteLine(CType(os, Byte))

        ' iCACLS is used from Vista on, and also when the version is Unknown; older systems get
        ' CACLS, which has a different argument syntax.
        If (os = OSVersion.Unknown) Or (os >= OSVersion.WindowsVista) Then
            permissions.StartInfo.FileName = "iCACLS"
        Else
            permissions.StartInfo.FileName = "CACLS"
            useICacls = False
        End If

        permissions.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        permissions.StartInfo.CreateNoWindow = True
        permissions.StartInfo.RedirectStandardOutput = True
        permissions.StartInfo.UseShellExecute = False

        Dim previous As String = String.Empty

        Using sw As New IO.StreamWriter(tempFile, True)
            sw.WriteLine("USERS")
            For Each directory In dirs
                Try
                    If useICacls Then
                        ' (OI)(CI)(F) gives full control inherited by files and subfolders, and /T
                        ' applies it to everything that already exists below the folder.
                        arg = " """ & directory & """ /grant *S-1-5-32-545:(OI)(CI)(F) /T"
                    Else
                        ' CACLS: /e edits the existing ACL, /t recurses, and /p replaces the Users
                        ' entry with full control.
                        arg = " """ & directory & """ /e /t /p ""Users"":F"
                    End If

                    permissions.StartInfo.Arguments = arg
                    ' The same Process object is started again for each folder with new arguments;
                    ' reading the output until EndOfStream waits for that run's output to end
                    ' before the next folder.
                    permissions.Start()
                    sw.WriteLine(arg)

                    While permissions.StandardOutput.EndOfStream = False
                        previous = res
                        res = permissions.StandardOutput.ReadLine()
                        sw.WriteLine(res)

                        ' Any output line containing "failed" is shown to the user together with
                        ' the line before it; the lines are also logged.
                        If res.Contains("failed") Then
                            MsgBox(previous & vbCrLf & res)
                        End If
                    End While
                Catch ex As Exception
                    ' A failed start for one folder is logged and the loop moves on to the next
                    ' folder.
                    sw.WriteLine("Error: " & directory)
                End Try
            Next
        End Using

        ' Reset so the message for the first failure of the second pass does not repeat a line
        ' from the first pass.
        previous = String.Empty
        res = String.Empty

        Using sw As New IO.StreamWriter(tempFile, True)
            sw.WriteLine("USER")
            For Each directory In dirs
                Try
                    If useICacls Then
                        ' The second pass names the current user, so that account keeps full
                        ' control even if it is not in Users.
                        arg = " """ & directory & """ /grant """ & Environment.UserName & """:(OI)(CI)(F) /T"
                    Else
                        arg = " """ & directory & """ /e /t /p """ & Environment.UserName & """:F"
                    End If

                    permissions.StartInfo.Arguments = arg
                    permissions.Start()
                    sw.WriteLine(arg)

                    While permissions.StandardOutput.EndOfStream = False
                        previous = res
                        res = permissions.StandardOutput.ReadLine()
                        sw.WriteLine(res)

                        If res.Contains("failed") Then
                            MsgBox(previous & vbCrLf & res)
                        End If
                    End While
                Catch ex As Exception
                    sw.WriteLine("Error: " & directory)
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Deletes only files matching template*.xls in the install's template folder, clearing
    ''' read-only first so the delete does not fail; a missing folder throws and is ignored, so a
    ''' first install is not affected.
    ''' </summary>
    Private Sub RemovePreviousExcelDocuments(ByVal installPath As String)
        Try
            For Each fileName As String In IO.Directory.GetFiles(IO.Path.Combine(installPath, ExcelDocumentsFolder), "template*.xls")
                IO.File.SetAttributes(fileName, IO.FileAttributes.Normal)
                IO.File.Delete(fileName)
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same as the template removal but for template*.mur in the user reports folder; errors,
    ''' including a missing folder, are ignored.
    ''' </summary>
    Private Sub RemovePreviousUserReports(ByVal installPath As String)
        Try
            For Each fileName As String In IO.Directory.GetFiles(IO.Path.Combine(installPath, UsersReportsFolder), "template*.mur")
                IO.File.SetAttributes(fileName, IO.FileAttributes.Normal)
                IO.File.Delete(fileName)
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The shared data folder under common application data, created if it is missing so the
    ''' permission tools have a folder to work on.
    ''' </summary>
    Private Function ApplicationDataPath() As String
        Dim roamData As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
                                                 "Telbebex\Warehouse Pro")

        If Not IO.Directory.Exists(roamData) Then
            IO.Directory.CreateDirectory(roamData)
        End If

        Return roamData
    End Function

    ''' <summary>
    ''' Registers the file silently with regsvr32 /s and does not wait for it; start failures are
    ''' ignored.
    ''' </summary>
    Private Sub RegisterDeviceManager(ByVal filePath As String)
        Dim prs As New Process
        prs.StartInfo.FileName = "regsvr32.exe"
        prs.StartInfo.UseShellExecute = False
        prs.StartInfo.Verb = "runas"

        Try
            prs.StartInfo.Arguments = " /s """ & filePath & """"
            prs.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives Everyone (the world SID) full control over the config file, but only when the file
    ''' exists; any failure is ignored.
    ''' </summary>
    Private Sub GrantAccessToDeviceTestToolConfig()
        Try
            Dim confPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Telbebex\Device Test Tool\DeviceTestTool.config")

            If IO.File.Exists(confPath) Then
                Dim confInfo As New IO.DirectoryInfo(confPath)
                Dim sec As System.Security.AccessControl.DirectorySecurity = confInfo.GetAccessControl
                sec.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(New Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing),
                                  System.Security.AccessControl.FileSystemRights.FullControl,
                                  System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit,
                                  System.Security.AccessControl.PropagationFlags.NoPropagateInherit,
                                  System.Security.AccessControl.AccessControlType.Allow))

                confInfo.SetAccessControl(sec)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ApplyRegistryPermissions()
        Try
            Dim userName As String = Environment.UserDomainName & "\" & Environment.UserName

            Dim wSecurity As New System.Security.AccessControl.RegistrySecurity
            Dim rAcc As System.Security.AccessControl.RegistryAccessRule

            ' Opened with only the rights needed to read and rewrite the ACL, not to read or write
            ' values.
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Telbebex", _
                                                                         RegistryKeyPermissionCheck.ReadWriteSubTree, _
                                                                         System.Security.AccessControl.RegistryRights.TakeOwnership Or System.Security.AccessControl.RegistryRights.ReadPermissions Or System.Security.AccessControl.RegistryRights.ChangePermissions)
            ' When the key does not exist yet, it is created with a new security descriptor
            ' holding the three rules, so there is no existing ACL to merge.
            If regKey Is Nothing Then
                rAcc = New System.Security.AccessControl.RegistryAccessRule(userName, _
                                                          System.Security.AccessControl.RegistryRights.FullControl, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Everyone", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Users", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                Registry.LocalMachine.CreateSubKey("Software\Telbebex", RegistryKeyPermissionCheck.ReadWriteSubTree, wSecurity).Close()
            Else
                ' Only the Access section is read, so the existing rules are kept and the new ones
                ' are added to them when written back.
                wSecurity = regKey.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access)

                rAcc = New System.Security.AccessControl.RegistryAccessRule(userName, _
                                                          System.Security.AccessControl.RegistryRights.FullControl, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Everyone", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Users", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                ' The Using block closes the key after the ACL is written.
                Using key As RegistryKey = regKey
                    key.SetAccessControl(wSecurity)
                End Using
            End If

            ' HKCR keys get the same three rules, and a missing key is skipped.
            regKey = Registry.ClassesRoot.OpenSubKey("XSDI", RegistryKeyPermissionCheck.ReadWriteSubTree, _
                                                     System.Security.AccessControl.RegistryRights.TakeOwnership Or System.Security.AccessControl.RegistryRights.ReadPermissions Or System.Security.AccessControl.RegistryRights.ChangePermissions)
            If (regKey IsNot Nothing) Then
                wSecurity = regKey.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access)

                rAcc = New System.Security.AccessControl.RegistryAccessRule(userName, _
                                                          System.Security.AccessControl.RegistryRights.FullControl, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Everyone", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Users", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.None, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                Using key As RegistryKey = regKey
                    key.SetAccessControl(wSecurity)
                End Using
            End If

            regKey = Registry.ClassesRoot.OpenSubKey("DBSEC", RegistryKeyPermissionCheck.ReadWriteSubTree, _
                                                     System.Security.AccessControl.RegistryRights.TakeOwnership Or System.Security.AccessControl.RegistryRights.ReadPermissions Or System.Security.AccessControl.RegistryRights.ChangePermissions)
            If (regKey IsNot Nothing) Then
                wSecurity = regKey.GetAccessControl(System.Security.AccessControl.AccessControlSections.Access)

                ' InheritOnly, unlike the two keys above: these rules reach the subkeys of DBSEC
                ' but not DBSEC itself.
                rAcc = New System.Security.AccessControl.RegistryAccessRule(userName, _
                                                          System.Security.AccessControl.RegistryRights.FullControl, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.InheritOnly, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Everyone", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.InheritOnly, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                rAcc = New System.Security.AccessControl.RegistryAccessRule("Users", _
                                                          System.Security.AccessControl.RegistryRights.ReadKey, _
                                                          System.Security.AccessControl.InheritanceFlags.ContainerInherit, _
                                                          System.Security.AccessControl.PropagationFlags.InheritOnly, _
                                                          System.Security.AccessControl.AccessControlType.Allow)

                wSecurity.AddAccessRule(rAcc)

                Using key As RegistryKey = regKey
                    key.SetAccessControl(wSecurity)
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks the WHP flag in up to three places in order: the Integration registry value,
    ''' Integration.res in the install folder, and a file under the GAC. Each later place is read
    ''' only while counter is still 0, and the result is True when any place has the flag set.
    ''' </summary>
    Private Function isSUPTOinstalled(ByVal installPath As String) As Boolean
        Dim counter As Integer = 0
        Dim productIDs As String

        Dim myForm As Type = GetType(System.Windows.Forms.Form)

        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex", "Integration", Nothing) IsNot Nothing Then
            productIDs = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex", "Integration", ""))

            counter += CheckSUPTOProduct(productIDs, SUPTOProduct.WHP)
        End If

        If (counter = 0) And (IO.File.Exists(IO.Path.Combine(installPath, "Integration.res"))) Then
            Using sr As New IO.StreamReader(IO.Path.Combine(installPath, "Integration.res"))
                productIDs = sr.ReadToEnd.Replace(" ", "")
            End Using

            counter += CheckSUPTOProduct(productIDs, SUPTOProduct.WHP)
        End If

        Dim intPath As String = System.Text.RegularExpressions.Regex _
                                    .Replace(CType(myForm.Assembly, System.Reflection.Assembly).CodeBase, "file:///", "")

        intPath = System.Text.RegularExpressions.Regex.Replace(intPath, "/", "\")

        intPath = intPath.ToLowerInvariant
        intPath = intPath.Substring(0, intPath.ToLowerInvariant.IndexOf("system.windows.forms"))
        intPath += "operations\3.0.1.0__14a76cee500f0423\Integration.dll"

        If (counter = 0) And (IO.File.Exists(intPath)) Then
            Using sr As New IO.StreamReader(intPath)
                productIDs = sr.ReadToEnd.Replace(" ", "")
            End Using

            counter += CheckSUPTOProduct(productIDs, SUPTOProduct.WHP)
        End If

        Return CBool(IIf(counter > 0, True, False))
    End Function

    ''' <summary>
    ''' Returns 1 when the character at the 1-based position given by product is "1". A string with
    ''' no "1" at all, or one shorter than that position, gives 0. For example "1000" with WHP
    ''' (position 1) gives 1.
    ''' </summary>
    Private Function CheckSUPTOProduct(ByVal ss As String, ByVal product As SUPTOProduct) As Integer
        Dim index As Integer = 1

        If (Not ss.Contains("1")) Then
            Return 0
        End If

        Dim sarr() As Char = ss.ToCharArray()

        For Each s In sarr
            If index = product Then
                Return CInt(IIf(s = "1"c, 1, 0))
            End If

            index += 1
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Copies ss, setting the character at the 1-based position product to "1" and leaving every
    ''' other character as it is. For example "000" with WHP gives "100"; a string shorter than the
    ''' position comes back unchanged.
    ''' </summary>
    Private Function SetSUPTOProduct(ByVal ss As String, ByVal product As SUPTOProduct) As String
        Dim index As Integer = 1
        Dim sb As New System.Text.StringBuilder

        Dim sarr() As Char = ss.ToCharArray()

        For Each s In sarr
            If index = product Then
                sb.Append(1)
            Else
                sb.Append(s)
            End If

            index += 1
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Sets the WHP flag and writes the same string to the registry, to the GAC file and to
    ''' Integration.res, then sets the DisplayVersion of an Uninstall entry.
    ''' </summary>
    Private Sub SetSUPTOFlag(ByVal installPath As String)
        Dim myForm As Type = GetType(System.Windows.Forms.Form)
        ' The path is built outside the Try, so an exception from Substring when
        ' "system.windows.forms" is not found reaches the caller.
        Dim intPath As String = System.Text.RegularExpressions.Regex.Replace(CType(myForm.Assembly, System.Reflection.Assembly).CodeBase, "file:///", "")
        intPath = System.Text.RegularExpressions.Regex.Replace(intPath, "/", "\")
        intPath = intPath.ToLowerInvariant
        intPath = intPath.Substring(0, intPath.ToLowerInvariant.IndexOf("system.windows.forms"))
        intPath += "operations\3.0.1.0__14a76cee500f0423\Integration.dll"

        Try
            ' The default used when the registry value is missing: 255 characters, "1" followed by
            ' 254 zeros.
            Dim currValue As String = "1" + StrDup(254, "0")
            Dim currSUPTOValue As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\", "Integration", currValue))

            currValue = SetSUPTOProduct(currSUPTOValue, SUPTOProduct.WHP)

            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\", "Integration", currValue)

            Using sw As New IO.StreamWriter(intPath)
                sw.WriteLine(currValue)
            End Using

            Using sw As New IO.StreamWriter(IO.Path.Combine(installPath, "Integration.res"))
                sw.WriteLine(currValue)
            End Using

            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{30E4720C-18FD-4897-99BB-19450826B771}", "DisplayVersion", SUPTOVersion)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 16 bytes from the cryptographic random generator, used as DPAPI entropy by ed and dd.
    ''' </summary>
    Public Function CreateRandomEntropy() As Byte()
        Dim entropy As Byte() = New Byte(15) {}

        Dim rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()
        rng.GetBytes(entropy)

        Return entropy
    End Function

    ''' <summary>
    ''' Protects buffer with DPAPI at machine scope, so any account on the same machine can decode
    ''' the result with dd if it has the same entropy bytes; another machine cannot. Empty input
    ''' throws ArgumentException.
    ''' </summary>
    Public Function ed(ByVal entropy As Byte(), ByVal buffer As Byte()) As Byte()
        If buffer.Length <= 0 Then
            Throw New ArgumentException("buffer")
        End If
        If buffer Is Nothing Then
            Throw New ArgumentNullException("buffer")
        End If
        If entropy.Length <= 0 Then
            Throw New ArgumentException("entropy")
        End If
        If entropy Is Nothing Then
            Throw New ArgumentNullException("entropy")
        End If


        Dim allocatedData As Byte() = ProtectedData.Protect(buffer, entropy, DataProtectionScope.LocalMachine)
        Return allocatedData
    End Function
    ''' <summary>
    ''' Reverses ed; ProtectedData.Unprotect throws CryptographicException when the data was
    ''' protected with different entropy or on another machine.
    ''' </summary>
    Public Function dd(ByVal entropy As Byte(), ByVal buffer As Byte()) As Byte()
        If (buffer Is Nothing) Then
            Throw New ArgumentNullException("data")
        End If
        If (entropy Is Nothing) Then
            Throw New ArgumentNullException("entropy")
        End If
        If entropy.Length <= 0 Then
            Throw New ArgumentException("entropy")
        End If
        buffer = ProtectedData.Unprotect(buffer, entropy, DataProtectionScope.LocalMachine)
        Return buffer
    End Function

    ''' <summary>
    ''' Maps Environment.OSVersion to OSVersion: Platform splits the 9x line from NT, then the major
    ''' and minor version numbers pick the release. Windows11 is never returned here, and any
    ''' version not listed gives Unknown.
    ''' </summary>
    Public Function GetOSVersion() As OSVersion
        Dim sOpSys As OperatingSystem = Environment.OSVersion
        With sOpSys
            Select Case .Platform
                Case System.PlatformID.Win32Windows

                    Select Case .Version.Minor
                        Case 0
                            Return OSVersion.Windows95
                        Case 10
                            ' On the 9x line, minor version 10 with build 2222 is Second Edition;
                            ' any other build with minor 10 is plain Windows 98.
                            If .Version.Build = 2222 Then
                                Return OSVersion.Windows98SE
                            Else
                                Return OSVersion.Windows98
                            End If
                        Case 90
                            Return OSVersion.WindowsMe
                        Case Else
                            Return OSVersion.Unknown
                    End Select

                Case System.PlatformID.Win32NT

                    Select Case .Version.Major
                        Case 3
                            Return OSVersion.WindowsNT351
                        Case 4
                            Return OSVersion.WindowsNT4
                        Case 5

                            Select Case .Version.Minor
                                Case 0
                                    Return OSVersion.Windows2K
                                Case 1
                                    Return OSVersion.WindowsXP
                                Case 2
                                    Return OSVersion.Windows2K3
                                Case Else
                                    Return OSVersion.Unknown
                            End Select
                        Case 6

                            Select Case .Version.Minor
                                Case 0
                                    Return OSVersion.WindowsVista
                                Case 1
                                    Return OSVersion.Windows7
                                Case 2
                                    Return OSVersion.Windows8
                                Case 3
                                    Return OSVersion.Windows81
                                Case Else
                                    Return OSVersion.Unknown
                            End Select
                        ' Major version 10 with minor 0 maps to Windows10, whatever the build
                        ' number.
                        Case 10
                            Select Case .Version.Minor
                                Case 0
                                    Return OSVersion.Windows10
                                Case Else
                                    Return OSVersion.Unknown
                            End Select
                        Case Else
                            Return OSVersion.Unknown
                    End Select
                Case Else
                    Return OSVersion.Unknown
            End Select
        End With
    End Function
End Module
