Namespace Passwordstate

    Public Class OperatingSystem

        ' The operating systems of one host type, or of all when HostTypeID is blank, ordered by name.
        Public Shared Function QueryOperatingSystems(ByVal HostTypeID As String, ByVal Filter As String) As DataTable
            Return Database.Query("SELECT OperatingSystem FROM OperatingSystems WHERE @p0 = '' OR HostTypeID = @p0 ORDER BY OperatingSystem", HostTypeID)
        End Function

    End Class

End Namespace
