Imports System.IO.Compression

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's modal screens: each step waits for an open form of its type and acts on
''' it from the message loop, so the code under test runs exactly as a user's clicks would make it.
''' A script that does not move on within the time limit, or a form still open that long after the
''' last step, closes every open form, so a broken flow fails instead of hanging.
''' </summary>
Friend Class UiScript
    Implements IDisposable

    Private ReadOnly m_Steps As New Queue(Of Func(Of Form, Boolean))
    Private m_Pending As Form
    Private WithEvents m_Timer As New Timer With {.Interval = 10}
    Private m_LastStep As DateTime = DateTime.Now
    Public ReadOnly Seen As New List(Of String)

    Public Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As UiScript
        m_Steps.Enqueue(Function(f)
                            If Not TypeOf f Is T Then Return False
                            f.BeginInvoke(New MethodInvoker(Sub()
                                                                m_Pending = Nothing
                                                                act(DirectCast(f, T))
                                                            End Sub))
                            Return True
                        End Function)
        m_Timer.Start()
        Return Me
    End Function

    Public ReadOnly Property Finished As Boolean
        Get
            Return m_Steps.Count = 0
        End Get
    End Property

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If m_Steps.Count = 0 OrElse Not f.Visible OrElse f Is m_Pending Then Continue For
            If m_Steps.Peek()(f) Then
                m_Pending = f
                Seen.Add(f.GetType().Name & ": " & MessageText(f))
                m_Steps.Dequeue()
                m_LastStep = DateTime.Now
                Return
            End If
        Next
        If (DateTime.Now - m_LastStep).TotalSeconds > 20 Then
            m_Steps.Clear()
            m_LastStep = DateTime.Now
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            Next
        End If
    End Sub

    Private Shared Function MessageText(ByVal f As Form) As String
        Return If(TypeOf f Is MessageBoxform, DirectCast(f, MessageBoxform).lblMessage.Text, f.Text)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub
End Class

''' <summary>
''' The machine state the setup reads: HKLM (moved by MONO_REGISTRY_PATH), the package beside the
''' setup program and a scratch folder that is the current directory, since paths on this machine
''' are taken relative to it.
''' </summary>
Friend Module Machine
    Public Const ProductCode As String = "{6F3B2C1E-5A7D-4E8B-9C21-7D4A1B9E3F20}"
    Public Const UtilityCenterKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\Utility Center"

    ''' <summary>
    ''' Gives each test a new machine, and Main the state of a new process.
    ''' </summary>
    Public Function Reset() As String
        GetType(Main).GetField("di", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
        For Each key As String In {"SOFTWARE\Telbebex", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & ProductCode}
            If Registry.LocalMachine.OpenSubKey(key) IsNot Nothing Then Registry.LocalMachine.DeleteSubKeyTree(key)
        Next
        Dim scratch As String = Path.Combine(Path.GetTempPath(), "trz-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(scratch)
        Directory.SetCurrentDirectory(scratch)
        Environment.SetEnvironmentVariable("windir", scratch)
        MakePackage()
        Return scratch
    End Function

    ''' <summary>
    ''' Writes the sample package (a zip standing for the .msi) beside the setup program.
    ''' </summary>
    Public Sub MakePackage()
        If File.Exists(Installer.PackagePath) Then File.Delete(Installer.PackagePath)
        Using archive As ZipArchive = ZipFile.Open(Installer.PackagePath, ZipArchiveMode.Create)
            For Each entry As KeyValuePair(Of String, String) In {New KeyValuePair(Of String, String)("ProductCode", ProductCode),
                                                                  New KeyValuePair(Of String, String)("ProductVersion", "3.07.059"),
                                                                  New KeyValuePair(Of String, String)("Telbebex TRZ.exe", "product")}
                Using writer As New StreamWriter(archive.CreateEntry(entry.Key).Open())
                    writer.Write(entry.Value)
                End Using
            Next
        End Using
    End Sub

    Public Sub StoreVersion(ByVal version As String)
        Dim entropy As Byte() = CreateRandomEntropy()
        Registry.SetValue(UtilityCenterKey, "Folder", ed(entropy, Text.Encoding.ASCII.GetBytes(version)))
        Registry.SetValue(UtilityCenterKey, "Driver", entropy)
    End Sub

    Public Function StoredVersion() As String
        Return Text.Encoding.ASCII.GetString(dd(CType(Registry.GetValue(UtilityCenterKey, "Driver", Nothing), Byte()),
                                                 CType(Registry.GetValue(UtilityCenterKey, "Folder", Nothing), Byte())))
    End Function
End Module
