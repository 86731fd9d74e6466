Imports System.Data.SqlClient

''' <summary>
''' The custom SQL login step against the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:1433.
''' </summary>
Public Class SqlLoginTests
    Implements IDisposable

    Private ReadOnly m_Output As New List(Of String)
    Private m_Server As Process

    ''' <summary>
    ''' Starts the stand-in with the sa password that SQLClient tries first.
    ''' </summary>
    Private Sub StartServer()
        Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(SqlLoginTests).Assembly.Location), "SqlServer.exe")
        m_Server = New Process With {.StartInfo = New ProcessStartInfo("mono", String.Format("""{0}"" --sa-password ""<SA_PASSWORD_1>""", exe)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler m_Server.OutputDataReceived, Sub(s, e)
                                                    If e.Data IsNot Nothing Then SyncLock m_Output : m_Output.Add(e.Data) : End SyncLock
                                                End Sub
        m_Server.Start()
        m_Server.BeginOutputReadLine()
        Dim deadline As DateTime = DateTime.Now.AddSeconds(20)
        While Changes().Length = 0 AndAlso DateTime.Now < deadline
            Threading.Thread.Sleep(50)
        End While
        Assert.StartsWith("SQL Server stand-in listening", Changes()(0))
    End Sub

    Private Function Changes() As String()
        SyncLock m_Output
            Return m_Output.ToArray()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        If m_Server IsNot Nothing AndAlso Not m_Server.HasExited Then m_Server.Kill()
    End Sub

    <Fact>
    Public Sub CustomInstallCreatesTheLoginThenASecondRunChangesNothing()
        Machine.Reset()
        StartServer()
        Using script As New UiScript
            SetupFlowTests.Finish(SetupFlowTests.Wizard(script).OnForm(Of InstallationTypeForm)(Sub(f) f.btnCustomize.PerformClick()) _
                                                               .OnForm(Of AdvancedForm)(Sub(f)
                                                                                            f.tbPath.Text = "Chosen"
                                                                                            f.cbCreateSQLUser.Checked = True
                                                                                            f.tbSQLUsername.Text = "trz'admin"
                                                                                            f.tbSQLPassword.Text = "Secret-Pass1"
                                                                                            f.btnInstall.PerformClick()
                                                                                        End Sub))
            Assert.Equal(0, Main.Main())
        End Using
        Assert.Equal({"session: sa logged in",
                      "login trz'admin created",
                      "user trz'admin created in master for login trz'admin",
                      "user trz'admin added to db_owner",
                      "login trz'admin added to sysadmin",
                      "login sa disabled",
                      "server trigger TR_COMMANDSHELL created for ALTER_INSTANCE"}, Changes().Skip(1).ToArray())

        ' A new run, as a new process would make it: sa is disabled now, so the new login is used.
        SqlConnection.ClearAllPools()
        Dim before As Integer = Changes().Length
        Dim client As New SQLClient("trz'admin", "Secret-Pass1")
        client.CreateUser()
        client.DisableSystemAdministrator()
        client.SetTrigger()
        client.Dispose()
        Assert.Equal({"session: trz'admin logged in"}, Changes().Skip(before).ToArray())
    End Sub

    <Fact>
    Public Sub AFailedLoginCreationLeavesSaEnabled()
        StartServer()
        ' A user of master already holds the chosen name, so CREATE USER fails after the login is made.
        Using connection As New SqlConnection("data source=.;user id=sa;password=<SA_PASSWORD_1>;initial catalog=master")
            connection.Open()
            For Each sql As String In {"CREATE LOGIN [other] WITH PASSWORD='Other-Pass1'", "CREATE USER [trzadmin] FOR LOGIN [other]"}
                Using cmd As New SqlCommand(sql, connection)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim client As New SQLClient("trzadmin", "Secret-Pass1")
        client.CreateUser()
        client.DisableSystemAdministrator()
        client.Dispose()
        Assert.Contains("login trzadmin created", Changes())
        Assert.DoesNotContain("login sa disabled", Changes())
    End Sub

    <Fact>
    Public Sub WithNoServerListeningEveryStepReturnsQuietly()
        Dim started As DateTime = DateTime.Now
        Dim client As New SQLClient("trzadmin", "Secret-Pass1")
        client.CreateUser()
        client.DisableSystemAdministrator()
        client.SetTrigger()
        client.Dispose()
        Assert.True((DateTime.Now - started).TotalSeconds < 30)
    End Sub
End Class
