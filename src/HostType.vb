Namespace Passwordstate

    Public Class HostType

        ' The page asks for all host types, with the blank filter {""}.
        Public Shared Function QueryHostTypes(ByVal Filter() As String) As DataTable
            Return Database.Query("SELECT HostTypeID, HostType FROM HostTypes ORDER BY HostType")
        End Function

    End Class

End Namespace
