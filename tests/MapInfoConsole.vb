' Starts the program as the README does, with the MapInfo stand-in beside it, and plays MapInfo's
' part: the input lines answer its Evals in order and pick menu items and tools by ID.
Module MapInfoConsole
    Public ReadOnly ProgramFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin"))

    ' Runs the program with these input lines (strings, or arrays of them) and returns what it wrote.
    Function Run(ByVal ParamArray Parts() As Object) As String
        Dim Lines As New List(Of String)
        For Each Part As Object In Parts
            If TypeOf Part Is String Then Lines.Add(Part) Else Lines.AddRange(Part)
        Next
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(ProgramFolder, "App.exe") & """")
        Info.UseShellExecute = False
        Info.RedirectStandardInput = True
        Info.RedirectStandardOutput = True
        Using App As Process = Process.Start(Info)
            Dim Output = App.StandardOutput.ReadToEndAsync()
            App.StandardInput.Write(String.Join(vbLf, Lines) & vbLf)
            App.StandardInput.Close()
            If Not App.WaitForExit(60000) Then
                App.Kill()
                Throw New TimeoutException("The program did not end:" & vbLf & Output.Result)
            End If
            Return Output.Result
        End Using
    End Function

    ' The answers at start-up for a neighbour file with this many columns and this first target.
    Function Start(Optional ByVal Columns As String = "5", Optional ByVal FirstTarget As String = "W100") As String()
        Return {"1"}.Concat(Import(Columns, FirstTarget)).ToArray()
    End Function

    ' The answers while such a file is imported.
    Function Import(ByVal Columns As String, ByVal FirstTarget As String) As String()
        Dim Answers As New List(Of String) From {"C:\Ncell\list.csv", "0", "0", "0", "list", "Cell_Source", Columns, FirstTarget}
        If Not FirstTarget.StartsWith("W") Then Answers.Add(FirstTarget)
        Answers.Add("0")
        Return Answers.ToArray()
    End Function

    ' The answers when the tool shows cell W1 (RNC 10) of a 3G ("W") or 2G ("G") file, with this
    ' many neighbours (sib11AndDch for 3G) and no reciprocals.
    Function Shown(Optional ByVal Rat As String = "W", Optional ByVal Neighbours As Integer = 0) As String()
        Dim Answers As New List(Of String) From {"1", "1", "1", "_3G_Mapper", "7", "W1", "10", Neighbours.ToString}
        For Neighbour As Integer = 1 To Neighbours
            Answers.Add(Rat & Neighbour)
            If Rat = "W" Then Answers.AddRange({"", "sib11AndDch", "0", "10", "0", "10"})
        Next
        If Rat = "W" Then Answers.Add("0")
        Answers.AddRange({"0", "0", "0", "0"})
        Return Answers.ToArray()
    End Function

    ' The answers when the add or remove tool is used on cell W2 (RNC 20) of a 3G file or G2 of a
    ' 2G file, with the answers about the relations between it and W1 in between.
    Function Clicked(ByVal Rat As String, ByVal ParamArray Relations() As String) As String()
        Dim Cell As String() = If(Rat = "W", {"_3G_Mapper", "8", "W2", "20"}, {"_2G_Mapper", "8", "G2", "CI1", "LAC1", "MCC1", "MNC1"})
        Return {"1", "1", "1"}.Concat(Cell).Concat(Relations).Concat({"0", "0", "1.5", "2.5", "0", "1", "1", "0"}).ToArray()
    End Function
End Module
