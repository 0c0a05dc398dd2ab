' Wraps the sorting demo page of a Telerik RadGrid as a typed page object, so tests reach its
' drop-downs, checkbox and grid header through named properties instead of raw find strings. Pages
' keeps the test manager and builds the page object from the active browser's Find. Each element
' property runs its find expression again on every read, so callers get the element as it is in
' the current DOM.
Imports ArtOfTest.WebAii.Core
Imports ArtOfTest.WebAii.Controls.HtmlControls
Imports ArtOfTest.WebAii.TestTemplates
Imports Telerik.WebAii.Controls.Html



Public Class Pages
    Private _manager As Manager

    Public Sub New(manager As Manager)
        _manager = manager
    End Sub

    Public ReadOnly Property ASPNETGridDemoSorting() As ASPNETGridDemoSortingPage
        Get
            ' A new page object is built on every read, bound to whichever browser is active at
            ' that moment; the demo URL is fixed here.
            Return New ASPNETGridDemoSortingPage("http://demos.telerik.com/aspnet-ajax/grid/examples/generalfeatures/sorting/defaultcs.aspx", _manager.ActiveBrowser.Find)
        End Get
    End Property

    Public Class ASPNETGridDemoSortingPage
        Inherits HtmlPage

        Public Sub New(url As String, find As Find)
            MyBase.New(url, find)
        End Sub


        Public ReadOnly Property Expressions() As ExpressionDefinitions
            Get
                Return New ExpressionDefinitions()
            End Get
        End Property
        

        Public ReadOnly Property DropDownList1Select() As HtmlSelect
            Get
                ' Both the id and the tag name must match, so an element with this id but another
                ' tag is not returned.
                Return Me.[Get](Of HtmlSelect)(New String() {"id=DropDownList1", "tagname=select"})
            End Get
        End Property

        Public ReadOnly Property DropDownList2Select() As HtmlSelect
            Get
                Return Me.[Get](Of HtmlSelect)(New String() {"id=DropDownList2", "tagname=select"})
            End Get
        End Property

        Public ReadOnly Property CheckBox3CheckBox() As HtmlInputCheckBox
            Get
                Return Me.[Get](Of HtmlInputCheckBox)(New String() {"id=CheckBox3", "tagname=input"})
            End Get
        End Property

        Public ReadOnly Property TableHeader() As GridTableHeader
            Get
                ' The "|" chains two searches: the element with id RadGrid1_ctl00 is found first,
                ' and the th lookup by tag index runs inside it.
                Return Me.[Get](Of GridTableHeader)(New String() {"id=RadGrid1_ctl00", "|", "tagIndex=th:1"})
            End Get
        End Property

        Public Class ExpressionDefinitions
            ''' <summary>
            ''' Each array here must match its property's array above, or code using Expressions
            ''' would locate a different element.
            ''' </summary>
            Public DropDownList1Select As New HtmlFindExpression(New String() {"id=DropDownList1", "tagname=select"})
            Public DropDownList2Select As New HtmlFindExpression(New String() {"id=DropDownList2", "tagname=select"})
            Public CheckBox3CheckBox As New HtmlFindExpression(New String() {"id=CheckBox3", "tagname=input"})
            Public TableHeader As New HtmlFindExpression(New String() {"id=RadGrid1_ctl00", "|", "tagIndex=th:1"})
        End Class
    End Class
End Class
