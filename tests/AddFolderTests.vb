' Each job of the add-folder page, run over HTTP against the site that ./start serves.
Public Class AddFolderTests

    ''' <summary>
    ''' Every Site shares one static HttpClient and so one cookie jar, so all tests and all windows
    ''' run in the same server session.
    ''' </summary>
    Private ReadOnly Page As New Site()
    ''' <summary>
    ''' Eight hex digits of a new GUID keep the names that one test adds apart from rows that other
    ''' tests or runs left in the shared database.
    ''' </summary>
    Private ReadOnly Unique As String = Guid.NewGuid().ToString("N").Substring(0, 8)

    <Fact>
    Public Sub OpensAtTopLevelWithTheListsFromTheDatabase()
        Dim siteID = Site.Sql("INSERT INTO SiteLocations (SiteLocation) VALUES ('Site " & Unique & "'); SELECT last_insert_rowid();")
        Page.Open("0")
        Assert.Contains(".stLink2_Disabled", Page.Html)
        ' At the top level (HostID 0), Internal with SiteID 0 must be the selected site.
        Assert.Matches("<select id=""Sites"" name=""Sites"">\s*<option value=""0"" selected=""selected"">Internal</option>", Page.Html)
        Assert.Contains("<option value=""" & siteID & """>Site " & Unique & "</option>", Page.Html)
        Assert.Matches("<option value="""" selected=""selected"">All Host Types</option><option value=""1"">Linux</option>", Page.Html)
        ' Exactly one option may have the value Other, so it must not appear twice.
        Assert.Single(Regex.Matches(Page.Html, "value=""Other"""))
        Assert.Contains("value=""PostgreSQL""", Page.Html)
        ' With the hosts filter off, every filter field renders disabled.
        For Each id In {"HostNameMatch", "TagMatch", "HostTypes", "OperatingSystems", "DatabaseServerType"}
            Assert.Contains("disabled=""disabled""", Page.Tag(id))
        Next
    End Sub

    <Fact>
    Public Sub UnderAFolderInheritsTheTopLevelPropagationAndTheParentSite()
        Dim siteID = Site.Sql("INSERT INTO SiteLocations (SiteLocation) VALUES ('Site " & Unique & "'); SELECT last_insert_rowid();")
        ' Top (site 0, propagating) holds Parent on the new site. The ancestors of Parent are
        ' Parent at depth 0 and Top at depth 1, so the deepest folder, Top, supplies the
        ' propagation flag, and Parent supplies the site.
        Page.Open(Site.Folder(Site.Folder("0", "Top", "0", 1), "Parent", siteID))
        Assert.Contains("checked=""checked""", Page.Tag("PropagatePermissions"))
        Assert.Contains("disabled=""disabled""", Page.Tag("PropagatePermissions"))
        Assert.Contains("This Folder is inheriting permissions from a Parent Folder", Page.Html)
        Assert.Contains("disabled=""disabled""", Page.Tag("Sites"))
        Assert.Contains("title=""You cannot change the Site Location", Page.Tag("Sites"))
        Assert.Contains("<option value=""" & siteID & """ selected=""selected"">", Page.Html)

        ' The same shape, but Top does not propagate and the site is 0, so nothing is inherited or
        ' locked.
        Page.Open(Site.Folder(Site.Folder("0", "Top"), "Parent"))
        Assert.DoesNotContain("checked", Page.Tag("PropagatePermissions"))
        Assert.DoesNotContain("disabled", Page.Tag("Sites"))
    End Sub

    <Fact>
    Public Sub TheHostsFilterEnablesAndDisablesTheFilterFields()
        Page.Open("0")
        ' Sending HostsFilter=on acts as a ticked box. The next post leaves the field out, as a
        ' browser does for an unticked box.
        Page.Post("HostsFilter", "", "HostsFilter", "on")
        Assert.DoesNotContain("disabled", Page.Tag("HostNameMatch"))
        Assert.DoesNotContain("disabled", Page.Tag("OperatingSystems"))
        Page.Post("HostsFilter", "")
        Assert.Contains("disabled", Page.Tag("HostNameMatch"))
        Assert.Contains("disabled", Page.Tag("OperatingSystems"))
    End Sub

    <Fact>
    Public Sub AHostTypeReloadsItsOperatingSystems()
        Page.Open("0")
        Page.Post("HostsFilter", "", "HostsFilter", "on")
        Page.Post("HostTypes", "", "HostsFilter", "on", "HostTypes", "2")
        Assert.Contains("<option value=""2"" selected=""selected"">Windows</option>", Page.Html)
        Assert.Contains("value=""Windows 11""", Page.Html)
        Assert.DoesNotContain("value=""Debian""", Page.Html)
    End Sub

    <Fact>
    Public Sub SaveStoresTheFolderWithItsMatchingHostsUnderItsParent()
        Dim top = Site.Folder("0", "Top " & Unique, 0, 1)
        Dim parent = Site.Folder(top, "Parent")
        ' Grants alice Modify on parent and seeds eight hosts. Only web{Unique} passes every
        ' filter: db fails the name, web2 the tag, web3 the type, web4 the system, web5 the
        ' database, web6 the site, and web7 is a folder.
        Site.Sql(String.Format("INSERT INTO HostPermissions VALUES ({1}, 'alice', 'Modify'); INSERT INTO Hosts (IsFolder, SiteID, HostName, Tag, " &
            "HostTypeID, OperatingSystem, DatabaseServerType) VALUES (0, 0, 'web{0}', 'prod', 1, 'Debian', 'MySQL'), (0, 0, 'db{0}', 'prod', 1, " &
            "'Debian', 'MySQL'), (0, 0, 'web{0}2', 'test', 1, 'Debian', 'MySQL'), (0, 0, 'web{0}3', 'prod', 2, 'Debian', 'MySQL'), (0, 0, 'web{0}4', " &
            "'prod', 1, 'Ubuntu', 'MySQL'), (0, 0, 'web{0}5', 'prod', 1, 'Debian', 'Oracle'), (0, 1, 'web{0}6', 'prod', 1, 'Debian', 'MySQL'), " &
            "(1, 0, 'web{0}7', 'prod', 1, 'Debian', 'MySQL');", Unique, parent))
        Page.Open(parent)
        Call New Site().Open(top) ' a second window of the same session, for another parent
        Page.Post("HostsFilter", "", "HostsFilter", "on")
        Page.Post("HostTypes", "", "HostsFilter", "on", "HostTypes", "1")
        ' Argument 1 switches to the second tab, so the first tab's fields must be posted with it.
        Page.Post("RadTabStrip1", "1", "HostsFilter", "on", "HostTypes", "1", "FolderName", "New", "Description", "Desc",
                  "HostNameMatch", "WEB" & Unique, "TagMatch", "pro", "OperatingSystems", "Debian", "OperatingSystems", "Other", "DatabaseServerType", "MySQL")
        Assert.Contains("<textarea", Page.Tag("RadEditor1"))
        ' Only the active view is rendered, so the first tab's fields are gone from the page.
        Assert.DoesNotContain("id=""FolderName""", Page.Html)
        Dim id = Regex.Match(Page.Post("SaveButton", "", "RadEditor1", "<p>Guide</p>"), "FolderSaved\((\d+), 'True'\);").Groups(1).Value
        ' sqlite3 joins the columns with "|". The site and the propagation come from Parent and
        ' Top, host type 1 is stored by its name Linux, the systems are joined with a comma, and
        ' TreePath runs from Top down.
        Assert.Equal("0|New|Desc|1|1|WEB" & Unique & "|pro|Linux|Debian,Other|MySQL|<p>Guide</p>|Top " & Unique & "\Parent\New",
            Site.Sql("SELECT SiteID, HostName, Description, PropagatePermissions, HostsFilter, HostNameMatch, TagMatch, HostTypeMatch, " &
                "OperatingSystemMatch, DatabaseServerTypeMatch, Guide, TreePath FROM Hosts WHERE HostID = " & id))
        Assert.Equal("alice|Modify", Site.Sql("SELECT UserID, Permissions FROM HostPermissions WHERE HostID = " & id))
        Assert.Equal(parent & "|1", Site.Sql("SELECT ParentHostID, Expanded FROM TreeViewState WHERE HostID = " & id))
        ' A single expected line means that exactly one host was put under the new folder.
        Assert.Equal("web" & Unique, Site.Sql("SELECT HostName FROM Hosts JOIN TreeViewState USING (HostID) WHERE ParentHostID = " & id))
    End Sub

    <Fact>
    Public Sub SaveAndAddStoresATopLevelFolderAndKeepsTheFormOpen()
        Page.Open("0")
        ' Save-and-add reports False as the second argument of FolderSaved, where Save reports
        ' True.
        Dim id = Regex.Match(Page.Post("SaveAddButton", "", "FolderName", "Top " & Unique, "Sites", "0"), "FolderSaved\((\d+), 'False'\);").Groups(1).Value
        ' A top-level folder has ParentHostID 0, so its ancestor walk holds only itself and its
        ' TreePath is just its name.
        Assert.Equal("Top " & Unique & "|0|0|0|All Host Types|Top " & Unique,
            Site.Sql("SELECT HostName, PropagatePermissions, ParentHostID, HostsFilter, HostTypeMatch, TreePath FROM Hosts JOIN TreeViewState USING (HostID) WHERE HostID = " & id))
    End Sub

    <Fact>
    Public Sub TheFolderNameIsRequiredInTheBrowser()
        Page.Open("0")
        ' The check is client-side script that the validators emit, so no post is needed to see
        ' it.
        Assert.Contains("RequiredFieldValidator1.controltovalidate = ""FolderName"";", Page.Html)
        Assert.Contains("RequiredFieldValidator1.errormessage = ""Please enter a Folder Name."";", Page.Html)
        Assert.Contains("Page_ValidationSummaries =  new Array(document.getElementById ('ValidationSummary1'))", Page.Html)
    End Sub

    <Fact>
    Public Sub APassiveNodeDisablesBothSaveLinks()
        Dim config = Site.Root & "/src/Web.config"
        Dim original = IO.File.ReadAllText(config)
        Try
            IO.File.WriteAllText(config, original.Replace("key=""PassiveNode"" value=""False""", "key=""PassiveNode"" value=""True"""))
            ' Gives the server time to pick up the changed Web.config before the request, and
            ' again after the file is restored.
            Threading.Thread.Sleep(3000)
            Page.Open("0")
            ' A disabled link button renders with no href and with the aspNetDisabled class.
            Assert.Equal("<a id=""SaveButton"" class=""aspNetDisabled stLink2_Disabled"">", Page.Tag("SaveButton"))
            Assert.Equal("<a id=""SaveAddButton"" class=""aspNetDisabled stLink2_Disabled"">", Page.Tag("SaveAddButton"))
        Finally
            IO.File.WriteAllText(config, original)
            Threading.Thread.Sleep(3000)
        End Try
    End Sub

    <Fact>
    Public Sub CancelClosesTheWindowWithoutAPostback()
        Page.Open("0")
        Assert.Contains("onclick=""window.close(); return false;""", Page.Tag("CancelButton"))
    End Sub

    <Fact>
    Public Sub NoHostTypesSendsTheUserToRecordNotFound()
        ' Moves the host types into a side table and puts them back afterwards, so that later
        ' tests still find them.
        Site.Sql("CREATE TABLE SavedHostTypes AS SELECT * FROM HostTypes; DELETE FROM HostTypes;")
        Try
            ' HttpClient follows the redirect, so the final request URI is the error page.
            Assert.Equal("/error/recordnotfound.aspx", Page.Open("0").RequestMessage.RequestUri.AbsolutePath)
        Finally
            Site.Sql("INSERT INTO HostTypes SELECT * FROM SavedHostTypes; DROP TABLE SavedHostTypes;")
        End Try
    End Sub

End Class
