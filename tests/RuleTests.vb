' The rules and error paths that the menu items and tools rest on.
Public Class RuleTests
    ' The fourth field (Ctrl) sets the value of the relation from the cell shown, the third
    ' (Shift) that of the reverse relation.
    <Theory>
    <InlineData("T,T", "dchUsage", "dchUsage")>
    <InlineData("T,F", "sib11AndDch", "dchUsage")>
    <InlineData("F,T", "dchUsage", "sib11AndDch")>
    Sub ShiftAndControlChooseTheNewRelationsValues(ByVal Keys As String, ByVal Value As String, ByVal ReverseValue As String)
        Dim Output As String = Run(Start(), "550 1,2", Shown(), "551 3,4," & Keys, Clicked("W", "0", "0"))
        Assert.Contains("Insert Into ExistingNeighbours Values (""W1"", ""W2"",""10"",""20"", """ & Value & """, """", ""Add"")", Output)
        Assert.Contains("Insert Into ExistingNeighbours Values (""W2"", ""W1"",""20"",""10"", """ & ReverseValue & """, """", ""Add"")", Output)
    End Sub

    <Fact>
    Sub KeysOtherThanTOrFChangeNothing()
        Dim Output As String = Run(Start(), "550 1,2", Shown(), "551 3,4,X,T", "1", "1", "1")
        Assert.Contains("Note(""Something wrong with shift and control keys"")", Output)
        Assert.DoesNotContain("SearchPoint(1, 3,4)", Output)
    End Sub

    ' What adding (551) or removing (552) does to an existing row, by its Method: for 3G ("W") the
    ' relation and then its reverse, for 2G ("G") the relation alone. The answers after the
    ' SelectionInfo count are the row's Method, as often as it is asked, and its stored value.
    <Theory>
    <InlineData("551", "W", "1|1|Remove|Remove|Remove|sib11AndDch|1|Remove|Remove|Remove|dchUsage",
                "Update RelationExists Set Method = """" |Update RelationExists Set Method = ""Modify"" |Update RelationExists Set NewSib11OrDchValue = ""sib11AndDch"" ")>
    <InlineData("551", "W", "1|1|Remove|Remove|Remove|dchUsage|1|Remove|Remove|Remove|sib11AndDch",
                "Update RelationExists Set Method = ""Modify"" |Update RelationExists Set NewSib11OrDchValue = ""sib11AndDch"" |Update Selection Set Method = """" ")>
    <InlineData("551", "W", "1|1||1|Modify|Modify|Modify", "")>
    <InlineData("551", "W", "1|1|Add|Add|1|", "")>
    <InlineData("552", "W", "1|Add|Add|1|Modify|Modify|Modify",
                "Delete From RelationExists|Update RelationExists Set Method = ""Remove"" |Update RelationExists Set NewSib11OrDchValue = """" ")>
    <InlineData("552", "W", "1|Remove|Remove|Remove|Remove|1|Add|Add", "Delete From RelationExists")>
    <InlineData("551", "G", "0", "Insert Into ExistingNeighbours Values (""W1"", ""G2"",""10"",""Add"",""CI1.LAC1.MCC1.MNC1"")")>
    <InlineData("551", "G", "1|1|Remove|Remove|Remove", "Update Selection Set Method = """" ")>
    <InlineData("552", "G", "1|", "Update RelationExists Set Method = ""Remove"" |Update RelationExists Set CGI_Target = ""CI1.LAC1.MCC1.MNC1"" ")>
    <InlineData("552", "G", "1|Add|Add", "Delete From RelationExists")>
    Sub AddAndRemoveFollowTheRowsMethod(ByVal Tool As String, ByVal Rat As String, ByVal Relations As String, ByVal Changes As String)
        Dim Begin() As String = If(Rat = "W", Start(), Start("3", "G200"))
        Dim Output As String = Run(Begin, "550 1,2", Shown(Rat), Tool & " 3,4,F,F", Clicked(Rat, Relations.Split("|"c)))
        Dim Made = Output.Substring(Output.IndexOf("Eval: SearchPoint(1, 3,4)")).Split(vbLf(0)).Where(Function(Line) Regex.IsMatch(Line, "^(Insert|Update|Delete From R)"))
        Assert.Equal(If(Changes = "", {}, Changes.Split("|"c)), Made.ToArray())
    End Sub

    ' The count turns red above 16 neighbours for 2G and above 32 for 3G.
    <Theory>
    <InlineData("G", 16, "0")>
    <InlineData("G", 17, "16711680")>
    <InlineData("W", 32, "0")>
    <InlineData("W", 33, "16711680")>
    Sub TheNeighbourCountTurnsRedAboveTheLimit(ByVal Rat As String, ByVal Neighbours As Integer, ByVal Colour As String)
        Dim Begin() As String = If(Rat = "W", Start(), Start("3", "G200"))
        Dim Output As String = Run(Begin, "550 1,2", Shown(Rat, Neighbours))
        Assert.Contains("Print ""Number of Neighbours: " & Neighbours & """" & vbLf & "Set Window Message Font(""Arial"", 1, 10, " & Colour & ")", Output)
    End Sub

    <Theory>
    <InlineData("550 1,2")>
    <InlineData("551 1,2,F,F")>
    Sub ToolsWorkOnMapWindowsOnly(ByVal Click As String)
        Dim Output As String = Run(Start(), Click, "1", "2")
        Assert.Contains("Eval: WindowInfo(1, 3)" & vbLf & "Note(""This tool only works on Map windows."")", Output)
        Assert.DoesNotContain("SearchPoint", Output)
    End Sub

    <Fact>
    Sub ExportNeedsTheLinkTypeOfTheFile()
        Dim Output As String = Run(Start("5", "X100"), "997")
        Assert.Contains("Print """"", Output)
        Assert.Contains("Note(""Error, RAT not selected. File not Exported!"")", Output)
        Assert.DoesNotContain("FileSaveAsDlg", Output)
    End Sub

    <Fact>
    Sub ExportCancelledWritesNothing()
        Dim Output As String = Run(Start("3", "G200"), "997", "")
        Assert.Contains("""2G Ncell Delta.csv""", Output)
        Assert.DoesNotContain("Export ExportSelection", Output)
    End Sub
End Class
