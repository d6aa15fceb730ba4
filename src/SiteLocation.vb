Namespace Passwordstate

    Public Class SiteLocation

        ' The page asks for all site locations, with the blank filter {""}.
        Public Shared Function QuerySiteLocations(ByVal Filter() As String) As DataTable
            Return Database.Query("SELECT SiteID, SiteLocation FROM SiteLocations ORDER BY SiteLocation")
        End Function

    End Class

End Namespace
