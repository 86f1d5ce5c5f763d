' Stand-in for the MSXML2 COM library (Msxml2.XMLHTTP), which this machine lacks. CreateObject
' ("Msxml2.XMLHTTP") makes this class; only the members the service calls, doing a real HTTP request.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices

Namespace Global.MSXML2

    <ProgId("Msxml2.XMLHTTP")>
    Public Class XMLHTTP40
        Private request As HttpWebRequest
        Public readyState As Integer
        Public responseText As String = ""

        Public Sub open(ByVal method As String, ByVal url As String)
            request = CType(WebRequest.Create(url), HttpWebRequest)
            request.Method = method
            readyState = 1
        End Sub

        Public Sub setRequestHeader(ByVal name As String, ByVal value As String)
            If name.Equals("Content-Type", StringComparison.OrdinalIgnoreCase) Then
                request.ContentType = value
            Else
                request.Headers(name) = value
            End If
        End Sub

        ''' <summary>
        ''' Unlike Msxml2.XMLHTTP, this send always blocks until the whole response is read. This
        ''' open takes no asynchronous flag and always encodes the body as UTF-8.
        ''' </summary>
        Public Sub send(Optional ByVal body As String = "")
            Dim data As Byte() = Text.Encoding.UTF8.GetBytes(body)
            request.ContentLength = data.Length
            Using s = request.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using
            Try
                Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                    responseText = reader.ReadToEnd()
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using reader As New StreamReader(ex.Response.GetResponseStream())
                    responseText = reader.ReadToEnd()
                End Using
            End Try
            readyState = 4
        End Sub
    End Class
End Namespace
