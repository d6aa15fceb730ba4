' Stand-in for the commercial Telerik rich-text editor: a plain <textarea> whose Content
' is kept in view state and read back from the post.
Imports System.Web

Namespace Telerik.Web.UI

    Public Class RadEditor
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Property Content As String
            Get
                Return If(ViewState("Content"), "")
            End Get
            Set(value As String)
                ViewState("Content") = value
            End Set
        End Property

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Textarea
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            MyBase.AddAttributesToRender(writer)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            writer.Write(HttpUtility.HtmlEncode(Content))
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            ' The posted text is stored exactly as it arrives, with none of the content filters
            ' that Telerik's editor applies to its content by default.
            Content = postCollection(postDataKey)
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

    End Class

End Namespace
