Imports System.Xml.Serialization
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Net.NetworkInformation

''' <summary>
''' Client calls to the online licence service. No call here raises: every failure is turned into a
''' fallback return value.
''' </summary>
Friend Module ClubServices
    ''' <summary>
    ''' Getting allowed multi-user sessions
    ''' </summary>
    ''' <param name="licenseId">Key ID</param>
    Friend Function GetAllowedRDPUsers(ByVal licenseId As String, Optional ByVal timeout As Integer = 30000) As Integer
        Dim extendedRecordSerializer As XmlSerializer = New XmlSerializer(GetType(ExtendedLicenseDTO))
        Dim extendedLicense As ExtendedLicenseDTO

        Dim reader As StreamReader
        Dim req As WebRequest
        Dim res As WebResponse

        ' Created before the request so that the non-OK branch has a record on which to set the
        ' fallback count.
        extendedLicense = New ExtendedLicenseDTO()
        Try
            req = WebRequest.Create(String.Format("https://services.example/ExtendedLicenseService/GetExtendedLicenseRecord?licenseId={0}&productId=19", licenseId))
            req.Method = "GET"
            req.Timeout = timeout
            CType(req, HttpWebRequest).Accept = "text/xml"
            res = req.GetResponse()

            If CType(res, HttpWebResponse).StatusCode = HttpStatusCode.OK Then
                reader = New StreamReader(res.GetResponseStream(), Encoding.UTF8)
                extendedLicense = CType(extendedRecordSerializer.Deserialize(reader), ExtendedLicenseDTO)
                reader.Close()
            Else
                ' A response other than 200 counts as one allowed remote-desktop user, the same
                ' value the Catch returns on a timeout, a network error or unreadable XML.
                extendedLicense.RDPUsers = 1
            End If

            res.Close()
            Return extendedLicense.RDPUsers
        Catch ex As Exception
            Return 1
        End Try
    End Function
    Friend Function RegisterOnClub(ByVal dongle As String, Optional ByVal timeout As Integer = 30000) As Boolean
        Dim responseStream As Stream
        Dim reader As StreamReader
        Dim req As WebRequest
        Dim res As WebResponse

        Try
            req = WebRequest.Create(String.Format("https://services.example/RegisterProxyService/GetExpirationDate?dongle={0}&productId=19", dongle))
            req.Method = "POST"
            req.Timeout = timeout
            Dim tmp As StreamWriter
            ' Opening and closing the request stream sends an empty POST body. The reply is read
            ' and discarded, so True means only that no exception was raised.
            tmp = New StreamWriter(req.GetRequestStream)
            tmp.Close()
            res = req.GetResponse()
            responseStream = res.GetResponseStream()
            reader = New StreamReader(responseStream, Encoding.UTF8)

            reader.ReadToEnd()
            res.Close()
            reader.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Friend Function UpdateAllowedVersion(ByVal dongle As String, ByVal updateCode As String, Optional ByVal timeout As Integer = 10000) As Boolean
        Dim responseStream As Stream
        Dim reader As StreamReader
        Dim req As WebRequest
        Dim res As WebResponse

        Try
            Dim queryString As String = String.Format("https://services.example/RegisterProxyService/RefreshVersionWithCode?dongle={0}&productId=19", dongle)
            Dim postData As String = String.Format("updatecode={0}", updateCode)
            req = WebRequest.Create(queryString)
            req.Method = "PUT"
            req.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength is the character count of postData, so it equals the bytes written
            ' only while that text is ASCII.
            req.ContentLength = postData.Length
            req.Timeout = timeout
            Dim tmp As StreamWriter
            tmp = New StreamWriter(req.GetRequestStream)
            tmp.Write(postData)
            tmp.Close()
            res = req.GetResponse()
            responseStream = res.GetResponseStream()
            reader = New StreamReader(responseStream, Encoding.UTF8)

            reader.ReadToEnd()
            res.Close()
            reader.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Any exception, such as an unresolvable host or no network, returns False, just as a ping
    ''' that fails or times out after 5000 ms does.
    ''' </summary>
    Friend Function TestInternetConnection() As Boolean
        Try
            Dim reply As PingReply = Nothing
            Using timequery As New Ping()
                reply = timequery.Send("services.example", 5000)
            End Using
            Return reply.Status = IPStatus.Success
        Catch e As Exception
            Return False
        End Try
    End Function
End Module
