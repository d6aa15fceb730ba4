' Stand-in for the commercial Telerik RadComboBox: a plain <select>, or a list of check boxes
' when CheckBoxes is set; items are kept in view state and selection is read from the post.
Imports System.Web

Namespace Telerik.Web.UI

    Public Class RadComboBoxItem
        Public Property Text As String
        Public Property Value As String
        Public Property Selected As Boolean
        Public Property Checked As Boolean
    End Class

    ''' <summary>
    ''' These event args carry no values in this stub, unlike Telerik's
    ''' RadComboBoxSelectedIndexChangedEventArgs, which give the new and old Text and Value.
    ''' </summary>
    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
    End Class

    <ParseChildren(True)>
    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Event SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs)
        Public ReadOnly Property Items As New List(Of RadComboBoxItem)
        Public Property AutoPostBack As Boolean
        Public Property CheckBoxes As Boolean

        Public ReadOnly Property CheckedItems As List(Of RadComboBoxItem)
            Get
                Return Items.FindAll(Function(i) i.Checked)
            End Get
        End Property

        Public ReadOnly Property SelectedItem As RadComboBoxItem
            Get
                Return If(Items.Find(Function(i) i.Selected), Items.FirstOrDefault())
            End Get
        End Property

        Public Property SelectedValue As String
            Get
                Return If(SelectedItem?.Value, "")
            End Get
            Set(value As String)
                Items.ForEach(Sub(i) i.Selected = (i.Value = value))
            End Set
        End Property

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return If(CheckBoxes, HtmlTextWriterTag.Span, HtmlTextWriterTag.Select)
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            MyBase.AddAttributesToRender(writer)
            If Not CheckBoxes Then writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If AutoPostBack Then writer.AddAttribute("onchange", Page.ClientScript.GetPostBackEventReference(Me, ""))
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim selected = SelectedItem
            For Each i In Items
                If CheckBoxes Then
                    writer.Write("<label><input type=""checkbox"" name=""{0}"" value=""{1}""{2}{3} />{4}</label> ", UniqueID, HttpUtility.HtmlAttributeEncode(i.Value),
                                 If(i.Checked, " checked=""checked""", ""), If(IsEnabled, "", " disabled=""disabled"""), HttpUtility.HtmlEncode(i.Text))
                Else
                    writer.Write("<option value=""{0}""{1}>{2}</option>", HttpUtility.HtmlAttributeEncode(i.Value),
                                 If(i Is selected, " selected=""selected""", ""), HttpUtility.HtmlEncode(i.Text))
                End If
            Next
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            If IsEnabled Then Page.RegisterRequiresPostBack(Me)
        End Sub

        Protected Overrides Function SaveViewState() As Object
            Return New Object() {MyBase.SaveViewState(), Items.Select(Function(i) CObj(New Object() {i.Text, i.Value, i.Selected, i.Checked})).ToArray()}
        End Function

        Protected Overrides Sub LoadViewState(state As Object)
            MyBase.LoadViewState(state(0))
            Items.Clear()
            For Each i In state(1)
                Items.Add(New RadComboBoxItem With {.Text = i(0), .Value = i(1), .Selected = i(2), .Checked = i(3)})
            Next
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim posted = If(postCollection.GetValues(postDataKey), {})
            If CheckBoxes Then
                Items.ForEach(Sub(i) i.Checked = posted.Contains(i.Value))
                Return False
            End If
            Dim old = SelectedValue
            SelectedValue = posted.FirstOrDefault()
            Return SelectedValue <> old
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs())
        End Sub

    End Class

End Namespace
