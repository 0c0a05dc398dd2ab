' Stand-in for the web-test framework that no registry serves: only the members that this project
' calls. The browser is not written: AngleSharp loads and parses the page.
Imports AngleSharp
Imports AngleSharp.Dom
Imports AngleSharp.Html.Dom
Imports ArtOfTest.WebAii.Controls.HtmlControls
Imports ArtOfTest.WebAii.Core

Namespace ArtOfTest.WebAii.Core
    Public Class Manager
        Public Shared Property Current As Manager
        Public ReadOnly Property ActiveBrowser As New Browser
        Public Sub New()
            Current = Me
        End Sub
    End Class

    Public Class Browser
        Public ReadOnly Property Find As New Find With {.Browser = Me}
        Friend Document As IDocument
        Public Sub NavigateTo(url As String)
            Document = BrowsingContext.[New](Configuration.Default.WithRequesters().WithDefaultLoader()).OpenAsync(url).Result
        End Sub
    End Class

    Public Class Find
        Friend Browser As Browser
        Public Function ById(Of T As {HtmlControl, New})(id As String) As T
            Return ByExpression(Of T)(New HtmlFindExpression({"id=" & id}))
        End Function

        ' "|" searches inside the element found so far; the other clauses must all fit one element.
        Public Function ByExpression(Of T As {HtmlControl, New})(expression As HtmlFindExpression) As T
            Dim found = Browser.Document.QuerySelectorAll("*").ToList()
            For Each clause In expression.Clauses
                Dim value = clause.Substring(clause.IndexOf("="c) + 1)
                ' Only the |, id, tagname and tagindex keys are handled here; any other clause,
                ' such as the attribute or text-content matches that real find expressions accept,
                ' is skipped and narrows nothing.
                Select Case clause.Split("="c)(0).ToLower()
                    Case "|" : found = found.Take(1).SelectMany(Function(e) e.QuerySelectorAll("*")).ToList()
                    Case "id" : found = found.FindAll(Function(e) e.Id = value)
                    Case "tagname" : found = found.FindAll(Function(e) e.LocalName = value)
                    Case "tagindex"
                        Dim tag = value.Split(":"c)
                        found = found.FindAll(Function(e) e.LocalName = tag(0)).Skip(tag(1)).Take(1).ToList()
                End Select
            Next
            Return If(found.Count = 0, Nothing, New T With {.Element = found(0)})
        End Function
    End Class
End Namespace

Namespace ArtOfTest.WebAii.TestTemplates
    Public Class HtmlPage
        Private ReadOnly _find As Find
        Public Sub New(url As String, find As Find)
            _find = find
        End Sub

        Public Function [Get](Of T As {HtmlControl, New})(clauses As String()) As T
            Return _find.ByExpression(Of T)(New HtmlFindExpression(clauses))
        End Function
    End Class
End Namespace

Namespace ArtOfTest.WebAii.Controls.HtmlControls
    Public Class HtmlControl
        Public Property Element As IElement
    End Class
    Public Class HtmlSelect : Inherits HtmlControl : End Class
    Public Class HtmlInputCheckBox : Inherits HtmlControl : End Class
    Public Class HtmlTableRow : Inherits HtmlControl
        Public ReadOnly Property Cells(index As Integer) As HtmlTableCell
            Get
                Return New HtmlTableCell With {.Element = CType(Element, IHtmlTableRowElement).Cells(index)}
            End Get
        End Property
    End Class
    Public Class HtmlTableCell : Inherits HtmlControl
        Public ReadOnly Property InnerText As String
            Get
                Return Element.TextContent.Trim()
            End Get
        End Property
    End Class

    Public Class HtmlFindExpression
        Public ReadOnly Clauses As String()
        Public Sub New(clauses As String())
            Me.Clauses = clauses
        End Sub
    End Class
End Namespace

Namespace Telerik.WebAii.Controls.Html
    Public Class RadGrid : Inherits HtmlControl
        Public ReadOnly Property MasterTable As GridTable
            Get
                Return New GridTable With {.Element = Element.QuerySelector("table")}
            End Get
        End Property
    End Class
    Public Class GridTable : Inherits HtmlControl
        Public ReadOnly Property Rows As List(Of HtmlTableRow)
            Get
                Return CType(Element, IHtmlTableElement).Bodies.SelectMany(Function(b) b.Rows).Select(Function(r) New HtmlTableRow With {.Element = r}).ToList()
            End Get
        End Property
    End Class
    Public Class GridTableHeader : Inherits HtmlControl : End Class
End Namespace

Namespace ArtOfTest.WebAii.Design
    Public Class BaseWebAiiTest
        Public ReadOnly Property Find As Find
            Get
                Return Manager.Current.ActiveBrowser.Find
            End Get
        End Property
    End Class
    Public Class CodedStepAttribute : Inherits Attribute
        Public Sub New(description As String)
        End Sub
    End Class
End Namespace

Namespace ArtOfTest.Common.UnitTesting
    Public Class Assert
        Public Shared Sub IsTrue(condition As Boolean)
            If Not condition Then Throw New Exception("Assert.IsTrue failed")
        End Sub
    End Class
End Namespace
