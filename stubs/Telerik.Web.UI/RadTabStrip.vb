' Stand-in for the commercial Telerik tab strip and multi-page: each tab is a link that posts
' back and shows its page view (a plain ASP.NET View) in the multi-page named by MultiPageID.
Namespace Telerik.Web.UI

    Public Class RadTab
        Public Property Text As String
    End Class

    <ParseChildren(True)>
    Public Class RadTabStrip
        Inherits WebControl
        Implements IPostBackEventHandler

        Public Property MultiPageID As String
        Public ReadOnly Property Tabs As New List(Of RadTab)

        Public Property SelectedIndex As Integer
            Get
                Return If(ViewState("SelectedIndex"), 0)
            End Get
            Set(value As Integer)
                ViewState("SelectedIndex") = value
            End Set
        End Property

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For i = 0 To Tabs.Count - 1
                writer.Write("<a href=""{0}""{1}>{2}</a> ", Page.ClientScript.GetPostBackClientHyperlink(Me, i.ToString()),
                             If(i = SelectedIndex, " class=""rtsSelected""", ""), Tabs(i).Text)
            Next
        End Sub

        ''' <summary>
        ''' This stub raises no server event for the click, unlike Telerik's RadTabStrip, which
        ''' raises TabClick.
        ''' </summary>
        Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            SelectedIndex = eventArgument
            CType(NamingContainer.FindControl(MultiPageID), RadMultiPage).SelectedIndex = SelectedIndex
        End Sub

    End Class

    Public Class RadMultiPage
        Inherits MultiView

        Public Property SelectedIndex As Integer
            Get
                Return ActiveViewIndex
            End Get
            Set(value As Integer)
                ActiveViewIndex = value
            End Set
        End Property

    End Class

    Public Class RadPageView
        Inherits View
    End Class

End Namespace
