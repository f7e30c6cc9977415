' One test for each menu item and tool, picked at the MapInfo stand-in's console by the ID that
' ConfigureMenu added it with.
Public Class JobTests
    <Fact>
    Sub HelpOpensNcellsChmFromTheProgramFolder()
        Dim Output As String = Run(Start(), "998", "1")
        Assert.Contains("Eval: SystemInfo(9)" & vbLf & "open " & ProgramFolder & "/ncells.chm" & vbLf, Output)
    End Sub
End Class
