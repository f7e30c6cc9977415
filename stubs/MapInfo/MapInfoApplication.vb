' Stand-in for MapInfo Professional's automation object (ProgId MapInfo.Application), a host
' program that is not to be had here. It knows no MapBasic and plays MapInfo's part on a console:
' - every statement given to Do is written to standard output;
' - every Eval writes its expression and answers with the next line of standard input ("" at its
'   end), as the person at the console would answer for MapInfo;
' - it remembers which handler each menu item or button ID was added with
'   ("... ID n ... Calling OLE "Handler"");
' - once the program waits in its message loop, each input line "ID [fields]" calls that ID's
'   handler on the program's UI thread with "MI:" & fields; the end of input closes MapInfo, and
'   so ends the program.
<ProgId("MapInfo.Application")>
Public Class MapInfoApplication
    Private Callback As Object
    Private ReadOnly Handlers As New Dictionary(Of String, String)
    Private UIThread As SynchronizationContext

    Public Sub [Do](ByVal Statement As String)
        Console.WriteLine(Statement)
        Dim Added As Match = Regex.Match(Statement, ".*\bID\s+(\d+).*?Calling OLE\s+""(\w+)""")
        If Added.Success Then Handlers(Added.Groups(1).Value) = Added.Groups(2).Value
    End Sub

    Public Function Eval(ByVal Expression As String) As String
        Console.WriteLine("Eval: " & Expression)
        Return If(Console.ReadLine(), "")
    End Function

    Public Sub SetCallback(ByVal CallbackObject As Object)
        Callback = CallbackObject
        AddHandler Application.Idle, AddressOf StartConsole
    End Sub

    ' The first idle moment means the program's message loop has started.
    Private Sub StartConsole(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf StartConsole
        UIThread = SynchronizationContext.Current
        Dim Reader As New Thread(AddressOf ReadCommands)
        Reader.IsBackground = True
        Reader.Start()
    End Sub

    Private Sub ReadCommands()
        Dim Line As String = Console.ReadLine()
        Do While Line IsNot Nothing
            UIThread.Send(AddressOf RunCommand, Line)
            Line = Console.ReadLine()
        Loop
        UIThread.Send(Sub(State) Application.Exit(), Nothing)
    End Sub

    Private Sub RunCommand(ByVal Line As Object)
        Dim Fields() As String = CStr(Line).Trim().Split(New Char() {" "c}, 2)
        Dim Handler As String = Nothing
        If Fields(0) = "" Then Return
        If Not Handlers.TryGetValue(Fields(0), Handler) Then
            Console.WriteLine("No handler was added with ID " & Fields(0))
            Return
        End If
        Try
            CallByName(Callback, Handler, CallType.Method, "MI:" & If(Fields.Length > 1, Fields(1), ""))
        Catch ex As Exception
            Console.WriteLine("Error in " & Handler & ": " & ex.GetBaseException().Message)
        End Try
    End Sub
End Class
