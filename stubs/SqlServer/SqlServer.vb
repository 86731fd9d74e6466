' Stand-in for the local default SQL Server instance, which cannot be had here. It listens on
' 127.0.0.1:1433 and speaks just enough TDS (pre-login without encryption, SQL login, SQL batches)
' for System.Data.SqlClient to log in and run the statements the setup's SQLClient sends. Logins
' with their passwords, enabled state and server roles, the users of master with their roles, and
' server triggers are kept in memory; every query is answered from that state, every change is
' printed (and each login), and a statement it does not know gets an error. Windows authentication is not offered.
' Start: mono SqlServer.exe --sa-password <password> [--port 1433]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(ByVal args As String())
        Dim saPassword As String = Nothing
        Dim port As Integer = 1433
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--sa-password" Then saPassword = args(i + 1)
            If args(i) = "--port" Then port = Integer.Parse(args(i + 1))
        Next
        If saPassword Is Nothing Then
            Console.Error.WriteLine("usage: SqlServer.exe --sa-password <password> [--port 1433]")
            Environment.Exit(2)
        End If

        Dim server As New Server(saPassword)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:{0}", port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Session(server, client)
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub
End Module

''' <summary>
''' The server's state: logins, the users of master and server triggers.
''' </summary>
Friend Class Server
    Friend Class Login
        Public Password As String
        Public Enabled As Boolean = True
        Public ReadOnly Roles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    End Class

    Friend Class DatabaseUser
        Public Login As String
        Public ReadOnly Roles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    End Class

    Public Shared ReadOnly ServerRoles As String() = {"sysadmin", "serveradmin", "securityadmin", "processadmin", "setupadmin", "bulkadmin", "diskadmin", "dbcreator"}
    Public ReadOnly Logins As New Dictionary(Of String, Login)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Users As New Dictionary(Of String, DatabaseUser)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Triggers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal saPassword As String)
        Dim sa As New Login With {.Password = saPassword}
        sa.Roles.Add("sysadmin")
        Logins.Add("sa", sa)
    End Sub

    Public Sub Changed(ByVal text As String, ParamArray values As Object())
        Console.WriteLine(text, values)
    End Sub
End Class

''' <summary>
''' An error the server reports to the client with its SQL Server number and severity.
''' </summary>
Friend Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte

    Public Sub New(ByVal number As Integer, ByVal severity As Byte, ByVal message As String)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class

''' <summary>
''' One client connection: TDS packets in, token streams out.
''' </summary>
Friend Class Session
    Private Const PRELOGIN As Byte = &H12
    Private Const LOGIN7 As Byte = &H10
    Private Const SQLBATCH As Byte = &H1
    Private Const REPLY As Byte = &H4
    Private Const DONE_ERROR As UShort = &H2
    Private Const DONE_COUNT As UShort = &H10

    Private ReadOnly m_Server As Server
    Private ReadOnly m_Client As TcpClient
    Private ReadOnly m_Stream As NetworkStream
    Private m_Login As String

    Public Sub New(ByVal server As Server, ByVal client As TcpClient)
        m_Server = server
        m_Client = client
        m_Stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message As Byte() = ReadMessage(type)
                If message Is Nothing Then Exit Do
                Select Case type
                    Case PRELOGIN
                        Send(PreLoginResponse())
                    Case LOGIN7
                        Try
                            Send(Authenticate(message))
                        Catch ex As SqlError
                            ' A refused login ends the connection, as SQL Server does.
                            Send(ErrorReply(ex))
                            Exit Do
                        End Try
                    Case SQLBATCH
                        Send(Batch(message))
                    Case Else
                        Exit Do
                End Select
            Loop
        Catch ex As IOException
        Finally
            m_Client.Close()
        End Try
    End Sub

#Region "Packets"
    ''' <summary>
    ''' Reads packets up to the one marked end of message; Nothing when the client has gone.
    ''' </summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header As Byte() = ReadExactly(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3)
            message.Write(ReadExactly(length - 8), 0, length - 8)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = m_Stream.Read(buffer, done, count - done)
            If n = 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    Private Sub Send(ByVal payload As Byte())
        Const size As Integer = 4088
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim part As Integer = Math.Min(size, payload.Length - offset)
            Dim last As Boolean = offset + part >= payload.Length
            Dim header As Byte() = {REPLY, CByte(If(last, 1, 0)), CByte((part + 8) >> 8), CByte((part + 8) And &HFF), 0, 0, packetId, 0}
            m_Stream.Write(header, 0, 8)
            m_Stream.Write(payload, offset, part)
            offset += part
            packetId = CByte((packetId + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Version 15.0, encryption not supported, default instance, no MARS.
    ''' </summary>
    Private Shared Function PreLoginResponse() As Byte()
        ' The reply is the same whatever the client's PRELOGIN asked for, because the client's
        ' message is never read. SQL Server, by contrast, shapes its answer, encryption above all,
        ' to what the client requested.
        Dim options As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim result As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            result.Write({CByte(i), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)}, 0, 5)
            offset += options(i).Length
        Next
        result.WriteByte(&HFF)
        For Each data As Byte() In options
            result.Write(data, 0, data.Length)
        Next
        Return result.ToArray()
    End Function
#End Region

#Region "Login"
    ''' <summary>
    ''' Checks a LOGIN7 message and returns the login acknowledgement; a refused login raises its
    ''' SqlError.
    ''' </summary>
    Private Function Authenticate(ByVal login As Byte()) As Byte()
        Dim integrated As Boolean = (login(25) And &H80) <> 0
        Dim user As String = LoginText(login, 40)
        Dim password As String = LoginPassword(login)
        If integrated Then Throw New SqlError(18452, 14, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication.")

        SyncLock m_Server
            Dim account As Server.Login = Nothing
            If Not m_Server.Logins.TryGetValue(user, account) OrElse account.Password <> password Then
                Throw New SqlError(18456, 14, String.Format("Login failed for user '{0}'.", user))
            End If
            If Not account.Enabled Then
                Throw New SqlError(18470, 14, String.Format("Login failed for user '{0}'. Reason: The account is disabled.", user))
            End If
            m_Login = m_Server.Logins.Keys.First(Function(k) String.Equals(k, user, StringComparison.OrdinalIgnoreCase))
            Console.WriteLine("session: {0} logged in", m_Login)
        End SyncLock

        Dim reply As New MemoryStream
        ' ENVCHANGE: database master.
        Dim env As New MemoryStream
        env.WriteByte(1)
        WriteBVarChar(env, "master")
        WriteBVarChar(env, "master")
        WriteToken(reply, &HE3, env.ToArray())
        ' LOGINACK: TDS 7.4, SQL Server 15.0.
        Dim ack As New MemoryStream
        ack.WriteByte(1)
        ack.Write({&H74, 0, 0, 4}, 0, 4)
        WriteBVarChar(ack, "Microsoft SQL Server")
        ack.Write({15, 0, 0, 0}, 0, 4)
        WriteToken(reply, &HAD, ack.ToArray())
        WriteDone(reply, 0, 0, 0)
        Return reply.ToArray()
    End Function

    ''' <summary>
    ''' Reads a UTF-16 field of LOGIN7 from its offset/length pair at the given position.
    ''' </summary>
    Private Shared Function LoginText(ByVal login As Byte(), ByVal position As Integer) As String
        Dim offset As Integer = BitConverter.ToUInt16(login, position)
        Dim length As Integer = BitConverter.ToUInt16(login, position + 2)
        Return Encoding.Unicode.GetString(login, offset, length * 2)
    End Function

    ''' <summary>
    ''' LOGIN7 sends the password with each byte's halves swapped and XORed with A5.
    ''' </summary>
    Private Shared Function LoginPassword(ByVal login As Byte()) As String
        Dim offset As Integer = BitConverter.ToUInt16(login, 44)
        Dim length As Integer = BitConverter.ToUInt16(login, 46)
        Dim bytes(length * 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            Dim b As Integer = login(offset + i) Xor &HA5
            bytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next
        Return Encoding.Unicode.GetString(bytes)
    End Function
#End Region

#Region "Batches"
    Private Function Batch(ByVal message As Byte()) As Byte()
        Dim headers As Integer = BitConverter.ToInt32(message, 0)
        Dim sql As String = Encoding.Unicode.GetString(message, headers, message.Length - headers)
        Dim reply As New MemoryStream
        Try
            SyncLock m_Server
                ' The whole batch text goes to Statements.Run as a single statement. A batch
                ' holding several statements, which SQL Server would run one after another, is
                ' therefore matched here as one piece of text.
                Dim rows As Integer?() = Statements.Run(m_Server, m_Login, sql)
                If rows Is Nothing Then
                    WriteDone(reply, 0, 0, 0)
                Else
                    WriteColumn(reply)
                    For Each value As Integer? In rows
                        WriteRow(reply, value)
                    Next
                    WriteDone(reply, DONE_COUNT, &HC1, rows.Length)
                End If
            End SyncLock
        Catch ex As SqlError
            Return ErrorReply(ex)
        End Try
        Return reply.ToArray()
    End Function
#End Region

#Region "Tokens"
    Private Shared Sub WriteToken(ByVal reply As Stream, ByVal token As Byte, ByVal data As Byte())
        reply.WriteByte(token)
        reply.Write(BitConverter.GetBytes(CUShort(data.Length)), 0, 2)
        reply.Write(data, 0, data.Length)
    End Sub

    Private Shared Sub WriteBVarChar(ByVal reply As Stream, ByVal text As String)
        reply.WriteByte(CByte(text.Length))
        reply.Write(Encoding.Unicode.GetBytes(text), 0, text.Length * 2)
    End Sub

    ''' <summary>
    ''' The ERROR token for err, then DONE with the error status.
    ''' </summary>
    Private Shared Function ErrorReply(ByVal err As SqlError) As Byte()
        Dim reply As New MemoryStream
        WriteError(reply, err)
        WriteDone(reply, DONE_ERROR, 0, 0)
        Return reply.ToArray()
    End Function

    Private Shared Sub WriteError(ByVal reply As Stream, ByVal err As SqlError)
        Dim data As New MemoryStream
        data.Write(BitConverter.GetBytes(err.Number), 0, 4)
        data.WriteByte(1)
        data.WriteByte(err.Severity)
        data.Write(BitConverter.GetBytes(CUShort(err.Message.Length)), 0, 2)
        data.Write(Encoding.Unicode.GetBytes(err.Message), 0, err.Message.Length * 2)
        WriteBVarChar(data, "localhost")
        WriteBVarChar(data, "")
        data.Write(BitConverter.GetBytes(1), 0, 4)
        WriteToken(reply, &HAA, data.ToArray())
    End Sub

    Private Shared Sub WriteDone(ByVal reply As Stream, ByVal status As UShort, ByVal command As UShort, ByVal rows As Long)
        reply.WriteByte(&HFD)
        reply.Write(BitConverter.GetBytes(status), 0, 2)
        reply.Write(BitConverter.GetBytes(command), 0, 2)
        reply.Write(BitConverter.GetBytes(rows), 0, 8)
    End Sub

    ''' <summary>
    ''' COLMETADATA for one nullable int column without a name.
    ''' </summary>
    Private Shared Sub WriteColumn(ByVal reply As Stream)
        reply.Write({&H81, 1, 0, 0, 0, 0, 0, 1, 0, &H26, 4, 0}, 0, 12)
    End Sub

    Private Shared Sub WriteRow(ByVal reply As Stream, ByVal value As Integer?)
        reply.WriteByte(&HD1)
        If value.HasValue Then
            reply.WriteByte(4)
            reply.Write(BitConverter.GetBytes(value.Value), 0, 4)
        Else
            reply.WriteByte(0)
        End If
    End Sub
#End Region
End Class

''' <summary>
''' The statements the stand-in knows, each answered from or applied to the server's state.
''' </summary>
Friend Module Statements
    Private Const Name As String = "\[((?:[^\]]|\]\])+)\]"
    Private Const Literal As String = "N?'((?:[^']|'')*)'"

    ''' <summary>
    ''' Runs one statement as the given login. Returns the rows of a one-column query, or Nothing
    ''' for a statement that returns none.
    ''' </summary>
    Public Function Run(ByVal server As Server, ByVal login As String, ByVal sql As String) As Integer?()
        Dim text As String = Regex.Replace(sql.Trim(), "\s+", " ")
        Dim m As Match

        m = Match(text, "^SELECT IS_SRVROLEMEMBER\(" & Literal & ", ?SUSER_NAME\(\)\)$")
        If m.Success Then
            Dim role As String = Unquote(m.Groups(1).Value)
            If Not Server.ServerRoles.Contains(role, StringComparer.OrdinalIgnoreCase) Then Return {Nothing}
            Return {If(server.Logins(login).Roles.Contains(role), 1, 0)}
        End If

        m = Match(text, "^SELECT 1 FROM sys\.server_principals WHERE name ?= ?" & Literal & "$")
        If m.Success Then Return If(server.Logins.ContainsKey(Unquote(m.Groups(1).Value)), {1}, New Integer?() {})

        m = Match(text, "^SELECT 1 FROM sys\.server_triggers WHERE name ?= ?" & Literal & "$")
        If m.Success Then Return If(server.Triggers.ContainsKey(Unquote(m.Groups(1).Value)), {1}, New Integer?() {})

        ' In this stub every statement below requires sysadmin. SQL Server also lets a login that
        ' holds the matching permission run them; for example, securityadmin members may create
        ' logins.
        If Not server.Logins(login).Roles.Contains("sysadmin") Then
            Throw New SqlError(15247, 16, "User does not have permission to perform this action.")
        End If

        ' Options after the password, such as CHECK_POLICY or DEFAULT_DATABASE, are accepted and
        ' ignored, and the password is checked against no policy. SQL Server applies those
        ' options.
        m = Match(text, "^CREATE LOGIN " & Name & " WITH PASSWORD ?= ?" & Literal & "(,.*)?$")
        If m.Success Then
            Dim loginName As String = Unbracket(m.Groups(1).Value)
            If server.Logins.ContainsKey(loginName) Then Throw New SqlError(15025, 16, String.Format("The server principal '{0}' already exists.", loginName))
            server.Logins.Add(loginName, New Server.Login With {.Password = Unquote(m.Groups(2).Value)})
            server.Changed("login {0} created", loginName)
            Return Nothing
        End If

        ' Every user is created in master, and WITH options are ignored. This stub also lets one
        ' login map to several users, which SQL Server refuses.
        m = Match(text, "^CREATE USER " & Name & " FOR LOGIN " & Name & "( WITH .*)?$")
        If m.Success Then
            Dim userName As String = Unbracket(m.Groups(1).Value)
            Dim loginName As String = Unbracket(m.Groups(2).Value)
            RequireLogin(server, loginName)
            If server.Users.ContainsKey(userName) Then Throw New SqlError(15023, 16, String.Format("User, group, or role '{0}' already exists in the current database.", userName))
            server.Users.Add(userName, New Server.DatabaseUser With {.Login = loginName})
            server.Changed("user {0} created in master for login {1}", userName, loginName)
            Return Nothing
        End If

        m = Match(text, "^(?:EXEC )?(?:master\.(?:dbo)?\.)?SP_ADDROLEMEMBER " & Literal & ", ?" & Literal & "$")
        If m.Success Then
            Dim role As String = Unquote(m.Groups(1).Value)
            Dim userName As String = Unquote(m.Groups(2).Value)
            ' Any role name starting with db_ counts as existing, even one SQL Server does not
            ' have. Any other name is refused, so user-defined database roles cannot be used here,
            ' unlike SQL Server.
            If Not role.StartsWith("db_", StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(15014, 16, String.Format("The role '{0}' does not exist in the current database.", role))
            If Not server.Users.ContainsKey(userName) Then Throw New SqlError(15410, 11, String.Format("User or role '{0}' does not exist in this database.", userName))
            If server.Users(userName).Roles.Add(role) Then server.Changed("user {0} added to {1}", userName, role)
            Return Nothing
        End If

        m = Match(text, "^(?:EXEC )?SP_ADDSRVROLEMEMBER " & Literal & ", ?'?(\w+)'?$")
        If m.Success Then
            Dim loginName As String = Unquote(m.Groups(1).Value)
            Dim role As String = m.Groups(2).Value
            If Not Server.ServerRoles.Contains(role, StringComparer.OrdinalIgnoreCase) Then Throw New SqlError(15402, 16, String.Format("'{0}' is not a fixed server role.", role))
            RequireLogin(server, loginName)
            If server.Logins(loginName).Roles.Add(role.ToLowerInvariant()) Then server.Changed("login {0} added to {1}", loginName, role.ToLowerInvariant())
            Return Nothing
        End If

        m = Match(text, "^ALTER LOGIN " & Name & " (ENABLE|DISABLE)$")
        If m.Success Then
            Dim loginName As String = Unbracket(m.Groups(1).Value)
            If Not server.Logins.ContainsKey(loginName) Then Throw New SqlError(15151, 16, String.Format("Cannot alter the login '{0}', because it does not exist or you do not have permission.", loginName))
            Dim enable As Boolean = m.Groups(2).Value.Equals("ENABLE", StringComparison.OrdinalIgnoreCase)
            If server.Logins(loginName).Enabled <> enable Then
                server.Logins(loginName).Enabled = enable
                server.Changed("login {0} {1}", loginName, If(enable, "enabled", "disabled"))
            End If
            Return Nothing
        End If

        ' Only the trigger's name and event are kept. The body between BEGIN and END is never
        ' stored or run, whereas SQL Server would fire it on each such event.
        m = Match(text, "^CREATE TRIGGER (\w+) ON ALL SERVER FOR (\w+) AS BEGIN .* END$")
        If m.Success Then
            Dim trigger As String = m.Groups(1).Value
            If server.Triggers.ContainsKey(trigger) Then Throw New SqlError(2714, 16, String.Format("There is already an object named '{0}' in the database.", trigger))
            server.Triggers.Add(trigger, m.Groups(2).Value)
            server.Changed("server trigger {0} created for {1}", trigger, m.Groups(2).Value)
            Return Nothing
        End If

        Throw New SqlError(102, 15, String.Format("The SQL Server stand-in does not know the statement: {0}", Left(text, 80)))
    End Function

    Private Function Match(ByVal text As String, ByVal pattern As String) As Match
        Return Regex.Match(text, pattern, RegexOptions.IgnoreCase)
    End Function

    Private Sub RequireLogin(ByVal server As Server, ByVal loginName As String)
        If Not server.Logins.ContainsKey(loginName) Then Throw New SqlError(15007, 16, String.Format("'{0}' is not a valid login or you do not have permission.", loginName))
    End Sub

    Private Function Unquote(ByVal value As String) As String
        Return value.Replace("''", "'")
    End Function

    Private Function Unbracket(ByVal value As String) As String
        Return value.Replace("]]", "]")
    End Function
End Module
