Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI

Partial Public Class hosts_addfolder
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' On first load only, this fills the Site, host type and operating system lists, records the
    ''' parent folder from the HostID query string, and decides whether the new folder inherits the
    ''' parent's permissions and site. Postbacks skip all of it, so the lists keep what ViewState
    ''' holds.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
            litHead.Text = Environment.NewLine + Passwordstate.Common.ReturnCSSStyling()

            Dim TopLevelFolder As Boolean = False
            ' InheritingPermissions is kept in ViewState so that AddNewFolder, on a later
            ' postback, can tell whether to copy the parent's permissions.
            ViewState("InheritingPermissions") = False
            QuerySites()
            QueryHostTypes()
            QueryOperatingSystems("")

            ' if there is a ParentHostID, query the permssion propagation settings
            ViewState("ParentHostID") = Request.QueryString("HostID")

            ' A HostID of "0" marks a folder created at the top of the tree; any other value is
            ' treated as a parent folder ID.
            If ViewState("ParentHostID") = "0" Then TopLevelFolder = True

            If TopLevelFolder = False Then

                ' Any non-root folder is first marked as inheriting; the loop below may overwrite
                ' this with the parent's own PropagatePermissions value.
                ViewState("InheritingPermissions") = True

                Dim dt_PropagationSettings As DataTable
                dt_PropagationSettings = Passwordstate.Host.QueryParentFolderPropagatingPermissions(ViewState("ParentHostID"), True)

                If dt_PropagationSettings.Rows.Count = 0 Then
                    ' DO NOTHING AS CONFUSES USERS
                Else
                    ' Each row overwrites InheritingPermissions and TopLevelFolderID, so with
                    ' several rows the last one wins. When a row says "True", the checkbox is
                    ' locked on so the user cannot turn inheritance off.
                    For Each _dr As DataRow In dt_PropagationSettings.Rows
                        ViewState("InheritingPermissions") = _dr("PropagatePermissions")
                        Session("TopLevelFolderID") = _dr("HostID")

                        If ViewState("InheritingPermissions") = "True" Then
                            PropagatePermissions.Checked = True
                            PropagatePermissions.Enabled = False
                            PropagatePermissions.ToolTip = "This Folder is inheriting permissions from a Parent Folder"
                        End If
                    Next
                End If
                dt_PropagationSettings.Dispose()

                ' Need to set the parent folder Site ID, if the parent folder has the site ID filled in
                Dim _ReturnedSiteID As String = ""
                ' A returned "0" matches the Internal entry that QuerySites adds, so only a parent
                ' set to a real site forces and locks the Site choice.
                _ReturnedSiteID = Passwordstate.Host.QueryParentFolderSiteID(ViewState("ParentHostID"), True)

                If _ReturnedSiteID <> "0" Then
                    Sites.SelectedValue = _ReturnedSiteID
                    Sites.Enabled = False
                    Sites.ToolTip = "You cannot change the Site Location, as the Parent Folder already has the Site Location set."
                End If

            End If

            ' The filter inputs start disabled; HostsFilter_CheckedChanged enables them only while
            ' the host filter box is ticked.
            HostNameMatch.Enabled = False
            TagMatch.Enabled = False
            HostTypes.Enabled = False
            OperatingSystems.Enabled = False
            DatabaseServerType.Enabled = False

            ' On a passive node both save buttons are disabled and lose their client click script,
            ' so no folder can be added from this page.
            If Session("PassiveNode") = True Then

                SaveButton.Enabled = False
                SaveButton.OnClientClick = Nothing
                SaveButton.CssClass = "stLink2_Disabled"

                SaveAddButton.Enabled = False
                SaveAddButton.OnClientClick = Nothing
                SaveAddButton.CssClass = "stLink2_Disabled"

            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds each site location in row order, then puts an Internal entry with value "0" at index 0
    ''' and selects it as the default.
    ''' </summary>
    Sub QuerySites()

        Dim dt_Sites As DataTable
        Dim rcbItem As RadComboBoxItem
        dt_Sites = Passwordstate.SiteLocation.QuerySiteLocations({""})

        Dim j As Integer = 0

        For Each _dr As DataRow In dt_Sites.Rows
            rcbItem = New RadComboBoxItem
            rcbItem.Text = _dr("SiteLocation").ToString()
            rcbItem.Value = _dr("SiteID")
            Sites.Items.Insert(j, rcbItem)
            j = j + 1
        Next

        rcbItem = New RadComboBoxItem
        rcbItem.Text = "Internal"
        rcbItem.Value = "0"
        rcbItem.Selected = True
        ' Inserting at 0 after the loop pushes the rows down by one. For example, two sites end up
        ' at indexes 1 and 2, behind Internal.
        Sites.Items.Insert(0, rcbItem)

        Sites.DataBind()

        dt_Sites.Dispose()

    End Sub

    ''' <summary>
    ''' Loads all host types, with the type ID as each item's value. With no rows, the page and
    ''' method name are stored in Session and the request goes to the record-not-found page.
    ''' </summary>
    Sub QueryHostTypes()

        Dim rcbItem As RadComboBoxItem
        Dim j As Integer = 0

        Dim dt_hosttypes As DataTable

        dt_hosttypes = Passwordstate.HostType.QueryHostTypes({""})

        If dt_hosttypes.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod.Name
            ' Passing False to Redirect does not end the response, so the code below still runs
            ' and still adds the "All Host Types" entry.
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else

            For Each _dr As DataRow In dt_hosttypes.Rows
                rcbItem = New RadComboBoxItem
                rcbItem.Text = _dr("HostType").ToString()
                rcbItem.Value = _dr("HostTypeID").ToString()
                HostTypes.Items.Insert(j, rcbItem)
                j = j + 1
            Next

        End If

        dt_hosttypes.Dispose()

        ' The "All Host Types" entry has an empty value, which QueryOperatingSystems takes to mean
        ' every host type.
        rcbItem = New RadComboBoxItem
        rcbItem.Text = "All Host Types"
        rcbItem.Value = ""
        rcbItem.Selected = True
        HostTypes.Items.Insert(0, rcbItem)

    End Sub

    ''' <summary>
    ''' Rebuilds the list for one host type ID, or for all types when the ID is empty. The list is
    ''' cleared first because this also runs on every host type change.
    ''' </summary>
    Sub QueryOperatingSystems(ByVal HostTypeID As String)

        ' This method is also called from the Ajax callback method

        Dim rcbItem As RadComboBoxItem
        Dim j As Integer = 0

        Dim dt_OperatingSystems As DataTable
        Dim LastRecord As String = ""

        OperatingSystems.Items.Clear()

        dt_OperatingSystems = Passwordstate.OperatingSystem.QueryOperatingSystems(HostTypeID, "")

        ' Only an empty result for all host types counts as missing data; an empty result for a
        ' single type just leaves the list empty.
        If dt_OperatingSystems.Rows.Count = 0 And HostTypeID = "" Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod.Name
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else

            For Each _dr As DataRow In dt_OperatingSystems.Rows

                ' Adjacent rows with the same name become one item, so rows A, A, B give items A
                ' and B. The name serves as both text and value, so AddNewFolder saves names.
                If LastRecord <> _dr("OperatingSystem").ToString() Then
                    rcbItem = New RadComboBoxItem
                    rcbItem.Text = _dr("OperatingSystem").ToString()
                    rcbItem.Value = _dr("OperatingSystem").ToString()
                    OperatingSystems.Items.Insert(j, rcbItem)
                    j = j + 1
                End If

                LastRecord = _dr("OperatingSystem").ToString()

            Next

        End If

        dt_OperatingSystems.Dispose()

    End Sub

    Protected Sub HostTypes_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles HostTypes.SelectedIndexChanged

        ' Both branches pass the selected value through, since an empty value already means all
        ' host types.
        If HostTypes.SelectedValue = "" Then
            QueryOperatingSystems("")
        Else
            QueryOperatingSystems(HostTypes.SelectedValue)
        End If

    End Sub

    ''' <summary>
    ''' Both save buttons work the same way and differ only in the second argument to the
    ''' client-side FolderSaved call. The ID in that call comes from Session("HostID"), which
    ''' AddNewFolder has just set.
    ''' </summary>
    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click

        AddNewFolder()

        Dim script As String

        script = "FolderSaved(" & Session("HostID") & ", 'True');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", script, True)

    End Sub

    Protected Sub SaveAddButton_Click(sender As Object, e As EventArgs) Handles SaveAddButton.Click

        AddNewFolder()

        Dim script As String

        script = "FolderSaved(" & Session("HostID") & ", 'False');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", script, True)

    End Sub

    ''' <summary>
    ''' Saves the folder, then copies parent permissions if inheriting, links hosts that match the
    ''' filter, places the folder under its parent and expands it, stores its ID in Session, and
    ''' finally refreshes its tree path.
    ''' </summary>
    Sub AddNewFolder()

        Dim OperatingSystemsSelected As String = ""
        Dim DatabaseServerTypeSelected As String = ""

        ' Checked items are joined with commas: checking X and Y gives "X,Y," and then "X,Y" after
        ' the trim. With nothing checked, the result is an empty string.
        For Each _Item As RadComboBoxItem In OperatingSystems.CheckedItems
            OperatingSystemsSelected = OperatingSystemsSelected & _Item.Value & ","
        Next

        For Each _Item As RadComboBoxItem In DatabaseServerType.CheckedItems
            DatabaseServerTypeSelected = DatabaseServerTypeSelected & _Item.Value & ","
        Next

        OperatingSystemsSelected = OperatingSystemsSelected.TrimEnd(",")
        DatabaseServerTypeSelected = DatabaseServerTypeSelected.TrimEnd(",")

        ' The host type is passed by its display text, not its ID, so with no type chosen the
        ' literal text "All Host Types" is sent.
        Dim _HostID As Integer = Passwordstate.Host.AddHostFolder(Sites.SelectedValue, FolderName.Text, Description.Text, PropagatePermissions.Checked, HostsFilter.Checked, HostNameMatch.Text, TagMatch.Text, HostTypes.SelectedItem.Text, OperatingSystemsSelected, DatabaseServerTypeSelected, RadEditor1.Content)

        ' if no ParentHostID, then we are adding a new root node, so set the permissions, otherwise inherit from parent
        If ViewState("InheritingPermissions") = True Then
            Passwordstate.Host.CopyFolderPermissions(ViewState("ParentHostID"), _HostID)
        End If

        If HostsFilter.Checked Then

            Dim dt_MatchingHosts As DataTable
            ' The same filter values saved with the folder select the existing hosts, and each
            ' match gets a tree record with the new folder as its parent.
            dt_MatchingHosts = Passwordstate.Host.QueryHostsForFolderInclusion(HostNameMatch.Text, TagMatch.Text, HostTypes.SelectedItem.Text, OperatingSystemsSelected, DatabaseServerTypeSelected, Sites.SelectedValue)

            For Each _dr As DataRow In dt_MatchingHosts.Rows
                Passwordstate.Host.AddTreeViewStateRecord(_dr("HostID"), _HostID)
            Next

            dt_MatchingHosts.Dispose()

        End If

        ' The folder's own tree record takes its parent ID from ViewState, which is "0" for a
        ' top-level folder.
        Passwordstate.Host.AddTreeViewStateRecord(_HostID, ViewState("ParentHostID"))
        Passwordstate.Host.UpdateTreeViewExpandStatus(_HostID, True)

        Session("HostID") = _HostID
        Session("FolderHostID") = _HostID

        Passwordstate.Host.UpdateTreePath(_HostID)

    End Sub

    ''' <summary>
    ''' Switches all five filter inputs on or off together, following the HostsFilter checkbox.
    ''' </summary>
    Private Sub HostsFilter_CheckedChanged(sender As Object, e As System.EventArgs) Handles HostsFilter.CheckedChanged

        If HostsFilter.Checked Then
            HostNameMatch.Enabled = True
            TagMatch.Enabled = True
            HostTypes.Enabled = True
            OperatingSystems.Enabled = True
            DatabaseServerType.Enabled = True
        Else
            HostNameMatch.Enabled = False
            TagMatch.Enabled = False
            HostTypes.Enabled = False
            OperatingSystems.Enabled = False
            DatabaseServerType.Enabled = False
        End If

    End Sub

End Class
