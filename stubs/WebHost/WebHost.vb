' Stand-in for two servers this machine cannot reach: the SMS gateway (its host is hard-coded in the
' programs, which reach this one through http_proxy) and the billing system's API
' (<SystemURL>/includes/api.php, action openticket, adding rows to tbltickets in the MariaDB
' stand-in). Accepted SMS are written to a log, one line each: number, sender, text.
' Usage: WebHost.exe <port> <smsUser> <smsPass> <senders a|b> <apiUser> <apiPass> <mysql connection> <log>
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web
Imports MySql.Data.MySqlClient

''' <summary>
''' Serves one HTTP request at a time on the port in args(0). A path ending in /includes/api.php has
''' its request body parsed as a form and goes to Api; any other path has its query string passed to
''' Gateway. An exception from either becomes a "result=error;message=" reply, sent as UTF-8 plain
''' text.
''' </summary>
Module WebHost
    Private args As String()

    Sub Main(ByVal commandLine() As String)
        args = commandLine
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim answer As String
            Try
                If ctx.Request.Url.AbsolutePath.EndsWith("/includes/api.php") Then
                    Using reader As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                        answer = Api(HttpUtility.ParseQueryString(reader.ReadToEnd(), Encoding.UTF8))
                    End Using
                Else
                    answer = Gateway(HttpUtility.ParseQueryString(ctx.Request.Url.Query, Encoding.UTF8))
                End If
            Catch ex As Exception
                answer = "result=error;message=" & ex.Message
            End Try
            Dim data As Byte() = Encoding.UTF8.GetBytes(answer)
            ctx.Response.ContentType = "text/plain; charset=utf-8"
            ctx.Response.OutputStream.Write(data, 0, data.Length)
            ctx.Response.Close()
        Loop
    End Sub

    ' The programs send each field as space-separated character codes (" 104 105" is "hi").
    Private Function Decode(ByVal value As String) As String
        If value Is Nothing Then Return ""
        If Not Text.RegularExpressions.Regex.IsMatch(value, "^( \d+)+$") Then Return value
        Return String.Concat(value.Trim.Split(" "c).Select(Function(c) ChrW(CInt(c))))
    End Function

    Private Function Gateway(ByVal q As Specialized.NameValueCollection) As String
        If Decode(q("userName")) <> args(1) OrElse Decode(q("userPassword")) <> args(2) Then Return "1020"
        If q("querysender") = "yes" Then Return args(3)
        Dim numbers As String = Decode(q("numbers")), msg As String = Decode(q("msg"))
        If numbers = "" OrElse msg = "" Then Return "1010"
        File.AppendAllText(args(7), numbers & vbTab & Decode(q("userSender")) & vbTab & msg.Replace(vbCrLf, "\n").Replace(vbLf, "\n") & vbLf)
        Return "1"
    End Function

    Private Function Md5(ByVal text As String) As String
        Using hasher As New MD5CryptoServiceProvider
            Return String.Concat(hasher.ComputeHash(Encoding.UTF8.GetBytes(text)).Select(Function(b) b.ToString("x2")))
        End Using
    End Function

    Private Function Api(ByVal q As Specialized.NameValueCollection) As String
        If q("username") <> args(4) OrElse q("password") <> Md5(args(5)) Then Return "result=error;message=Authentication Failed"
        If q("action") <> "openticket" Then Return "result=error;message=Command Not Found"
        Dim rnd As New Random
        Dim tid As String = rnd.Next(100000, 999999).ToString
        Dim c As String = String.Concat(Enumerable.Range(0, 8).Select(Function(i) ChrW(AscW("a"c) + rnd.Next(26))))
        Using con As New MySqlConnection(args(6))
            con.Open()
            Dim cmd As New MySqlCommand("insert into tbltickets (tid, c, did, userid, title, message, status, date) values (@tid, @c, @did, @userid, @title, @message, 'Open', now()); select last_insert_id()", con)
            cmd.Parameters.AddWithValue("@tid", tid)
            cmd.Parameters.AddWithValue("@c", c)
            cmd.Parameters.AddWithValue("@did", q("deptid"))
            cmd.Parameters.AddWithValue("@userid", q("clientid"))
            cmd.Parameters.AddWithValue("@title", q("subject"))
            cmd.Parameters.AddWithValue("@message", q("message"))
            Return "result=success;id=" & cmd.ExecuteScalar().ToString & ";tid=" & tid & ";c=" & c
        End Using
    End Function
End Module
