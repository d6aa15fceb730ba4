Namespace Passwordstate

    ' Hosts and host folders share the Hosts table; TreeViewState puts each node under its parent (0 = the top).
    Public Class Host

        ' The node and the folders above it, Depth counting up from it.
        Private Const Ancestors As String = "WITH RECURSIVE a(HostID, Depth) AS (SELECT CAST(@p0 AS INTEGER), 0 UNION ALL " &
            "SELECT t.ParentHostID, Depth + 1 FROM TreeViewState t JOIN a ON t.HostID = a.HostID WHERE t.ParentHostID <> 0) "

        ' The top-level folder above the parent folder (or the parent itself): HostID, PropagatePermissions.
        Public Shared Function QueryParentFolderPropagatingPermissions(ByVal ParentHostID As String, ByVal IsFolder As Boolean) As DataTable
            Return Database.Query(Ancestors & "SELECT h.HostID, h.PropagatePermissions FROM a JOIN Hosts h ON h.HostID = a.HostID " &
                "WHERE h.IsFolder = @p1 ORDER BY a.Depth DESC LIMIT 1", ParentHostID, IsFolder)
        End Function

        Public Shared Function QueryParentFolderSiteID(ByVal ParentHostID As String, ByVal IsFolder As Boolean) As String
            Return If(Database.Execute("SELECT SiteID FROM Hosts WHERE HostID = @p0 AND IsFolder = @p1", ParentHostID, IsFolder), 0).ToString()
        End Function

        Public Shared Function AddHostFolder(ByVal SiteID As String, ByVal FolderName As String, ByVal Description As String, ByVal PropagatePermissions As Boolean,
                                             ByVal HostsFilter As Boolean, ByVal HostNameMatch As String, ByVal TagMatch As String, ByVal HostTypeMatch As String,
                                             ByVal OperatingSystemMatch As String, ByVal DatabaseServerTypeMatch As String, ByVal Guide As String) As Integer
            Return Database.Execute("INSERT INTO Hosts (IsFolder, SiteID, HostName, Description, PropagatePermissions, HostsFilter, HostNameMatch, TagMatch, " &
                "HostTypeMatch, OperatingSystemMatch, DatabaseServerTypeMatch, Guide) VALUES (1, @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10); " &
                "SELECT last_insert_rowid()", SiteID, FolderName, Description, PropagatePermissions, HostsFilter, HostNameMatch, TagMatch,
                HostTypeMatch, OperatingSystemMatch, DatabaseServerTypeMatch, Guide)
        End Function

        Public Shared Sub CopyFolderPermissions(ByVal FromHostID As String, ByVal ToHostID As Integer)
            Database.Execute("INSERT INTO HostPermissions (HostID, UserID, Permissions) SELECT @p1, UserID, Permissions FROM HostPermissions WHERE HostID = @p0", FromHostID, ToHostID)
        End Sub

        ' The hosts of the site that match every filter given: name and tag contain the matches, host type
        ' (any for "All Host Types"), operating system and database server type in the comma lists.
        Public Shared Function QueryHostsForFolderInclusion(ByVal HostNameMatch As String, ByVal TagMatch As String, ByVal HostType As String,
                                                            ByVal OperatingSystems As String, ByVal DatabaseServerTypes As String, ByVal SiteID As String) As DataTable
            Return Database.Query("SELECT HostID FROM Hosts WHERE IsFolder = 0 AND SiteID = @p5 " &
                "AND (@p0 = '' OR HostName LIKE '%' || @p0 || '%') AND (@p1 = '' OR Tag LIKE '%' || @p1 || '%') " &
                "AND (@p2 = 'All Host Types' OR HostTypeID IN (SELECT HostTypeID FROM HostTypes WHERE HostType = @p2)) " &
                "AND (@p3 = '' OR instr(',' || @p3 || ',', ',' || OperatingSystem || ',') > 0) " &
                "AND (@p4 = '' OR instr(',' || @p4 || ',', ',' || DatabaseServerType || ',') > 0)",
                HostNameMatch, TagMatch, HostType, OperatingSystems, DatabaseServerTypes, SiteID)
        End Function

        Public Shared Sub AddTreeViewStateRecord(ByVal HostID As Integer, ByVal ParentHostID As String)
            Database.Execute("INSERT INTO TreeViewState (HostID, ParentHostID, Expanded) VALUES (@p0, @p1, 0)", HostID, ParentHostID)
        End Sub

        Public Shared Sub UpdateTreeViewExpandStatus(ByVal HostID As Integer, ByVal Expanded As Boolean)
            Database.Execute("UPDATE TreeViewState SET Expanded = @p1 WHERE HostID = @p0", HostID, Expanded)
        End Sub

        ' Stores the folder's path: the names of the folders from the top-level one down to it.
        Public Shared Sub UpdateTreePath(ByVal HostID As Integer)
            Database.Execute(Ancestors & "UPDATE Hosts SET TreePath = (SELECT group_concat(HostName, '\') FROM " &
                "(SELECT h.HostName FROM a JOIN Hosts h ON h.HostID = a.HostID ORDER BY a.Depth DESC)) WHERE HostID = @p0", HostID)
        End Sub

    End Class

End Namespace
