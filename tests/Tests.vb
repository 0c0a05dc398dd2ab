Imports ArtOfTest.WebAii.Controls.HtmlControls
Imports ArtOfTest.WebAii.Core
Imports Grid_sorting_test
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Tests
    ''' <summary>
    ''' Constructing a Manager sets Manager.Current, which BaseWebAiiTest.Find reads, so every test
    ''' navigates this one browser; parallelization is disabled because of it and the shared
    ''' page.html.
    ''' </summary>
    Private Shared ReadOnly _browser As Browser = New Manager().ActiveBrowser
    Private ReadOnly _page As String = IO.File.ReadAllText("sorting.html")

    ''' <summary>
    ''' Each call overwrites page.html and replaces the browser's document, so earlier page objects
    ''' then see the new page.
    ''' </summary>
    Private Function Open(html As String) As Testgridsorting
        Dim path = IO.Path.GetFullPath("page.html")
        IO.File.WriteAllText(path, html)
        _browser.NavigateTo("file://" & path)
        Return New Testgridsorting()
    End Function

    <Fact>
    Public Sub CodedStepPassesOnlyWhenTheSecondColumnAscends()
        Open(_page).Test_grid_sorting_CodedStep()
        Dim unsorted = Open(_page.Replace("Alfreds", "Zorro"))
        ' Replacing "Alfreds" breaks the second column's order; xUnit's Throws needs the exact
        ' type, which the plain Exception from Assert.IsTrue matches.
        Assert.Throws(Of Exception)(Sub() unsorted.Test_grid_sorting_CodedStep())
    End Sub

    <Fact>
    Public Sub PageObjectAndItsExpressionsFindTheControlsOfTheLoadedPage()
        Dim test = Open(_page.Replace("<th>Name", "<th>Company"))
        Dim page = test.Pages.ASPNETGridDemoSorting
        Dim expressions = page.Expressions
        Assert.Equal("Company", page.TableHeader.Element.TextContent)
        ' Every Expressions field must have a page property of the same name, which has to yield
        ' the same element.
        For Each field In expressions.GetType().GetFields()
            Dim found = test.Find.ByExpression(Of HtmlControl)(field.GetValue(expressions))
            Assert.Same(CallByName(page, field.Name, CallType.Get).Element, found.Element)
        Next
        Assert.Equal("DropDownList2", page.DropDownList2Select.Element.Id)
        Open(_page)
        ' The page from the earlier Open now reads "Name", so its controls are looked up again on
        ' each access.
        Assert.Equal("Name", page.TableHeader.Element.TextContent)
    End Sub
End Class
