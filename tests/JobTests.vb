' One test for each menu item and tool, picked at the MapInfo stand-in's console by the ID that
' ConfigureMenu added it with.
Public Class JobTests
    <Fact>
    Sub OpenNeighbourTableImportsA2GFile()
        ' Start() imports a five-column file whose first target W100 is 3G; 996 then imports again
        ' with Import("3", "G200"), and because G200 lacks the W prefix, Import repeats it as one
        ' more answer.
        Dim Output As String = Run(Start(), "996", Import("3", "G200"))
        ' Both imports register the same C:\Ncell\list.csv, once at start-up and once for 996, so
        ' exactly two matches are expected.
        Assert.Equal(2, Regex.Matches(Output, "Register Table ""C:\\Ncell\\list.csv""").Count)
        ' The three-column file gets Method and then CGI_Target, and with a G first target the
        ' link type prints as 3G - 2G, where StartTests sees 3G - 3G for W100.
        Assert.Contains("Alter Table ExistingNeighbours (Add ""Method"" Char(10) )" & vbLf & "Alter Table ExistingNeighbours (Add ""CGI_Target"" Char(20) )", Output)
        Assert.Contains("Print ""3G - 2G""", Output)
    End Sub

    <Fact>
    Sub ShowNeighboursDrawsTheCellsNeighboursAndReciprocals()
        ' Up to the W2 row these are the answers of Shown("W", 1); where Shown answers 0
        ' reciprocals this answers 1, followed by the answers about the reciprocal row from W3
        ' with dchUsage.
        Dim Output As String = Run(Start(), "550 10.5,20.25", "1", "1", "1", "_3G_Mapper", "7", "W1", "10", "1",
                                   "W2", "", "sib11AndDch", "0", "10", "0", "10",
                                   "1", "W3", "W1", "", "dchUsage", "dchUsage", "10", "0", "10", "0", "0", "0", "0", "0")
        Assert.Contains("Eval: SearchPoint(1, 10.5,20.25)", Output)
        Assert.Contains("Select * From ExistingNeighbours Where Cell_Source = ""W1"" And Method <> ""Remove"" Into Ncells", Output)
        Assert.Contains("Print ""Number of Neighbours: 1""", Output)
        Assert.Contains("Select * From _3G_Mapper Where Cell_Name = ""W2"" Into NeighbourCell", Output)
        ' Neighbour lines are red, and their end point subtracts half the centroid gap where the
        ' reciprocal line below adds it, so the two kinds differ in sign as well as colour.
        Assert.Contains("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)-Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)-Abs((CentroidY(ncell)-CentroidY(fddcell))/2))  Pen MakePen(2, 59, RGB(255, 0, 0)) ", Output)
        Assert.Contains("Select * From ExistingNeighbours Where Cell_Target = ""W1"" And Method <> ""Remove"" Into Ncells", Output)
        Assert.Contains("Print ""Number of Reciprocals: 1""" & vbLf & "Print ""Number of sib11AndDch Ncells: 1""", Output)
        Assert.Contains("Select * From _3G_Mapper Where Cell_Name = ""W3"" Into TmpFddCell", Output)
        Assert.Contains("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)+Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)+Abs((CentroidY(ncell)-CentroidY(fddcell))/2))  Pen MakePen(2, 59, RGB(0, 200, 255)) ", Output)
        Assert.Contains("Alter Button ID 551 Enable" & vbLf & "Alter Button ID 552 Enable", Output)
    End Sub

    <Fact>
    Sub AddNeighbourInsertsTheRelationAndItsReverse()
        ' Shown() shows W1 with no neighbours; the two "0" relation answers in Clicked say that
        ' neither W1 to W2 nor W2 to W1 exists, so both get inserted.
        Dim Output As String = Run(Start(), "550 1,2", Shown(), "551 3,4,F,F", Clicked("W", "0", "0"))
        Assert.Contains("Select * From ExistingNeighbours Where Cell_Source = ""W1"" And Cell_Target = ""W2"" Into RelationExists", Output)
        ' F,F in the click fields gives sib11AndDch to both directions; RuleTests covers the other
        ' key pairs.
        Assert.Contains("Insert Into ExistingNeighbours Values (""W1"", ""W2"",""10"",""20"", ""sib11AndDch"", """", ""Add"")", Output)
        Assert.Contains("Insert Into ExistingNeighbours Values (""W2"", ""W1"",""20"",""10"", ""sib11AndDch"", """", ""Add"")", Output)
        ' Afterwards the tool searches again at 1.5,2.5, the coordinates Clicked supplies among
        ' its answers, not at the click point 3,4.
        Assert.Contains("Eval: SearchPoint(1, 1.5,2.5)", Output)
    End Sub

    <Fact>
    Sub RemoveNeighbourMarksTheRelationAndItsReverse()
        ' Each direction is answered with "1" for one row found and "" for its Method, and the
        ' tool turns that row into Remove.
        Dim Output As String = Run(Start(), "550 1,2", Shown(), "552 3,4,F,F", Clicked("W", "1", "", "1", ""))
        Assert.Contains("Select * From ExistingNeighbours Where Cell_Source = ""W1"" And Cell_Target = ""W2"" Into RelationExists" & vbLf & "Eval: SelectionInfo(3)" & vbLf & "Eval: RelationExists.Method" & vbLf & "Update RelationExists Set Method = ""Remove"" ", Output)
        Assert.Contains("Select * From ExistingNeighbours Where Cell_Source = ""W2"" And Cell_Target = ""W1"" Into RelationExists" & vbLf & "Eval: SelectionInfo(3)" & vbLf & "Eval: RelationExists.Method" & vbLf & "Update RelationExists Set Method = ""Remove"" ", Output)
    End Sub

    <Fact>
    Sub ExportDeltaFileExportsThePendingChanges()
        ' The path answers the save dialog, and the last answer, "4", comes back in the closing
        ' note.
        Dim Output As String = Run(Start(), "997", "C:\Ncell\delta.csv", "4")
        Assert.Contains("Eval: FileSaveAsDlg (""C:\Ncell"", ""3G Ncell Delta.csv"", ""*.csv"", ""Select a 3G Neighbour File to Save"")", Output)
        Assert.Contains("Select * From ExistingNeighbours Where Method <> """" Into ExportSelection", Output)
        Assert.Contains("Export ExportSelection Into ""C:\Ncell\delta.csv"" Type ASCII Delimiter 44 Titles Overwrite", Output)
        Assert.Contains("Note(""4 changes exported."")", Output)
    End Sub

    <Fact>
    Sub BrowseDeltaFileBrowsesThePendingChanges()
        ' No answers follow 994, because the job asks nothing; EndsWith pins its two statements
        ' right after the last menu line, with nothing written after them when input ends.
        Dim Output As String = Run(Start(), "994")
        Assert.EndsWith("Calling OLE ""ExitMapInfo"" " & vbLf & "Select * from ExistingNeighbours where Method <> """" into Changes" & vbLf & "Browse * from Changes" & vbLf, Output)
    End Sub

    <Fact>
    Sub CountNeighboursLabelsEachCellWithItsCount()
        ' The whole sequence is compared verbatim, spacing included, so changing the text of any
        ' one statement fails the test; the TAB file goes into ProgramFolder.
        Dim Output As String = Run(Start(), "995")
        Assert.EndsWith(String.Join(vbLf, {"Calling OLE ""ExitMapInfo"" ", "Set ProgressBars Off",
            "Select Cell_Source, Count(*) from ExistingNeighbours group by Cell_Source into CalcNeighbours",
            "Commit Table _3G_Mapper As """ & ProgramFolder & "\NeighbourCount.TAB"" TYPE NATIVE ",
            "Open Table """ & ProgramFolder & "\NeighbourCount.TAB"" As NeighbourCount Interactive",
            "Add Map Auto Layer NeighbourCount",
            "Alter Table NeighbourCount ( drop Site_Name,cellId,deci_lat,deci_lon,Easting,Northing,Label,Beamwidth,Radius,Azimuth,AntennaType,AntennaHeight,MechanicalTilt,RNC_Name,RNC_ID,ActualEndInService3G,locationAreaCode,routingAreaCode,dlFrequencyNumber,ulFrequencyNumber,maxTxPower,pcpichPower,primaryScramblingCode add NumberOfNeigbours Smallint ) Interactive",
            "Add Column ""NeighbourCount"" (NumberOfNeigbours) From CalcNeighbours Set To COL2 Where COL1 = COL1 ",
            "Add Map Layer NeighbourCount",
            "Set Map Layer 1 Label With NumberOfNeigbours Auto On Overlap On Font (""Arial"",0,7,0)",
            "Set Map Order 2, 1", "Set ProgressBars On", ""}), Output)
    End Sub

    <Fact>
    Sub ShowNeighbourDistanceListsTheRelationsByDistance()
        Dim Output As String = Run(Start(), "993")
        Assert.EndsWith(String.Join(vbLf, {"Calling OLE ""ExitMapInfo"" ",
            "Alter Table ExistingNeighbours ( add NcellDis SmallInt ) Interactive",
            "Add Column ExistingNeighbours (CellSourceX Float)From _3G_Mapper Set To CentroidX(obj) Where COL1 = COL2  Dynamic",
            "Add Column ExistingNeighbours (CellSourceY Float)From _3G_Mapper Set To CentroidY(obj) Where COL1 = COL2  Dynamic",
            "Add Column ExistingNeighbours (CellTargetX Float)From _3G_Mapper Set To CentroidX(obj) Where COL2 = COL2  Dynamic",
            "Add Column ExistingNeighbours (CellTargetY Float)From _3G_Mapper Set To CentroidY(obj) Where COL2 = COL2  Dynamic",
            "Add Column ExistingNeighbours (Distance Float)From _3G_Mapper Set To CentroidY(obj) Where COL2 = COL2  Dynamic",
            "Update ExistingNeighbours Set NcellDis = Distance(CellSourceX,CellSourceY,CellTargetX,CellTargetY,""km"")",
            "Select Cell_Source, Cell_Target, NcellDis From ExistingNeighbours Order by NcellDis desc into Selection",
            "Browse * From Selection", ""}), Output)
    End Sub

    <Fact>
    Sub HelpOpensNcellsChmFromTheProgramFolder()
        ' With "1" answering SystemInfo(9), the next line written opens ncells.chm from
        ' ProgramFolder, joined with a forward slash.
        Dim Output As String = Run(Start(), "998", "1")
        Assert.Contains("Eval: SystemInfo(9)" & vbLf & "open " & ProgramFolder & "/ncells.chm" & vbLf, Output)
    End Sub

    <Fact>
    Sub ExitToolRestoresMapInfosMenus()
        ' The answers "1" and "ExistingNeighbours" lead the tool to close that table before it
        ' deletes objects from the front window.
        Dim Output As String = Run(Start(), "999", "1", "ExistingNeighbours")
        Assert.Contains("Close Table ExistingNeighbours" & vbLf & "Delete Object From WindowInfo(FrontWindow(), 10)", Output)
        Assert.Contains("Alter ButtonPad ID 3 Remove ID 552", Output)
        Assert.Contains("Alter Menu Bar Remove ""&Neighbour Tool""", Output)
        ' The Exit tool puts MapInfo's own Exit item, ID 113, back in place of 1139.
        Assert.Contains("Alter Menu ID 1 Remove ID 1139 " & vbLf & "Alter Menu ID 1 Add ""(-"" Alter Menu ID 1 Add ""Exit"" + Chr$(9) + ""Alt+F4 /W@%115""  ID 113 Calling 113 ", Output)
        ' Unlike ExitMapInfo, this tool must not run command 113, so MapInfo stays open.
        Assert.DoesNotContain("Run Menu Command 113", Output)
    End Sub

    <Fact>
    Sub ExitMapInfoEndsWithMapInfosOwnExit()
        ' Nothing follows 1139, so both NumTables evaluations get "" at the end of input, and
        ' MapInfo's Exit, command 113, runs last.
        Dim Output As String = Run(Start(), "1139")
        Assert.Contains("Alter Menu Bar Remove ""&Neighbour Tool""", Output)
        Assert.EndsWith("ID 113 Calling 113 " & vbLf & "Eval: NumTables()" & vbLf & "Eval: NumTables()" & vbLf & "Run Menu Command 113" & vbLf, Output)
    End Sub
End Class
