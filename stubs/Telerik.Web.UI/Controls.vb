' Stand-ins for the commercial Telerik page plumbing: the script manager is ASP.NET's own,
' and there is no Ajax: the Ajax manager and panel leave the page to plain postbacks.
Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadAjaxManager
        Inherits Control
    End Class

    Public Class RadAjaxPanel
        Inherits Panel
    End Class

End Namespace
