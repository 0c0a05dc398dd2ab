' Does the host program's part: opens the page at the URL given on the command line in the
' active browser, then runs the coded step.
Imports ArtOfTest.WebAii.Core
Imports Grid_sorting_test

Module Program
    Function Main(args As String()) As Integer
        Call New Manager().ActiveBrowser.NavigateTo(args(0))
        Try
            Call New Testgridsorting().Test_grid_sorting_CodedStep()
            Console.WriteLine("Test_grid_sorting_CodedStep passed")
            Return 0
        Catch failure As Exception
            Console.WriteLine("Test_grid_sorting_CodedStep failed: " & failure.Message)
            Return 1
        End Try
    End Function
End Module
