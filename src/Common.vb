Imports System.Configuration
Imports System.Web

Namespace Passwordstate

    Public Class Common

        ' Sets the session's status for the page at PageURL: whether this node is passive (read-only).
        Public Shared Sub QuerySessionStatus(ByVal PageURL As String)
            HttpContext.Current.Session("PassiveNode") = CBool(ConfigurationManager.AppSettings("PassiveNode"))
        End Sub

        Public Shared Function ReturnCSSStyling() As String
            Return "<style>body { font: 13px Arial, sans-serif; } .stLink2, .stLink2_Disabled { padding: 4px 10px; background: #2a6ebb; " &
                "color: #fff; text-decoration: none; } .stLink2_Disabled { background: #ccc; } .rtsSelected { font-weight: bold; }</style>"
        End Function

    End Class

End Namespace
