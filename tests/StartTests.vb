''' <summary>
''' Checks start-up: it imports the neighbour file named in the answers and adds the Neighbour Tool
''' menu items and buttons, and it stops or goes on when the file is refused, cancelled or has an
''' odd shape.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartImportsA3GFileAndAddsTheMenuAndButtons()
        Dim Output As String = Run(Start())
        Assert.Contains("Register Table ""C:\Ncell\list.csv""  TYPE ASCII Delimiter 44 Titles Into ""C:\Ncell\list.tab""", Output)
        Assert.Contains("Open Table ""C:\Ncell\list.tab"" As ExistingNeighbours", Output)
        Assert.Contains("Alter Table ExistingNeighbours (Add ""NewSib11OrDchValue"" Char(11) )", Output)
        Assert.Contains("Print ""3G - 3G""", Output)
        For Each Id As String In {"996", "997", "994", "995", "993", "998", "999"}
            Assert.Matches("Alter Menu ""&Neighbour Tool"" Add .* ID " & Id & " Calling OLE", Output)
        Next
        For Each Id As String In {"550", "551", "552"}
            Assert.Matches("Alter ButtonPad ID 3 Add .*ToolButton .* ID " & Id & "HelpMsg", Output)
        Next
        Assert.Contains("ID 1139Calling OLE ""ExitMapInfo""", Output)
    End Sub

    <Fact>
    Sub StartEndsWhenTheFirstColumnIsNotCellSource()
        Dim Answers() As String = Start()
        ' Index 6 of Start() is the Cell_Source answer.
        Answers(6) = "Cell_Name"
        ' 995 is picked afterwards to show that the count job never runs.
        Dim Output As String = Run(Answers, "995")
        Assert.Contains("Close Table ExistingNeighbours" & vbLf & "Note ""Error. Invalid Neighbour File!"" ", Output)
        Assert.DoesNotContain("Alter Menu Bar Add", Output)
        Assert.DoesNotContain("CalcNeighbours", Output)
    End Sub

    <Fact>
    Sub StartEndsWhenTheFileDialogIsCancelled()
        ' An empty answer to the file dialog cancels it.
        Dim Output As String = Run("1", "", "995")
        Assert.DoesNotContain("Register Table", Output)
        Assert.DoesNotContain("Alter Menu Bar Add", Output)
    End Sub

    <Fact>
    Sub OtherColumnCountsAreNotedAndTheImportGoesOn()
        ' With four columns the error is noted and no columns are altered, yet the menus are still
        ' added.
        Dim Output As String = Run(Start("4"))
        Assert.Contains("Note ""Error. Check Format of Neighbour Table! Number of Cols should be 3 or 5"" ", Output)
        Assert.DoesNotContain("Alter Table ExistingNeighbours", Output)
        Assert.Contains("Alter Menu Bar Add", Output)
    End Sub
End Class
