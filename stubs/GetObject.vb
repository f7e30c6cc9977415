' Stand-in for one member of Visual Basic's runtime, GetObject(, ProgId), built into App.exe only
' off Windows. Mono's runtime has no running object table and throws error 429 for that form, so
' this hands back what CreateObject(ProgId) makes: the class beside the program whose ProgId fits.
' With no such class there, CreateObject throws error 429 as GetObject would with no host open.
Module ComStandIn
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Return CreateObject([Class])
    End Function
End Module
