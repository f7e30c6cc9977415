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
        Dim Answers As New List(Of String) From {"1", "C:\Ncell\list.csv", "0", "0", "0", "list", "Cell_Source", Columns, FirstTarget}
        If Not FirstTarget.StartsWith("W") Then Answers.Add(FirstTarget)
        Answers.Add("0")
        Return Answers.ToArray()
    End Function
End Module
