' Stand-in for Telerik UI for ASP.NET AJAX (a commercial library no registry serves here): the tab
' strip, multi-page and combo box of add.aspx, rendered as plain HTML with a little script.
Namespace Telerik.Web.UI

    Public Class RadWebControl
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        ''' <summary>
        ''' Skin is stored, but no rendering here reads it, unlike Telerik, whose controls take
        ''' their look from the named skin.
        ''' </summary>
        Public Property Skin As String
    End Class

    Public Class RadDataBoundControl
        Inherits RadWebControl
    End Class

    Public Enum TabStripOrientation
        HorizontalTop
    End Enum

    Public Class RadTab
        Inherits Control

        Public Property Text As String
    End Class

    ''' <summary>
    ''' One link per tab; a click shows the page view of the same index in the multi-page named by
    ''' MultiPageID and hides the others, in the browser.
    ''' </summary>
    Public Class RadTabStrip
        Inherits RadDataBoundControl

        Public Property Orientation As TabStripOrientation
        Public Property SelectedIndex As Integer
        Public Property MultiPageID As String
        ''' <summary>
        ''' Never read, because tab clicks here only switch views in the browser, unlike Telerik,
        ''' where this decides whether a postback from the tab strip validates the page.
        ''' </summary>
        Public Property CausesValidation As Boolean
        Public ReadOnly Property Tabs As New List(Of RadTab)

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim multiPageClientID As String = NamingContainer.FindControl(MultiPageID).ClientID
            For index As Integer = 0 To Tabs.Count - 1
                writer.AddAttribute(HtmlTextWriterAttribute.Href, "#")
                writer.AddAttribute(HtmlTextWriterAttribute.Style, "display:inline-block;padding:5px 14px;border:1px solid #cccccc;border-bottom:0;text-decoration:none;" &
                    If(index = SelectedIndex, "font-weight:bold;", ""))
                writer.AddAttribute(HtmlTextWriterAttribute.Onclick, String.Format(
                    "var t=this.parentNode.children,v=document.getElementById('{0}').children;" &
                    "for(var i=0;i<v.length;i++){{v[i].style.display=i=={1}?'':'none';t[i].style.fontWeight=i=={1}?'bold':'';}}return false;",
                    multiPageClientID, index))
                writer.RenderBeginTag(HtmlTextWriterTag.A)
                writer.WriteEncodedText(Tabs(index).Text)
                writer.RenderEndTag()
            Next
        End Sub
    End Class

    ''' <summary>Renders its page views; only the one at SelectedIndex shows at first.</summary>
    Public Class RadMultiPage
        Inherits RadWebControl

        Public Property SelectedIndex As Integer

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim index As Integer = 0
            For Each child As Control In Controls
                If TypeOf child Is RadPageView Then
                    If index <> SelectedIndex Then DirectCast(child, RadPageView).Style("display") = "none"
                    index += 1
                End If
                child.RenderControl(writer)
            Next
        End Sub
    End Class

    Public Class RadPageView
        Inherits RadWebControl
    End Class

    Public Enum RadComboBoxSort
        None
        Ascending
    End Enum

    Public Class RadComboBoxItem
        Public Property Text As String
        Public Property Value As String
        Public Property ToolTip As String
    End Class

    ''' <summary>
    ''' A drop-down list whose items live in view state; SelectedValue is the value posted for it.
    ''' </summary>
    Public Class RadComboBox
        Inherits RadDataBoundControl

        Public Property Sort As RadComboBoxSort
        ''' <summary>
        ''' MaxHeight and DropDownWidth are kept but never rendered, so the browser's native select
        ''' sizes itself, unlike Telerik's drop-down, which they size.
        ''' </summary>
        Public Property MaxHeight As Unit
        Public Property DropDownWidth As Unit
        Public Property NoWrap As Boolean
        Public ReadOnly Property Items As New List(Of RadComboBoxItem)

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Select
            End Get
        End Property

        ''' <summary>The posted value when it is one of the items, else the first item's, else "".</summary>
        Public ReadOnly Property SelectedValue As String
            Get
                Dim posted As String = If(Page.IsPostBack, Page.Request.Form(UniqueID), Nothing)
                If Items.Exists(Function(item) item.Value = posted) Then Return posted
                Return If(Items.Count > 0, Items(0).Value, "")
            End Get
        End Property

        Public Sub SortItems()
            If Sort = RadComboBoxSort.Ascending Then Items.Sort(Function(a, b) String.Compare(a.Text, b.Text, StringComparison.CurrentCulture))
        End Sub

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If NoWrap Then writer.AddStyleAttribute(HtmlTextWriterStyle.WhiteSpace, "nowrap")
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            Dim selected As String = SelectedValue
            For Each item As RadComboBoxItem In Items
                writer.AddAttribute(HtmlTextWriterAttribute.Value, item.Value)
                writer.AddAttribute(HtmlTextWriterAttribute.Title, item.ToolTip)
                If item.Value = selected Then writer.AddAttribute(HtmlTextWriterAttribute.Selected, "selected")
                writer.RenderBeginTag(HtmlTextWriterTag.Option)
                writer.WriteEncodedText(item.Text)
                writer.RenderEndTag()
            Next
        End Sub

        Protected Overrides Function SaveViewState() As Object
            Dim state As New List(Of String)
            For Each item As RadComboBoxItem In Items
                state.AddRange({item.Text, item.Value, item.ToolTip})
            Next
            Return New Pair(MyBase.SaveViewState(), state.ToArray())
        End Function

        Protected Overrides Sub LoadViewState(savedState As Object)
            Dim pair As Pair = DirectCast(savedState, Pair)
            MyBase.LoadViewState(pair.First)
            Dim state As String() = DirectCast(pair.Second, String())
            For index As Integer = 0 To state.Length - 1 Step 3
                Items.Add(New RadComboBoxItem With {.Text = state(index), .Value = state(index + 1), .ToolTip = state(index + 2)})
            Next
        End Sub
    End Class

End Namespace
