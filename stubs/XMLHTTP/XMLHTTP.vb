' Stand-in for the COM class MSXML2.XMLHTTP, which Mono lacks: CreateObject finds this class by its
' ProgId. It has only the members MPMessenger calls and makes a real HTTP request with System.Net.
<ProgId("MSXML2.XMLHTTP")>
Public Class XMLHTTP

    Private method As String
    Private url As String

    Public responseBody As Byte()

    Public Sub Open(method As String, url As String, async As Boolean)
        ' Like XMLHTTP, the standard method names are sent in upper case ("Get" goes out as GET).
        Me.method = method.ToUpperInvariant()
        Me.url = url
    End Sub

    Public Sub Send()
        Dim request = WebRequest.Create(url)
        request.Method = method
        Using response = request.GetResponse(), body = response.GetResponseStream(), bytes As New MemoryStream()
            body.CopyTo(bytes)
            responseBody = bytes.ToArray()
        End Using
    End Sub

End Class
