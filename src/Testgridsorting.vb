' Checks that the second column of the RadGrid on the current page is already in ascending order.
' Each row's cell text goes into two lists. One list is sorted and compared with the untouched
' one, so the step passes only when sorting changes nothing.
Imports ArtOfTest.WebAii.Core
Imports ArtOfTest.WebAii.Design
Imports ArtOfTest.WebAii.Design.Execution

Imports Telerik.WebAii.Controls.Html

Imports ArtOfTest.CommonTypes
Imports ArtOfTest.Common.UnitTesting
Imports ArtOfTest.WebAii.Controls.HtmlControls
Imports ArtOfTest.WebAii.Silverlight
Imports ArtOfTest.WebAii.Silverlight.UI

Public Class Testgridsorting
    Inherits BaseWebAiiTest 

    Private _pages As Pages



    Public ReadOnly Property Pages() As Pages
        Get
            ' Created on first use, with the manager that is current at that moment.
            If _pages Is Nothing Then
                _pages = New Pages(Manager.Current)
            End If
            Return _pages
        End Get
    End Property


#Region "Coded Steps"

    <CodedStep("New Coded Step")>
    Public Sub Test_grid_sorting_CodedStep()

    Dim grd As RadGrid = Find.ById(Of RadGrid)("RadGrid1")
    Dim TableNumRows As Integer = grd.MasterTable.Rows.Count

    'Get the column cells to start with 
    Dim ColumnIndex As Integer = 1

    Dim ActualColumnValues As New List(Of String)()
    Dim ExpectedColumnValues As New List(Of String)()

    For i As Integer = 0 To TableNumRows - 1

    Dim CellValue As String = grd.MasterTable.Rows(i).Cells(ColumnIndex).InnerText
     ExpectedColumnValues.Add(CellValue)
     ActualColumnValues.Add(CellValue)

    Next

    ' With cells "B","A" the sorted list becomes "A","B" and the comparison fails; with no rows
    ' both lists are empty and it passes.
    ExpectedColumnValues.Sort()

    Assert.IsTrue(ExpectedColumnValues.SequenceEqual(ActualColumnValues))


        
    End Sub

#End Region


End Class
