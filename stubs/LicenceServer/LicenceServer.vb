' Stand-in for the licence server, which can't be had here. It answers the two requests that
' ModuleLicence sends, on 127.0.0.1 at the port given on its command line, and always refuses:
' generate_license.php answers "NOT FOR SALE" and check_license.php a revoked licence. It issues
' no key. Each request's path and form fields are printed.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Public Module LicenceServer

    Public Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/API/")
        listener.Start()
        Console.WriteLine("Licence server stand-in on " & listener.Prefixes.First())
        While True
            Answer(listener.GetContext())
        End While
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim fields As New Dictionary(Of String, String)
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            For Each pair As String In reader.ReadToEnd().Split({"&"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim parts As String() = pair.Split({"="c}, 2)
                fields(Decode(parts(0))) = If(parts.Length > 1, Decode(parts(1)), "")
            Next
        End Using
        Dim path As String = context.Request.Url.AbsolutePath
        Console.WriteLine(context.Request.HttpMethod & " " & path & " " & String.Join(", ", fields.Select(Function(f) f.Key & "=" & f.Value)))

        Dim json As New JObject()
        If context.Request.HttpMethod <> "POST" Then
            context.Response.StatusCode = 405
        ElseIf path.EndsWith("/generate_license.php") Then
            json("message") = "NOT FOR SALE"
            json("msg") = "Aucune licence n'est délivrée pour " & Field(fields, "appName") & " à " & Field(fields, "email") & "."
        ElseIf path.EndsWith("/check_license.php") Then
            json("message") = "OK"
            json("is_revoked") = True
        Else
            context.Response.StatusCode = 404
        End If

        Dim body As Byte() = Encoding.UTF8.GetBytes(json.ToString())
        context.Response.ContentType = "application/json; charset=utf-8"
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    Private Function Decode(text As String) As String
        Return Uri.UnescapeDataString(text.Replace("+", " "))
    End Function

    Private Function Field(fields As Dictionary(Of String, String), name As String) As String
        Dim value As String = Nothing
        fields.TryGetValue(name, value)
        Return value
    End Function

End Module
