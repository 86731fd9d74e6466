Imports System.Data.SqlClient

''' <summary>
''' Holds one connection to master on the local default instance. Each method checks that the
''' connection is open before it runs SQL and ignores its own errors.
''' </summary>
Class SQLClient

    Private m_Connection As SqlConnection
    Private ReadOnly m_SQLUsername As String
    Private ReadOnly m_SQLPassword As String
    Private m_UserCreated As Boolean

    Friend Sub New(ByVal sqlUsername As String, ByVal sqlPassword As String)
        ' Quotes are doubled because both values are placed inside T-SQL string literals below, so
        ' a'b becomes a''b.
        m_SQLUsername = sqlUsername.Replace("'", "''")
        m_SQLPassword = sqlPassword.Replace("'", "''")
        Try
            Dim connectionString As String = "packet size=4096;Integrated Security=SSPI;data source=.;persist security info=True;initial catalog=master;Connection Timeout=3"
            ' The candidates are tried in order: Windows authentication, two sa logins, the
            ' application login, then the supplied credentials. Only a connection that opens and
            ' has sysadmin rights ends the search. Connection Timeout=3 limits each failed attempt
            ' to about three seconds.
            If CheckConnection(connectionString) Then Exit Sub

            connectionString = "packet size=4096;user id=sa;password=<SA_PASSWORD_1>;data source=.;persist security info=True;initial catalog=master;Connection Timeout=3"
            If CheckConnection(connectionString) Then Exit Sub

            connectionString = "packet size=4096;user id=sa;password=<SA_PASSWORD_2>;data source=.;persist security info=True;initial catalog=master;Connection Timeout=3"
            If CheckConnection(connectionString) Then Exit Sub

            connectionString = "packet size=4096;user id=appuser;password=<SA_PASSWORD_1>;data source=.;persist security info=True;initial catalog=master;Connection Timeout=3"
            If CheckConnection(connectionString) Then Exit Sub

            Dim builder As New SqlConnectionStringBuilder("packet size=4096;data source=.;persist security info=True;initial catalog=master;Connection Timeout=3")
            builder.UserID = sqlUsername
            builder.Password = sqlPassword
            CheckConnection(builder.ConnectionString)
        Catch ex As Exception
            m_Connection = Nothing
        End Try
    End Sub

    Private Function CheckConnection(ByVal connectionString As String) As Boolean
        Try
            ' Each attempt closes and replaces m_Connection. An open failure is swallowed, and
            ' IsConnected decides the outcome.
            m_Connection?.Dispose()
            m_Connection = New SqlConnection(connectionString)
            m_Connection.Open()
        Catch ex As Exception
        End Try
        If IsConnected() Then
            Return HasSQLAdminPermissions()
        End If
        Return False
    End Function

    Private Function IsConnected() As Boolean
        Return m_Connection?.State = ConnectionState.Open
    End Function

    Private Function HasSQLAdminPermissions() As Boolean
        Try
            Using cmd As SqlCommand = New SqlCommand("SELECT IS_SRVROLEMEMBER('sysadmin', SUSER_NAME())", m_Connection)
                ' IS_SRVROLEMEMBER gives 1, 0 or NULL. A NULL fails the Boolean conversion, and
                ' the Catch turns that into False.
                Return cmd.ExecuteScalar()
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Sub CreateUser()
        If Not IsConnected() Then Exit Sub

        Try
            Dim userExists As Boolean
            Using cmd As SqlCommand = New SqlCommand(String.Format("SELECT 1 FROM sys.server_principals WHERE NAME = '{0}'", m_SQLUsername), m_Connection)
                ' With no matching row ExecuteScalar gives Nothing, which converts to False. The
                ' flag is set here only when the login already exists; a new one sets it below.
                userExists = cmd.ExecuteScalar()
                m_UserCreated = userExists
            End Using
            If userExists Then Exit Sub

            ' Inside the [ ] identifiers a quote is plain, so the quote doubling is undone there and
            ' brackets are doubled. The password sits in a string literal, so it only needs its
            ' quotes doubled.
            Dim loginName As String = m_SQLUsername.Replace("''", "'").Replace("]", "]]")
            Using cmd As SqlCommand = New SqlCommand(String.Format("CREATE LOGIN [{0}] WITH PASSWORD='{1}', DEFAULT_LANGUAGE=[us_english], CHECK_EXPIRATION=OFF, CHECK_POLICY=OFF", loginName, m_SQLPassword), m_Connection)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As SqlCommand = New SqlCommand(String.Format("CREATE USER [{0}] FOR LOGIN [{1}] WITH DEFAULT_SCHEMA=[dbo]", loginName, loginName), m_Connection)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As SqlCommand = New SqlCommand(String.Format("master..SP_ADDROLEMEMBER 'db_owner', '{0}'", m_SQLUsername), m_Connection)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As SqlCommand = New SqlCommand(String.Format("SP_ADDSRVROLEMEMBER '{0}', sysadmin", m_SQLUsername), m_Connection)
                cmd.ExecuteNonQuery()
            End Using
            m_UserCreated = True
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub DisableSystemAdministrator()
        ' Runs only after CreateUser has found the login or created it with its roles.
        If Not IsConnected() OrElse Not m_UserCreated Then Exit Sub

        Try
            Using cmd As SqlCommand = New SqlCommand("ALTER LOGIN [sa] DISABLE", m_Connection)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The trigger rolls back any ALTER_INSTANCE event whose command text contains both
    ''' sp_configure and xp_cmdshell. The name check makes repeated runs do nothing.
    ''' </summary>
    Friend Sub SetTrigger()
        If Not IsConnected() Then Exit Sub

        Try
            Dim triggerExists As Boolean
            Using cmd As SqlCommand = New SqlCommand("SELECT 1 FROM sys.server_triggers WHERE name = N'TR_COMMANDSHELL'", m_Connection)
                triggerExists = cmd.ExecuteScalar()
            End Using
            If triggerExists Then Exit Sub

            Dim triggerSql As String = "
                    CREATE TRIGGER TR_COMMANDSHELL
                    ON ALL SERVER
                    FOR ALTER_INSTANCE
                    AS
                    BEGIN
                        DECLARE @SQL NVARCHAR(4000)
  
                        SET @SQL = (SELECT EVENTDATA().value('(/EVENT_INSTANCE/TSQLCommand/CommandText)[1]', 'nvarchar(4000)'))
  
                        IF (CHARINDEX('sp_configure', @SQL) > 0) AND (CHARINDEX('xp_cmdshell', @SQL) > 0)
                        BEGIN
                            RAISERROR('Attempt to enable xp_cmdshell detected. This operation is denied!', 16, 1)
                            ROLLBACK
                        END
                    END"
            Using cmd As SqlCommand = New SqlCommand(triggerSql, m_Connection)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub Dispose()
        ' Can be called when no connection was ever made. Close errors are ignored.
        If m_Connection Is Nothing Then Exit Sub

        Try
            m_Connection.Close()
            m_Connection.Dispose()
        Catch ex As Exception
        End Try
    End Sub

End Class
