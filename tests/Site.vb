' Drives the page that ./start serves the way a browser does, and reads and seeds its SQLite database.
Public Class Site

    Public Shared ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    Private Shared ReadOnly Client As New HttpClient()
    Private Url As String
    Public Html As String

    Shared Sub New()
        Client.DefaultRequestHeaders.Add("User-Agent", "Mozilla/5.0 (X11; Linux x86_64) Chrome/120.0 Safari/537.36")
    End Sub

    Public Shared Function Sql(ByVal query As String) As String
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", "-cmd "".timeout 5000"" " & Root & "/src/App_Data/app.db") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        p.StandardInput.Write(query)
        p.StandardInput.Close()
        Sql = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
    End Function

    ' Adds a folder (Site, Name, Propagate) under Parent and returns its HostID.
    Public Shared Function Folder(ByVal Parent As String, ByVal Name As String, Optional ByVal SiteID As String = "0", Optional ByVal Propagate As Integer = 0) As String
        Return Sql(String.Format("INSERT INTO Hosts (IsFolder, SiteID, HostName, PropagatePermissions) VALUES (1, {0}, '{1}', {2}); " &
            "INSERT INTO TreeViewState VALUES (last_insert_rowid(), {3}, 0); SELECT max(HostID) FROM Hosts;", SiteID, Name, Propagate, Parent))
    End Function

    Public Function Open(ByVal HostID As String) As HttpResponseMessage
        Url = "http://127.0.0.1:8080/addfolder.aspx?HostID=" & HostID
        Open = Client.GetAsync(Url).Result
        Html = Open.Content.ReadAsStringAsync().Result
    End Function

    ' Posts the form back as __doPostBack(Target, Argument) does, with the hidden fields and the given fields.
    Public Function Post(ByVal Target As String, ByVal Argument As String, ByVal ParamArray Fields() As String) As String
        Dim form As New List(Of String)(Fields) From {"__EVENTTARGET", Target, "__EVENTARGUMENT", Argument}
        For Each m As Match In Regex.Matches(Html, "type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]+)""")
            form.AddRange({m.Groups(1).Value, m.Groups(2).Value})
        Next
        Dim body = String.Join("&", Enumerable.Range(0, form.Count \ 2).Select(Function(i) form(2 * i) & "=" & Uri.EscapeDataString(form(2 * i + 1))))
        Html = Client.PostAsync(Url, New StringContent(body, Text.Encoding.UTF8, "application/x-www-form-urlencoded")).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ' The opening tag of the element with this id.
    Public Function Tag(ByVal Id As String) As String
        Return Regex.Match(Html, "<[^>]* id=""" & Id & """[^>]*>").Value
    End Function

End Class
