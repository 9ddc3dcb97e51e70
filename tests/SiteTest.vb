''' <summary>
''' Starts a Mono FastCGI server for src and nginx, polls Default.aspx, then checks the returned
''' HTML. The head must hold the start-page description tag, and in the form the script start-up
''' call, first content, header and second content must appear in that order. Both processes are
''' killed afterwards, pass or fail.
''' </summary>
Public Class SiteTest
    <Fact>
    Public Sub StartPageIsShownInsideTheMasterPage()
        ' Four levels above the build output is the folder holding src and nginx.conf.
        Dim root = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
        Dim fastCgi = Process.Start("fastcgi-mono-server4", $"/applications=/:{root}/src /socket=tcp:127.0.0.1:9000")
        Dim nginx = Process.Start("nginx", $"-c {root}/nginx.conf")
        Try
            Dim page As String = Nothing
            Using client As New HttpClient With {.Timeout = TimeSpan.FromSeconds(5)}
                ' Polls once a second, up to 60 tries, while the servers start.
                For attempt = 1 To 60
                    Try
                        Dim response = client.GetAsync("http://127.0.0.1:8080/Default.aspx").Result
                        If response.IsSuccessStatusCode Then page = response.Content.ReadAsStringAsync().Result : Exit For
                    Catch ex As AggregateException
                    End Try
                    Threading.Thread.Sleep(1000)
                Next
            End Using
            Assert.NotNull(page)
            Dim head = page.Substring(0, page.IndexOf("</head>"))
            Assert.Contains("<meta name=""description"" content=""Start page"" />", head.Substring(head.IndexOf("<head")))
            Dim form = page.Substring(page.IndexOf("<form"))
            Dim positions = {"PageRequestManager._initialize('ctl00$ScriptManager1'", "<p>First content</p>",
                             "<h1 id=""ctl00_HeaderText"">", "<p>Second content</p>"}.Select(Function(s) form.IndexOf(s)).ToArray()
            Assert.True(positions(0) >= 0, "ScriptManager1's start-up script is missing")
            Assert.Equal(positions.OrderBy(Function(p) p), positions)
        Finally
            fastCgi.Kill(True)
            nginx.Kill(True)
        End Try
    End Sub
End Class
