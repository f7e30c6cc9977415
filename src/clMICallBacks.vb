' Lets a MapInfo user view and edit cell neighbour relations in the ExistingNeighbours table by
' sending MapBasic statements through Form1.mi Do and Eval. WhichRAT sets the shared RAT mode from
' the first relation row. DisplayCellNeighbours turns a map click into a highlighted cell with
' drawn relation lines, and stores that cell in CurrentSelectedFddCell and SourceRNC. AddNcell or
' RemoveNcell then edit relations between that cell and a second clicked cell before redrawing.
' Edits are tracked in the Method column, which ShowChanges and ExportNcellList read back, so RAT
' must be set and a cell displayed before relations are added or removed.
Option Explicit On 
''' <summary>
''' One instance has to serve every callback of a session, because the cell picked by one click and
''' the RAT mode live in its fields and are read by later calls.
''' </summary>
Public Class clMICallBacks
    ''' <summary>
    ''' Holds the comma-separated fields of the latest command string once its three-character
    ''' prefix is cut off; DisplayCellNeighbours and ModifyNeighbourRelation both overwrite it.
    ''' </summary>
    Dim CmdArray() As String
    ''' <summary>
    ''' Click coordinates from the first two command fields, passed unchanged as text into
    ''' SearchPoint.
    ''' </summary>
    Dim x As String, y As String
    ''' <summary>
    ''' CurrentSelectedFddCell and SourceRNC are set by DisplayCellNeighbours for the clicked UMTS
    ''' cell, and ModifyNeighbourRelation later reads them as the source side of each relation; RAT
    ''' holds "3G - 3G" or "3G - 2G" once WhichRAT has matched, and otherwise keeps its earlier
    ''' value.
    ''' </summary>
    Dim CurrentSelectedFddCell As String, SourceRNC As String, RAT As String
    ''' <summary>
    ''' Table and column names come from application settings and are spliced as they are into
    ''' MapBasic statements, so the same code runs against differently named cell tables.
    ''' </summary>
    Dim UMTSCellTable, UMTSCellIdColumn, GSMCellTable, GSMCellIdColumn, RNCIdColumn As String
    ''' <summary>
    ''' Reads the settings once per instance; a key missing from the configuration leaves its field
    ''' Nothing.
    ''' </summary>
    Sub New()
        UMTSCellTable = System.Configuration.ConfigurationSettings.AppSettings("UMTSCellTable")
        UMTSCellIdColumn = System.Configuration.ConfigurationSettings.AppSettings("UMTSCellIdColumn")
        GSMCellTable = System.Configuration.ConfigurationSettings.AppSettings("GSMCellTable")
        GSMCellIdColumn = System.Configuration.ConfigurationSettings.AppSettings("GSMCellIdColumn")
        RNCIdColumn = System.Configuration.ConfigurationSettings.AppSettings("RNCIdColumn")
    End Sub
    ''' <summary>
    ''' Chooses the mode from the first character of column 2 in the first ExistingNeighbours row:
    ''' "W" gives 3G - 3G, "G" gives 3G - 2G, and any other character leaves RAT unchanged. The
    ''' table must already be open with at least one row, and the result is printed to the message
    ''' window.
    ''' </summary>
    Sub WhichRAT()
        Form1.mi.Do("Fetch First From ExistingNeighbours")
        If Left(Form1.mi.Eval("ExistingNeighbours.Col2"), 1) = "W" Then
            RAT = "3G - 3G"
        ElseIf Left(Form1.mi.Eval("ExistingNeighbours.Col2"), 1) = "G" Then
            RAT = "3G - 2G"
        End If
        Form1.mi.Do("Print """ & RAT & """")
    End Sub
    ''' <summary>
    ''' Passes straight to Form1.OpenNcellFile and ignores CommandInfo; any exception is shown in a
    ''' MapBasic Note, with its message quoted through MBString, so it is not thrown back to the
    ''' caller.
    ''' </summary>
    Sub OpenNeighbourFile(ByVal CommandInfo As String)
        Try
            Form1.OpenNcellFile()
        Catch ex As Exception
            Form1.mi.do("Note(""" & MBString(ex.Message) & "  Subroutine Select3G"")")
        End Try
    End Sub
    ''' <summary>
    ''' For each UMTS cell under the clicked point, prints its neighbour counts to the message
    ''' window and draws its relations. Outgoing relations get lines from the cell halfway to each
    ''' neighbour. In 3G - 3G mode, incoming relations get lines from each other cell halfway back,
    ''' so a two-way relation shows as one full line in two colours. Rows whose Method is "Remove"
    ''' are left out of both.
    ''' </summary>
    Sub DisplayCellNeighbours(ByVal CommandInfo As String)
        Dim Reciprocals As Integer, SourceLayer As String, SourceRow As String
        Dim ObjCount As Integer, NCell As String
        Dim NCount As Integer, N2Count As Integer, ThisNCell As String, FirstCount As Integer
        Dim NewSib11DchValue As String
        Dim Win As Integer, Count As Integer, ObjectsDimmed As Boolean
        Try
            'Returns an integer identifying the topmost window.
            Win = CInt(Val(Form1.mi.Eval("FrontWindow()")))
            FirstCount = 0
            ' Drops the three-character prefix, such as the "MI:" that ModifyNeighbourRelation
            ' builds, leaving "x,y"; a string shorter than three characters makes Right throw, and
            ' the Catch reports it.
            CommandInfo = Right(CommandInfo, Len(CommandInfo) - 3)
            CmdArray = Split(CommandInfo, ",")
            ' Progress bars stay off for the many statements below, and every exit path turns them
            ' back on.
            Form1.mi.Do("Set ProgressBars Off")
            ' WindowInfo returns its number as text, so the mapper constant is compared as a
            ' string.
            If Form1.mi.Eval("WindowInfo(" & Win.ToString & ", " & MenuConst.WIN_INFO_TYPE.ToString & ")") = MenuConst.WIN_MAPPER.ToString Then
                x = CmdArray(0) : y = CmdArray(1)
                ' Layer 0 is the cosmetic layer; making it editable lets the Create Line
                ' statements below draw into the map window.
                Form1.mi.Do("Set Map Layer 0 Editable On")
                ' Clears the lines and highlighted cells left by the previous click before
                ' anything new is drawn.
                Form1.mi.Do("Delete Object From WindowInfo(FrontWindow(), " & MenuConst.WIN_INFO_TABLE.ToString & ")")
                Form1.mi.Do("Delete Object From CosmeticTemp")
                ' SearchPoint returns how many objects lie at the point and fills the SearchInfo
                ' list read in the loop; a count of zero skips all drawing, leaving the map
                ' already cleared.
                ObjCount = Form1.mi.Eval("SearchPoint(" & Win.ToString & ", " & x & "," & y & ")")
                If ObjCount > 0 Then
                    ' fddcell and ncell are MapBasic variables read by the Create Line statements;
                    ' ObjectsDimmed tells the Catch block whether they need releasing.
                    Form1.mi.Do("Dim fddcell As Object")
                    Form1.mi.Do("Dim ncell As Object")
                    ObjectsDimmed = True
                    For Count = 1 To ObjCount Step 1
                        SourceLayer = Form1.mi.Eval("SearchInfo(" & Count.ToString & ", " & MenuConst.SEARCH_INFO_TABLE.ToString & ")")
                        SourceRow = Form1.mi.Eval("SearchInfo(" & Count.ToString & ", " & MenuConst.SEARCH_INFO_ROW.ToString & ")")
                        ' Only hits on the UMTS cell table are handled, so hits on other layers,
                        ' GSM cells included, are skipped.
                        If SourceLayer = UMTSCellTable Then
                            Form1.mi.Do("Fetch rec " & SourceRow & "From " & SourceLayer)
                            ' Chr$(12) clears the message window, so each click shows only its own
                            ' summary.
                            Form1.mi.Do("Print Chr$(12)")
                            Form1.mi.Do("Print ""Type:  " & RAT & """")
                            Form1.mi.Do("Print ""Cell:   "" & " & SourceLayer & "." & UMTSCellIdColumn)
                            ' These two values stay in fields after the method returns;
                            ' ModifyNeighbourRelation uses them as the source cell and source RNC.
                            CurrentSelectedFddCell = Form1.mi.Eval(SourceLayer & "." & UMTSCellIdColumn)
                            SourceRNC = Form1.mi.Eval(SourceLayer & "." & RNCIdColumn)
                            ' FDDcells holds the selected cell's own row so its object can become
                            ' fddcell, Ncells holds its outgoing relations, and SelectionInfo then
                            ' counts the rows of that latest selection.
                            Form1.mi.Do("Select * From " & UMTSCellTable & " Where " & UMTSCellIdColumn & " = """ & MBString(CurrentSelectedFddCell) & """ Into FDDcells")
                            Form1.mi.Do("Select * From ExistingNeighbours Where Cell_Source = """ & MBString(CurrentSelectedFddCell) & """ And Method <> ""Remove"" Into Ncells")
                            N2Count = CInt(Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")))
                            Form1.mi.Do("Print ""Number of Neighbours: " & N2Count.ToString & """")
                            ' More than 16 neighbours in 3G - 2G mode, or more than 32 in 3G - 3G
                            ' mode, sets the message font colour to 16711680 instead of 0 so an
                            ' overfull list stands out; the font stays set for every line printed
                            ' after it.
                            If N2Count > 16 And RAT = "3G - 2G" Then
                                Form1.mi.do("Set Window Message Font(""Arial"", 1, 10, 16711680)")
                            ElseIf N2Count > 32 And RAT = "3G - 3G" Then
                                Form1.mi.do("Set Window Message Font(""Arial"", 1, 10, 16711680)")
                            Else
                                Form1.mi.do("Set Window Message Font(""Arial"", 1, 10, 0)")
                            End If
                            ' Walks Ncells by row number from 1 to the count just printed, and
                            ' fddcell is reassigned from FDDcells on each pass.
                            For NCount = 1 To N2Count Step 1
                                Form1.mi.Do("Fetch First From FDDcells")
                                Form1.mi.Do("fddcell = FDDcells.obj")
                                Form1.mi.Do("Fetch Rec " & NCount.ToString & " From Ncells")
                                ThisNCell = Form1.mi.Eval("Ncells.Cell_Target")
                                ' In 3G - 3G mode the pen follows the pending NewSib11OrDchValue
                                ' when Method is "Modify" and the stored sib11OrDchUsage
                                ' otherwise: sib11AndDch is red and counted in FirstCount,
                                ' dchUsage is orange, and other stored values are black.
                                If RAT = "3G - 3G" Then
                                    If Form1.mi.Eval("Ncells.Method") = "Modify" Then
                                        If Form1.mi.Eval("Ncells.NewSib11OrDchValue") = "sib11AndDch" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(255, 0, 0)) "
                                            FirstCount = FirstCount + 1
                                        ElseIf Form1.mi.Eval("Ncells.NewSib11OrDchValue") = "dchUsage" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(255, 155, 0)) "
                                        End If
                                    Else
                                        If Form1.mi.Eval("Ncells.sib11OrDchUsage") = "sib11AndDch" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(255, 0, 0)) "
                                            FirstCount = FirstCount + 1
                                        ElseIf Form1.mi.Eval("Ncells.sib11OrDchUsage") = "dchUsage" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(255, 155, 0)) "
                                        Else
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 0, 0)) "
                                        End If
                                    End If
                                    Form1.mi.Do("Select * From " & UMTSCellTable & " Where " & UMTSCellIdColumn & " = """ & MBString(ThisNCell) & """ Into NeighbourCell")
                                ElseIf RAT = "3G - 2G" Then
                                    NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 0, 0)) "
                                    Form1.mi.do("Select * From " & GSMCellTable & " Where " & GSMCellIdColumn & " = """ & MBString(ThisNCell) & """ Into NeighbourCell")
                                End If
                                ' ncell comes from the first row of NeighbourCell, so when a
                                ' target id occurs more than once in the cell table only the first
                                ' match is drawn.
                                Form1.mi.Do("Fetch First From NeighbourCell")
                                Form1.mi.Do("ncell = NeighbourCell.obj")
                                ' In 3G - 2G mode the line runs from centroid to centroid, and the
                                ' GSM neighbour is restyled and copied into CosmeticTemp, which
                                ' the next click clears.
                                If RAT = "3G - 2G" Then
                                    Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell),CentroidY(ncell)) " & NewSib11DchValue)
                                    Form1.mi.Do("Alter Object ncell Info " & MenuConst.OBJ_INFO_BRUSH.ToString & ", MakeBrush(14, RGB(255,0,0), RGB(0,255,0))")
                                    Form1.mi.Do("Insert Into CosmeticTemp (Obj) Values ( ncell )")
                                Else
                                    ' The four branches pick signs so the end point is always the
                                    ' midpoint: with fddcell at (0, 0) and ncell at (10, 4), X is
                                    ' 10 - |10 - 0| / 2 = 5 and Y is 4 - |4 - 0| / 2 = 2, giving
                                    ' (5, 2). Stopping halfway leaves the other half for the
                                    ' reciprocal line drawn below.
                                    If Val(Form1.mi.Eval("CentroidX(fddcell)")) < Val(Form1.mi.Eval("CentroidX(ncell)")) Then
                                        If Val(Form1.mi.Eval("CentroidY(fddcell)")) < Val(Form1.mi.Eval("CentroidY(ncell)")) Then
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)-Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)-Abs((CentroidY(ncell)-CentroidY(fddcell))/2)) " & NewSib11DchValue)
                                        Else
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)-Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)+Abs((CentroidY(ncell)-CentroidY(fddcell))/2)) " & NewSib11DchValue)
                                        End If
                                    Else
                                        If Val(Form1.mi.Eval("CentroidY(fddcell)")) < Val(Form1.mi.Eval("CentroidY(ncell)")) Then
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)+Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)-Abs((CentroidY(ncell)-CentroidY(fddcell))/2))  " & NewSib11DchValue)
                                        Else
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)+Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)+Abs((CentroidY(ncell)-CentroidY(fddcell))/2))  " & NewSib11DchValue)
                                        End If
                                    End If
                                End If
                            Next
                            ' Reciprocals are rows whose target is the selected cell, again
                            ' without "Remove" rows; Ncells is replaced, so the outgoing rows are
                            ' no longer reachable after this.
                            If RAT = "3G - 3G" Then
                                Form1.mi.do("Select * From ExistingNeighbours Where Cell_Target = """ & MBString(CurrentSelectedFddCell) & """ And Method <> ""Remove"" Into Ncells")
                                Reciprocals = CInt(Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")))
                                Form1.mi.Do("Print ""Number of Reciprocals: " & Reciprocals.ToString & """")
                                ' More than 16 outgoing sib11AndDch relations switch the font
                                ' colour before that count is printed; otherwise the colour chosen
                                ' by the neighbour count carries on.
                                If FirstCount > 16 Then
                                    Form1.mi.do("Set Window Message Font(""Arial"", 1, 10, 16711680)")
                                End If
                                Form1.mi.Do("Print ""Number of sib11AndDch Ncells: " & FirstCount.ToString & """")
                                ' N2Count is reused as the row index. For each reciprocal row,
                                ' fddcell becomes the other cell and ncell the selected cell, so
                                ' the half line starts at the other cell.
                                For N2Count = 1 To Reciprocals Step 1
                                    Form1.mi.Do("Fetch Rec " & N2Count.ToString & " From Ncells")
                                    ThisNCell = Form1.mi.Eval("Ncells.Cell_Source")
                                    Form1.mi.do("Select * From " & UMTSCellTable & " Where " & UMTSCellIdColumn & " = """ & MBString(ThisNCell) & """ Into TmpFddCell")
                                    Form1.mi.do("Fetch First From TmpFddCell")
                                    Form1.mi.do("fddcell = TmpFddCell.obj")
                                    NCell = Form1.mi.Eval("Ncells.Cell_Target")
                                    Form1.mi.do("Select * From " & UMTSCellTable & " Where " & UMTSCellIdColumn & " = """ & MBString(NCell) & """ Into NeighbourCell")
                                    Form1.mi.Do("Fetch First From NeighbourCell")
                                    Form1.mi.Do("ncell = NeighbourCell.obj")
                                    ' The other cell is restyled and copied into CosmeticTemp, so
                                    ' cells that list the selected cell as a neighbour are
                                    ' highlighted.
                                    Form1.mi.Do("Alter Object fddcell Info " & MenuConst.OBJ_INFO_BRUSH.ToString & ", MakeBrush(14, RGB(255,0,0), RGB(0,255,0))")
                                    Form1.mi.Do("Insert Into CosmeticTemp (Obj) Values ( fddcell )")
                                    ' Reciprocal pens mirror the outgoing ones in blues,
                                    ' sib11AndDch blue, dchUsage light blue and anything else
                                    ' black, with a pending "Modify" value taking precedence over
                                    ' the stored one.
                                    If Form1.mi.Eval("Ncells.Method") = "Modify" Then
                                        If Form1.mi.Eval("Ncells.NewSib11OrDchValue") = "sib11AndDch" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 0, 255)) "
                                        ElseIf Form1.mi.Eval("Ncells.NewSib11OrDchValue") = "dchUsage" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 200, 255)) "
                                        Else
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 0, 0)) "
                                        End If
                                    Else
                                        If Form1.mi.Eval("Ncells.sib11OrDchUsage") = "sib11AndDch" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 0, 255)) "
                                        ElseIf Form1.mi.Eval("Ncells.sib11OrDchUsage") = "dchUsage" Then
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 200, 255)) "
                                        Else
                                            NewSib11DchValue = " Pen MakePen(2, 59, RGB(0, 0, 0)) "
                                        End If
                                    End If
                                    ' Same midpoint rule as the outgoing lines, measured from the
                                    ' other cell toward the selected one.
                                    If Val(Form1.mi.Eval("CentroidX(fddcell)")) < Val(Form1.mi.Eval("CentroidX(ncell)")) Then
                                        If Val(Form1.mi.Eval("CentroidY(fddcell)")) < Val(Form1.mi.Eval("CentroidY(ncell)")) Then
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)-Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)-Abs((CentroidY(ncell)-CentroidY(fddcell))/2))  " & NewSib11DchValue)
                                        Else
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)-Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)+Abs((CentroidY(ncell)-CentroidY(fddcell))/2)) " & NewSib11DchValue)
                                        End If
                                    Else
                                        If Val(Form1.mi.Eval("CentroidY(fddcell)")) < Val(Form1.mi.Eval("CentroidY(ncell)")) Then
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)+Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)-Abs((CentroidY(ncell)-CentroidY(fddcell))/2)) " & NewSib11DchValue)
                                        Else
                                            Form1.mi.do("Create Line Into Window FrontWindow() (CentroidX(fddcell),CentroidY(fddcell)) (CentroidX(ncell)+Abs((CentroidX(ncell)-CentroidX(fddcell))/2),CentroidY(ncell)+Abs((CentroidY(ncell)-CentroidY(fddcell))/2)) " & NewSib11DchValue)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                    ' These release the MapBasic variables declared before the loop. The catch
                    ' block does the same while they are declared, so a failed run leaves no
                    ' stale declarations.
                    Form1.mi.do("UnDim fddcell")
                    Form1.mi.do("UnDim ncell")
                    ObjectsDimmed = False
                    ' Each temporary selection is closed only if present, since a click whose hits
                    ' include no UMTS cell creates none of them and TmpFddCell exists only after
                    ' the 3G - 3G reciprocal pass.
                    If TableExists("TmpFddCell") Then
                        Form1.mi.do("Close Table TmpFddCell")
                    End If
                    If TableExists("NeighbourCell") Then
                        Form1.mi.do("Close Table NeighbourCell")
                    End If
                    If TableExists("Ncells") Then
                        Form1.mi.do("Close Table Ncells")
                    End If
                    If TableExists("FDDcells") Then
                        Form1.mi.do("Close Table FDDcells")
                    End If
                    ' Re-enables two buttons by ID after any click that hit at least one object.
                    Form1.mi.do("Alter Button ID 551 Enable")
                    Form1.mi.do("Alter Button ID 552 Enable")
                End If
            Else
                ' A front window that is not a map is turned away before any drawing or deletion.
                Form1.mi.Do("Note(""This tool only works on Map windows."")")
                Form1.mi.Do("Set ProgressBars On")
                Exit Sub
            End If
            Form1.mi.Do("Set ProgressBars On")
        Catch ex As Exception
            Form1.mi.Do("Note(""" & MBString(ex.Message) & "  Subroutine DisplayCellNeighbours"")")
            If ObjectsDimmed Then
                Form1.mi.do("UnDim fddcell")
                Form1.mi.do("UnDim ncell")
            End If
            Form1.mi.Do("Set ProgressBars On")
        End Try
    End Sub
    ''' <summary>
    ''' AddNcell and RemoveNcell differ only in the action they pass to the shared routine.
    ''' </summary>
    Sub AddNcell(ByVal CommandInformation As String)
        ModifyNeighbourRelation(CommandInformation, "Add")
    End Sub
    Sub RemoveNcell(ByVal CommandInformation As String)
        ModifyNeighbourRelation(CommandInformation, "Remove")
    End Sub
    ''' <summary>
    ''' Adds or removes the relation from the displayed cell to a clicked cell, and in 3G - 3G mode
    ''' the reverse relation too, by marking rows instead of losing them: original rows get Method
    ''' "Remove" or "Modify", rows created here carry "Add", and undoing a pending change restores
    ''' the earlier state. Afterwards it commits ExistingNeighbours and redraws the displayed cell.
    ''' </summary>
    Private Sub ModifyNeighbourRelation(ByVal CommandInfo As String, ByVal Action As String)
        Dim NeighbourCell As String, SourceCellTableName As String, NcellRow As String, ShiftKey As String, CtrlKey As String
        Dim Win As Integer, NewSib11Value As String, NewDchValue As String
        Dim NcellRows() As String, CellTableArray() As String, ThisRNC As String, GCgi As String
        Dim CellobjDimmed As Boolean
        Try
            Win = CInt(Val(Form1.mi.Eval("FrontWindow()")))
            ' Indices 1 to 20 are used, so a click that hits more than 20 objects raises an index
            ' error that the Catch reports.
            ReDim NcellRows(20)
            ReDim CellTableArray(20)
            CommandInfo = Right(CommandInfo, Len(CommandInfo) - 3)
            CmdArray = Split(CommandInfo, ",")
            If Form1.mi.Eval("WindowInfo(" & Win.ToString & ", " & MenuConst.WIN_INFO_TYPE.ToString & ")") = MenuConst.WIN_MAPPER.ToString Then
                ' The third and fourth fields are the "T" or "F" flags of the Shift and Ctrl keys.
                x = CmdArray(0) : y = CmdArray(1) : ShiftKey = CmdArray(2) : CtrlKey = CmdArray(3)
                ' Ctrl sets the usage for the forward relation and Shift sets it for the reverse
                ' one, each meaning dchUsage when pressed and sib11AndDch otherwise; Ctrl alone
                ' gives forward dchUsage and reverse sib11AndDch. A flag other than "T" or "F"
                ' stops with a note.
                If CtrlKey = "T" And ShiftKey = "T" Then
                    NewSib11Value = "dchUsage"
                    NewDchValue = "dchUsage"
                ElseIf CtrlKey = "T" And ShiftKey = "F" Then
                    NewSib11Value = "dchUsage"
                    NewDchValue = "sib11AndDch"
                ElseIf CtrlKey = "F" And ShiftKey = "T" Then
                    NewSib11Value = "sib11AndDch"
                    NewDchValue = "dchUsage"
                ElseIf CtrlKey = "F" And ShiftKey = "F" Then
                    NewSib11Value = "sib11AndDch"
                    NewDchValue = "sib11AndDch"
                Else
                    Form1.mi.do("Note(""Something wrong with shift and control keys"")")
                    Exit Sub
                End If
                Dim ObjCount As Integer, ObjInfo As Integer, Count As Integer
                ObjCount = Form1.mi.Eval("SearchPoint(" & Win.ToString & ", " & x & "," & y & ")")
                ' A click that hits nothing does nothing.
                If ObjCount = 0 Then
                Else
                    ' All search results are copied first, because the DisplayCellNeighbours call
                    ' inside the next loop runs its own SearchPoint, which replaces the SearchInfo
                    ' list.
                    For ObjInfo = 1 To ObjCount Step 1
                        CellTableArray(ObjInfo) = Form1.mi.Eval("SearchInfo(" & ObjInfo.ToString & ", " & MenuConst.SEARCH_INFO_TABLE.ToString & ")")
                        NcellRows(ObjInfo) = Form1.mi.Eval("SearchInfo(" & ObjInfo.ToString & ", " & MenuConst.SEARCH_INFO_ROW.ToString & ")")
                    Next
                    For Count = 1 To ObjCount Step 1
                        SourceCellTableName = CellTableArray(Count)
                        NcellRow = NcellRows(Count)
                        ' Only hits on the cell table matching the mode count: UMTS cells in 3G -
                        ' 3G mode and GSM cells in 3G - 2G mode.
                        If (SourceCellTableName = UMTSCellTable And RAT = "3G - 3G") Or (SourceCellTableName = GSMCellTable And RAT = "3G - 2G") Then
                            Form1.mi.do("Fetch rec " & NcellRow & "From " & SourceCellTableName)
                            If RAT = "3G - 3G" Then
                                NeighbourCell = Form1.mi.Eval(SourceCellTableName & "." & UMTSCellIdColumn)
                                ThisRNC = Form1.mi.Eval(SourceCellTableName & "." & RNCIdColumn)
                            ElseIf RAT = "3G - 2G" Then
                                NeighbourCell = Form1.mi.Eval(SourceCellTableName & "." & GSMCellIdColumn)
                                ' The GSM target's CGI is its CI, LAC, MCC and MNC columns joined
                                ' by dots, for example 1234.56.234.10.
                                GCgi = Form1.mi.Eval(SourceCellTableName & ".CI") + "." + Form1.mi.Eval(SourceCellTableName & ".LAC") + "." + Form1.mi.Eval(SourceCellTableName & ".MCC") + "." + Form1.mi.Eval(SourceCellTableName & ".MNC")
                            End If
                            ' Clicking the displayed cell itself ends the whole call, later hits
                            ' included.
                            If NeighbourCell = CurrentSelectedFddCell Then
                                Exit Sub
                            End If
                            ' RelationExists holds every row for the forward pair whatever its
                            ' Method, so its row count decides the case below.
                            Form1.mi.do("Select * From ExistingNeighbours Where Cell_Source = """ & MBString(CurrentSelectedFddCell) & """ And Cell_Target = """ & MBString(NeighbourCell) & """ Into RelationExists")
                            If Action = "Add" Then
                                ' With no row yet, a new row is inserted with Method "Add". The
                                ' value lists go by position, so they rely on the column order of
                                ' ExistingNeighbours: the 3G row is source, target, both RNCs,
                                ' usage, an empty field and Method, while the 2G row is source,
                                ' target, source RNC, Method and CGI.
                                If Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")) = 0 Then
                                    If RAT = "3G - 3G" Then
                                        Form1.mi.do("Insert Into ExistingNeighbours Values (""" & MBString(CurrentSelectedFddCell) & """, """ & MBString(NeighbourCell) & """,""" & MBString(SourceRNC) & """,""" & MBString(ThisRNC) & """, """ & NewSib11Value & """, """", ""Add"")")
                                    ElseIf RAT = "3G - 2G" Then
                                        Form1.mi.do("Insert Into ExistingNeighbours Values (""" & MBString(CurrentSelectedFddCell) & """, """ & MBString(NeighbourCell) & """,""" & MBString(SourceRNC) & """,""Add"",""" & MBString(GCgi) & """)")
                                    End If
                                ElseIf Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")) = 1 Then
                                    ' An existing row whose Method is empty, "Add" or "Modify" is
                                    ' left as it is. A row marked "Remove" is revived: in 3G - 3G
                                    ' mode Method is cleared if the stored usage equals the
                                    ' requested one, restoring the original, and otherwise becomes
                                    ' "Modify" with the requested value; in 3G - 2G mode Method is
                                    ' simply cleared.
                                    If Form1.mi.Eval("RelationExists.Method") = "" Then
                                    ElseIf Form1.mi.Eval("RelationExists.Method") = "Add" Then
                                    ElseIf Form1.mi.Eval("RelationExists.Method") = "Remove" Then
                                        If RAT = "3G - 3G" Then
                                            If Form1.mi.Eval("RelationExists.sib11OrDchUsage") = NewSib11Value Then
                                                Form1.mi.do("Update RelationExists Set Method = """" ")
                                            Else
                                                Form1.mi.do("Update RelationExists Set Method = ""Modify"" ")
                                                Form1.mi.do("Update RelationExists Set NewSib11OrDchValue = """ & NewSib11Value & """ ")
                                            End If
                                        Else
                                            Form1.mi.do("Update Selection Set Method = """" ")
                                        End If
                                    End If
                                Else
                                    ' Two or more rows for one pair is reported, and nothing is
                                    ' changed.
                                    Form1.mi.Do("Note ""More than one defn of neighbour!""")
                                End If
                            ElseIf Action = "Remove" Then
                                ' Removal acts only on exactly one matching row. An original row
                                ' ("") is marked "Remove", and in 3G - 2G mode also gets the
                                ' clicked cell's CGI; a row added by this tool is deleted
                                ' outright; a "Modify" row becomes "Remove" with its pending value
                                ' cleared; a "Remove" row stays.
                                If Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")) = 1 Then
                                    If Form1.mi.Eval("RelationExists.Method") = "" Then
                                        Form1.mi.do("Update RelationExists Set Method = ""Remove"" ")
                                        If RAT = "3G - 2G" Then
                                            Form1.mi.do("Update RelationExists Set CGI_Target = """ & MBString(GCgi) & """ ")
                                        End If
                                    ElseIf Form1.mi.Eval("RelationExists.Method") = "Add" Then
                                        Form1.mi.do("Delete From RelationExists")
                                    ElseIf Form1.mi.Eval("RelationExists.Method") = "Modify" Then
                                        Form1.mi.do("Update RelationExists Set Method = ""Remove"" ")
                                        Form1.mi.do("Update RelationExists Set NewSib11OrDchValue = """" ")
                                    ElseIf Form1.mi.Eval("RelationExists.Method") = "Remove" Then
                                    End If
                                End If
                            Else
                                Form1.mi.do("Note(""Error with add/remove!"")")
                                Exit Sub
                            End If
                            ' The same rules apply to the reverse relation, from the clicked cell
                            ' back to the displayed one, with the Shift-chosen usage and the two
                            ' RNCs swapped; here any non-zero row count counts as existing,
                            ' without the duplicate note.
                            If RAT = "3G - 3G" Then
                                Form1.mi.do("Select * From ExistingNeighbours Where Cell_Source = """ & MBString(NeighbourCell) & """ And Cell_Target = """ & MBString(CurrentSelectedFddCell) & """ Into RelationExists")
                                If Action = "Add" Then
                                    If Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")) = 0 Then
                                        Form1.mi.do("Insert Into ExistingNeighbours Values (""" & MBString(NeighbourCell) & """, """ & MBString(CurrentSelectedFddCell) & """,""" & MBString(ThisRNC) & """,""" & MBString(SourceRNC) & """, """ & NewDchValue & """, """", ""Add"")")
                                    Else
                                        If Form1.mi.Eval("RelationExists.Method") = "" Then
                                        ElseIf Form1.mi.Eval("RelationExists.Method") = "Add" Then
                                        ElseIf Form1.mi.Eval("RelationExists.Method") = "Remove" Then
                                            If RAT = "3G - 3G" Then
                                                If Form1.mi.Eval("RelationExists.sib11OrDchUsage") = NewDchValue Then
                                                    Form1.mi.do("Update Selection Set Method = """" ")
                                                Else
                                                    Form1.mi.do("Update RelationExists Set Method = ""Modify"" ")
                                                    Form1.mi.do("Update RelationExists Set NewSib11OrDchValue = """ & NewDchValue & """ ")
                                                End If
                                            Else
                                                Form1.mi.do("Update Selection Set Method = """" ")
                                            End If
                                        End If
                                    End If
                                ElseIf Action = "Remove" Then
                                    If Val(Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")) = 1 Then
                                        If Form1.mi.Eval("RelationExists.Method") = "" Then
                                            Form1.mi.do("Update RelationExists Set Method = ""Remove"" ")
                                        ElseIf Form1.mi.Eval("RelationExists.Method") = "Add" Then
                                            Form1.mi.do("Delete From RelationExists")
                                        ElseIf Form1.mi.Eval("RelationExists.Method") = "Modify" Then
                                            Form1.mi.do("Update RelationExists Set Method = ""Remove"" ")
                                            Form1.mi.do("Update RelationExists Set NewSib11OrDchValue = """" ")
                                        ElseIf Form1.mi.Eval("RelationExists.Method") = "Remove" Then
                                        End If
                                    End If
                                End If
                            End If
                            ' Closes the helper selection, then commits so that each add or remove
                            ' is saved to ExistingNeighbours straight away.
                            If TableExists("RelationExists") Then
                                Form1.mi.do("Close Table RelationExists")
                            End If
                            If TableExists("ExistingNeighbours") Then
                                Form1.mi.Do("Commit Table ExistingNeighbours")
                            End If
                            ' The displayed cell's centroid is turned into an "MI:x,y" command, so
                            ' DisplayCellNeighbours searches at that point and redraws with the
                            ' updated relations; this also refreshes CurrentSelectedFddCell and
                            ' SourceRNC from the UMTS cell it finds there.
                            Form1.mi.do("Dim Cellobj As Object")
                            CellobjDimmed = True
                            Form1.mi.do("Select * From " & UMTSCellTable & " Where " & UMTSCellIdColumn & " = """ & MBString(CurrentSelectedFddCell) & """ Into TmpCell ")
                            ' Selection is TmpCell here, the latest selection, and the object of
                            ' its current row is read.
                            Form1.mi.do("Cellobj = Selection.obj")
                            CommandInfo = "MI:" + Form1.mi.Eval("CentroidX(Cellobj)") + "," + Form1.mi.Eval("CentroidY(Cellobj)")
                            Form1.mi.do("UnDim Cellobj")
                            CellobjDimmed = False
                            If TableExists("TmpCell") Then
                                Form1.mi.do("Close Table TmpCell")
                            End If
                            DisplayCellNeighbours(CommandInfo)
                        End If
                    Next
                End If
            Else
                Form1.mi.Do("Note(""This tool only works on Map windows."")")
                Exit Sub
            End If
        Catch ex As Exception
            Form1.mi.do("Note(""" & MBString(ex.Message) & "  Subroutine ModifyNeighbourRelation"")")
            If CellobjDimmed Then Form1.mi.do("UnDim Cellobj")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a layer that labels each cell with its neighbour count. Relations are grouped by
    ''' source cell, and the UMTS cell table is saved as NeighbourCount.TAB in the program folder
    ''' and reopened. Its named columns are dropped and NumberOfNeigbours is added, filled from the
    ''' second column of CalcNeighbours and shown as labels. The dropped column names are fixed, so
    ''' the cell table has to carry them.
    ''' </summary>
    Sub CountNeighbours(ByVal CommandInfo As String)
        Form1.mi.do("Set ProgressBars Off")
        Form1.mi.do("Select Cell_Source, Count(*) from ExistingNeighbours group by Cell_Source into CalcNeighbours")
        Form1.mi.do("Commit Table " & UMTSCellTable & " As """ & Application.StartupPath & "\NeighbourCount.TAB"" TYPE NATIVE ")
        Form1.mi.do("Open Table """ & Application.StartupPath & "\NeighbourCount.TAB"" As NeighbourCount Interactive")
        Form1.mi.do("Add Map Auto Layer NeighbourCount")
        Form1.mi.do("Alter Table NeighbourCount ( drop Site_Name,cellId,deci_lat,deci_lon,Easting,Northing,Label,Beamwidth,Radius,Azimuth,AntennaType,AntennaHeight,MechanicalTilt,RNC_Name,RNC_ID,ActualEndInService3G,locationAreaCode,routingAreaCode,dlFrequencyNumber,ulFrequencyNumber,maxTxPower,pcpichPower,primaryScramblingCode add NumberOfNeigbours Smallint ) Interactive")
        Form1.mi.Do("Add Column ""NeighbourCount"" (NumberOfNeigbours) From CalcNeighbours Set To COL2 Where COL1 = COL1 ")
        Form1.mi.do("Add Map Layer NeighbourCount")
        Form1.mi.do("Set Map Layer 1 Label With NumberOfNeigbours Auto On Overlap On Font (""Arial"",0,7,0)")
        Form1.mi.do("Set Map Order 2, 1")
        Form1.mi.do("Set ProgressBars On")
    End Sub
    ''' <summary>
    ''' Adds an NcellDis column to ExistingNeighbours, joins centroid coordinates from the
    ''' _3G_Mapper table as dynamic columns, fills NcellDis with the distance in kilometres between
    ''' them, and browses the relations sorted with the longest first.
    ''' </summary>
    Sub CalcNeighbourDistance(ByVal CommandInfo As String)
        Form1.mi.do("Alter Table ExistingNeighbours ( add NcellDis SmallInt ) Interactive")
        Form1.mi.do("Add Column ExistingNeighbours (CellSourceX Float)From _3G_Mapper Set To CentroidX(obj) Where COL1 = COL2  Dynamic")
        Form1.mi.do("Add Column ExistingNeighbours (CellSourceY Float)From _3G_Mapper Set To CentroidY(obj) Where COL1 = COL2  Dynamic")
        Form1.mi.do("Add Column ExistingNeighbours (CellTargetX Float)From _3G_Mapper Set To CentroidX(obj) Where COL2 = COL2  Dynamic")
        Form1.mi.do("Add Column ExistingNeighbours (CellTargetY Float)From _3G_Mapper Set To CentroidY(obj) Where COL2 = COL2  Dynamic")
        Form1.mi.do("Add Column ExistingNeighbours (Distance Float)From _3G_Mapper Set To CentroidY(obj) Where COL2 = COL2  Dynamic")
        Form1.mi.do("Update ExistingNeighbours Set NcellDis = Distance(CellSourceX,CellSourceY,CellTargetX,CellTargetY,""km"")")
        Form1.mi.do("Select Cell_Source, Cell_Target, NcellDis From ExistingNeighbours Order by NcellDis desc into Selection")
        Form1.mi.do("Browse * From Selection")
    End Sub
    ''' <summary>
    ''' Pending edits are the rows whose Method is not empty, such as the "Add", "Modify" and
    ''' "Remove" marks set by ModifyNeighbourRelation.
    ''' </summary>
    Sub ShowChanges(ByVal CommandInfo As String)
        Form1.mi.do("Select * from ExistingNeighbours where Method <> """" into Changes")
        Form1.mi.do("Browse * from Changes")
    End Sub
    ''' <summary>
    ''' Compares the name of each open table with TableName. With no tables open the loop never runs
    ''' and the result stays False, and after a match Exit For keeps True.
    ''' </summary>
    Function TableExists(ByVal TableName As String) As Boolean
        Dim Count As Integer
        'returns true if the table of the same name exists.
        For Count = 1 To CInt(Val(Form1.mi.Eval("NumTables()"))) Step 1
            If Form1.mi.Eval("TableInfo(" & Count.ToString & "," & MenuConst.TAB_INFO_NAME.ToString & ")") = TableName Then
                TableExists = True
                Exit For
            Else
                TableExists = False
            End If
        Next
    End Function
    ''' <summary>
    ''' Nothing passes through unchanged; for example ab"c becomes ab""c, which MapBasic reads back
    ''' as ab"c inside a quoted literal.
    ''' </summary>
    Private Function MBString(ByVal Value As String) As String
        'doubles quotes so a value can stand inside a quoted MapBasic string
        If Value Is Nothing Then
            Return Value
        End If
        Return Value.Replace("""", """""")
    End Function
    ''' <summary>
    ''' Asks for a file name, with a default that names the mode, then writes every row with a
    ''' non-empty Method to a delimited file with column titles, overwriting any existing file; both
    ''' modes select the same rows. An unset RAT stops with a note, and a cancelled dialog returns
    ''' an empty name, which stops quietly.
    ''' </summary>
    Sub ExportNcellList(ByVal CommandInfo As String)
        Dim Filename As String, Changecount As String
        Try
            If RAT = "3G - 3G" Then
                Filename = Form1.mi.eval("FileSaveAsDlg (""" & System.Configuration.ConfigurationSettings.AppSettings("DefaultExportPath") & """, ""3G Ncell Delta.csv"", ""*.csv"", ""Select a 3G Neighbour File to Save"")")
                Form1.mi.do("Select * From ExistingNeighbours Where Method <> """" Into ExportSelection")
            ElseIf RAT = "3G - 2G" Then
                Filename = Form1.mi.eval("FileSaveAsDlg (""" & System.Configuration.ConfigurationSettings.AppSettings("DefaultExportPath") & """, ""2G Ncell Delta.csv"", ""*.csv"", ""Select a 2G Neighbour File to Save"")")
                Form1.mi.do("Select * From ExistingNeighbours Where Method <> """" Into ExportSelection")
            Else
                Form1.mi.do("Note(""Error, RAT not selected. File not Exported!"")")
                Exit Sub
            End If
            If Filename = "" Then
                Exit Sub
            End If
            Form1.mi.do("Export ExportSelection Into """ & Filename & """ Type ASCII Delimiter 44 Titles Overwrite")
            ' SelectionInfo counts the rows of ExportSelection, the latest selection, so the note
            ' reports how many changed relations were written.
            Changecount = Form1.mi.Eval("SelectionInfo(" & MenuConst.SEL_INFO_NROWS.ToString & ")")
            Form1.mi.do("Note(""" & Changecount & " changes exported."")")
        Catch ex As Exception
            Form1.mi.do("Note(""" & MBString(ex.Message) & "  Subroutine ExportNcellList"")")
        End Try
    End Sub
    Sub ShowHelp(ByVal CommandInfo As String)
        Dim MapInfoWindow As Integer
        ' The MapInfo main window handle is passed as the parent for ShellExecute, which opens
        ' ncells.chm from the program folder.
        MapInfoWindow = CInt(Val(Form1.mi.Eval("SystemInfo(" & MenuConst.SYS_INFO_MAPINFOWND.ToString & ")")))
        Form1.ShellExecute(MapInfoWindow, "open", Application.StartupPath & "\ncells.chm", "", "", 1)
    End Sub
    ''' <summary>
    ''' exitTool and ExitMapInfo differ only in the Boolean they pass to Form1.ExitTheTool.
    ''' </summary>
    Sub exitTool(ByVal CommandInfo As String)
        Form1.ExitTheTool(False)
    End Sub
    Sub ExitMapInfo(ByVal CommandInfo As String)
        Form1.ExitTheTool(True)
    End Sub
End Class
