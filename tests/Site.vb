''' <summary>
''' The site as a user starts it: the README's command (serve.sh) on a free loopback port, from no
''' WishList.bin.
''' </summary>
Public Class Site
    Implements IDisposable

    Private ReadOnly Root As String = FindRoot(AppContext.BaseDirectory)
    Public ReadOnly WishListFile As String = IO.Path.Combine(Root, "src", "WishList.bin")
    Private Server As Process
    Public Url As String

    Public Sub New()
        IO.File.Delete(WishListFile)
        Start()
    End Sub

    Private Shared Function FindRoot(dir As String) As String
        Do Until IO.File.Exists(IO.Path.Combine(dir, "serve.sh"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Return dir
    End Function

    Public Sub Start()
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Url = $"http://127.0.0.1:{port}/WebForm1.aspx"
        Dim info As New ProcessStartInfo("bash", IO.Path.Combine(Root, "serve.sh"))
        info.Environment("PORT") = port.ToString()
        Server = Process.Start(info)
        Using client As New HttpClient()
            For i = 1 To 600
                Try
                    If client.GetAsync(Url).Result.IsSuccessStatusCode Then Return
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
        Throw New TimeoutException(Url)
    End Sub

    Public Sub [Stop]()
        Process.Start("kill", Server.Id.ToString()).WaitForExit()
        Server.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub
End Class

''' <summary>
''' The page as one user's browser holds it, on its own connection: each post carries back the
''' hidden fields and the list boxes' selected items of the last page.
''' </summary>
Public Class Page
    Private ReadOnly Client As New HttpClient()
    Private ReadOnly Url As String
    Public Html As String

    Public Sub New(url As String)
        Me.Url = url
        Html = Client.GetStringAsync(url).Result
    End Sub

    ''' <summary>Posts the form with the given name and value pairs.</summary>
    Public Sub Post(ParamArray fields() As String)
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""([^""]*)"".*?</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(m.Value, "<option selected=""selected"" value=""([^""]*)""")
            If selected.Success Then form(m.Groups(1).Value) = selected.Groups(1).Value
        Next
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Html = Client.PostAsync(Url, New FormUrlEncodedContent(form)).Result.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Sub

    Public Sub Add(name As String, serialNumber As String)
        Post("txtProductName", name, "txtProductSN", serialNumber, "cmdEnter", "Enter")
    End Sub

    ''' <summary>Picks a wish as a browser does: only a list that posts back on a change posts.</summary>
    Public Sub Pick(serialNumber As String)
        Assert.Matches("<select name=""lstWishList"" onchange=""[^""]*__doPostBack", Html)
        Post("__EVENTTARGET", "lstWishList", "lstWishList", serialNumber)
    End Sub

    ''' <summary>The texts of a list box's items.</summary>
    Public Function List(id As String) As String()
        Dim box = Regex.Match(Html, $"<select name=""{id}"".*?</select>", RegexOptions.Singleline).Value
        Return Regex.Matches(box, ">([^<]*)</option>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The value of a text box.</summary>
    Public Function Text(id As String) As String
        Dim box = Regex.Match(Html, $"<input [^>]*name=""{id}""[^>]*>").Value
        Return Regex.Match(box, "value=""([^""]*)""").Groups(1).Value
    End Function

    Public Function Summary() As String
        Return Regex.Match(Html, "<div id=""vsMain""[^>]*>(.*?)</div>", RegexOptions.Singleline).Groups(1).Value
    End Function
End Class
