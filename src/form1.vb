' Links this program to a running MapInfo Professional through OLE automation, then drives MapInfo
' by sending MapBasic statements with mi.do and reading results with mi.Eval. LinkToMapInfo has to
' succeed first, because every other method uses the shared mi field and the shared callback
' object. ConfigureMenu adds the tool's menu, toolbar buttons and its own Exit entry, each routed
' back to this program with Calling OLE. ExitTheTool removes those same IDs and ends the
' application. OpenNcellFile imports a CSV neighbour file as the MapInfo table ExistingNeighbours
' and gives it extra columns based on its column count.
Option Strict Off
Option Explicit On

Friend Class Form1
    Inherits System.Windows.Forms.Form

    ' Works for MapInfo 7.0
    '
    Declare Auto Function MoveWindow Lib "user32.dll" Alias "MoveWindow" (ByVal hWnd As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
    Declare Auto Function SetForegroundWindow Lib "user32" Alias "SetForegroundWindow" (ByVal hwnd As Integer) As Long
    'used to browse urls, easy
    Public Declare Function ShellExecute Lib "Shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    'for MAPINFO API applications
    Public Shared myCallBackObj As New clMICallBacks
    '
    ' Form1.vb
    '
    ' This class contains the main functions of the Neighbour Tool

    Public Shared mi
    '
    Public Function LinkToMapInfo() As Boolean
        Dim lMapInfoWindow As Integer
        Try
            ' The connection is made only once, because mi is shared; later calls return True at
            ' once and reuse it.
            If IsNothing(mi) Then
                ' get the running Mapinfo object
                mi = GetObject(, "MapInfo.Application")
                ' check to see that MapInfo is running
                If IsNothing(mi) = True Then
                    MsgBox("MapInfo could not be found, please open Mapinfo first!")
                    LinkToMapInfo = False
                    Exit Function
                Else
                    ' A new callback object replaces the shared one before it is registered with
                    ' SetCallback, so Calling OLE menu items and buttons are routed to this
                    ' instance.
                    myCallBackObj = New clMICallBacks
                    ' Section for making the callabacks from MapInfo to VB.NET
                    mi.SetCallback(myCallBackObj)
                    ' get the handle to MapInfo's main window
                    lMapInfoWindow = Val(mi.Eval("SystemInfo(" & MenuConst.SYS_INFO_MAPINFOWND & ")"))
                    SetForegroundWindow(lMapInfoWindow)
                    LinkToMapInfo = True
                End If
            Else
                LinkToMapInfo = True
            End If
        Catch ex As Exception
            ' GetObject throws rather than returning Nothing when no MapInfo instance is running;
            ' that case is recognised by its exact message text, and the function then returns its
            ' default of False.
            If ex.Message = "Cannot create ActiveX component." Then
                MsgBox("Cannot find MapInfo Professional, make sure it's open!", MsgBoxStyle.Exclamation, "Neighbour Tool")
            Else
                MsgBox("The following Error occured: " & ex.Message, MsgBoxStyle.OKOnly, "Sub LinkToMapInfo")
            End If
        End Try
    End Function

    '=====================================================
    Public Shared Sub ExitTheTool(ByVal CloseMapInfo As Boolean)
        Dim sQuery As String
        ' If any MapBasic statement fails, the remaining cleanup is skipped, but the catch still
        ' ends the application.
        Try
            'close the files
            If myCallBackObj.TableExists("ExistingNeighbours") Then mi.do("Close Table ExistingNeighbours")
            'and the own window
            mi.do("Delete Object From WindowInfo(FrontWindow(), " & MenuConst.WIN_INFO_TABLE & ")")
            ' restore the menu
            mi.do("Alter ButtonPad ID 3 Remove ID 550")
            ' These button and menu IDs are the ones ConfigureMenu adds, so the two lists must be
            ' kept in step.
            mi.do("Alter ButtonPad ID 3 Remove ID 551")
            mi.do("Alter ButtonPad ID 3 Remove ID 552")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 996")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 997")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 994")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 995")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 993")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 998")
            mi.do("Alter Menu ""&Neighbour Tool"" Remove ID 999")
            mi.do("Alter Menu Bar Remove ""&Neighbour Tool""")
            mi.do("Set Window Message Hide")
            mi.do("Set Window " & MenuConst.WIN_MAPINFO & " SysMenuClose On ")
            ' Removes the tool's own Exit item (ID 1139) and puts back MapInfo's standard Exit,
            ' which calls M_FILE_EXIT again.
            mi.do("Alter Menu ID 1 Remove ID 1139 ")
            sQuery = "Alter Menu ID 1 Add ""(-"" "
            sQuery = sQuery & "Alter Menu ID 1 Add ""Exit"" + Chr$(9) + ""Alt+F4 /W@%115"" "
            sQuery = sQuery & " ID " & MenuConst.M_FILE_EXIT & " Calling " & MenuConst.M_FILE_EXIT & " "
            mi.do(sQuery)
            If myCallBackObj.TableExists("CosmeticTemp") Then mi.do("Drop Table CosmeticTemp")
            If myCallBackObj.TableExists("NeighbourCount") Then mi.do("Drop Table NeighbourCount")
            ' MapInfo is told to quit while mi is still set, before the reference is dropped on
            ' the next line.
            If CloseMapInfo = True Then mi.do("Run Menu Command " & MenuConst.M_FILE_EXIT)
            If IsNothing(mi) = False Then mi = Nothing
            Application.Exit()
        Catch ex As Exception
            Application.Exit()
        End Try
    End Sub
    '
    Public Sub ConfigureMenu()
        Dim sQuery As String
        ' The menu items call OLE methods by name, so each name must match a method on the object
        ' registered with SetCallback.
        mi.do("Alter Menu Bar Add ""&Neighbour Tool""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""&Open Neighbour Table"" ID 996 Calling OLE ""OpenNeighbourFile""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""(-""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""Ex&port Delta File"" ID 997 Calling OLE ""ExportNcellList""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""&Browse Delta File"" ID 994 Calling OLE ""ShowChanges""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""&Count Neighbours"" ID 995 Calling OLE ""CountNeighbours""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""Show Neighbour &Distance"" ID 993 Calling OLE ""CalcNeighbourDistance""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""(-""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""&Help"" ID 998 Calling OLE ""ShowHelp""")
        mi.do("Alter Menu ""&Neighbour Tool"" Add ""&Exit"" ID 999 Calling OLE ""exitTool""")
        ' now add further menu entries
        ' special separator button
        sQuery = "Alter ButtonPad ID 3 Add Separator ToolButton Icon 253 ID 550"
        sQuery = sQuery + "HelpMsg " + Chr(34) + "Show the neighbours of a cell" + "\n" + "Show Neighbours" + Chr(34) + " Cursor " & MenuConst.MI_CURSOR_CROSSHAIR & " DrawMode " & MenuConst.DM_CUSTOM_POINT
        sQuery = sQuery + "Calling OLE ""DisplayCellNeighbours"" Show"
        mi.do(sQuery)
        'activate this button
        mi.do("Run Menu Command ID 550")
        ' set the button for adding neighbours
        sQuery = "Alter ButtonPad ID 3 Add ToolButton Icon 75 ID 551"
        sQuery = sQuery + "HelpMsg " + Chr(34) + "Add Neighbours" + "\n" + "Add Neighbours" + Chr(34) + " Cursor " & MenuConst.MI_CURSOR_CROSSHAIR & " DrawMode " & MenuConst.DM_CUSTOM_POINT
        sQuery = sQuery + "Calling OLE ""AddNcell"" Show"
        mi.do(sQuery)
        ' The add and remove buttons start disabled; OpenNcellFile also disables them each time a
        ' file is loaded.
        mi.do("Alter Button ID 551 Disable")
        'set the button for removing neighbours
        sQuery = "Alter ButtonPad ID 3 Add ToolButton Icon 76 ID 552"
        sQuery = sQuery + "HelpMsg " + Chr(34) + "Remove Neighbour Relations" + "\n" + "Remove Neighbours" + Chr(34) + " Cursor " & MenuConst.MI_CURSOR_CROSSHAIR & " DrawMode " & MenuConst.DM_CUSTOM_POINT
        sQuery = sQuery + "Calling OLE ""RemoveNcell"" Show"
        mi.do(sQuery)
        mi.do("Alter Button ID 552 Disable")
        'close window command
        mi.do("Set Window " & MenuConst.WIN_MAPINFO & " SysMenuClose Off" & vbTab)
        ' Exit
        mi.do("Alter Menu ID 1 Remove " & MenuConst.M_FILE_EXIT & " ")
        sQuery = "Alter Menu ID 1 Add ""(-"" "
        ' The replacement Exit keeps the Alt+F4 shortcut but uses ID 1139 and calls ExitMapInfo,
        ' so ExitTheTool can remove it by that ID.
        sQuery = sQuery + "Alter Menu ID 1 Add ""Exit"" + Chr$(9) + ""Alt+F4 /W@%115"" ID 1139"
        sQuery = sQuery + "Calling OLE ""ExitMapInfo"" "
        mi.do(sQuery)
    End Sub
    '=====================================================
    Public Shared Function OpenNcellFile() As Boolean
        Dim sNcellFileName, sPathNoExt, sFirstColumnName As String
        Dim NoOfCol As Integer
        Try
            ' The result stays True unless the dialog is cancelled, the first column is wrong or
            ' an exception is reported in a note.
            OpenNcellFile = True
            ' The dialog starts in the DefaultNcellPath folder from the application settings and
            ' returns an empty string when cancelled.
            sNcellFileName = mi.eval("FileOpenDlg (""" & System.Configuration.ConfigurationSettings.AppSettings("DefaultNcellPath") & """, """ & """, ""*.csv"", ""Select a 2G or 3G Neighbour File to Import"")")
            If sNcellFileName = "" Then
                OpenNcellFile = False
                Exit Function
            Else
                ' Drops the last four characters on the assumption that the file ends in ".csv",
                ' e.g. "D:\n\cells.csv" gives "D:\n\cells".
                sPathNoExt = Strings.Left(sNcellFileName, Len(sNcellFileName) - 4)
                mi.do("Set ProgressBars Off")
                ' Registers the CSV as an ASCII table with a comma delimiter (44) and the first
                ' row as column titles, writing the result to the .tab path.
                mi.do("Register Table """ & sNcellFileName & """  TYPE ASCII Delimiter 44 Titles Into """ & sPathNoExt & ".tab""")
                mi.do("Open Table """ & sPathNoExt & ".tab"" As XlTable Interactive")
                ' Saves a native copy as "<name> New.tab", because the later Alter Table calls
                ' work on this copy, not on the registered ASCII table.
                mi.do("Commit Table XlTable As """ & sPathNoExt & " New.tab"" ")
                mi.do("Close Table XlTable")
                ' remove any existing tables
                If myCallBackObj.TableExists("ExistingNeighbours") Then
                    mi.do("Close Table ExistingNeighbours")
                End If
                If myCallBackObj.TableExists("CalcNeighbours") Then
                    mi.do("Close Table CalcNeighbours")
                End If
                If myCallBackObj.TableExists("NeighbourCount") Then mi.do("Drop Table NeighbourCount")
                ' The copy is opened, renamed onto the original .tab path, and then closed through
                ' TableInfo(0,...), which refers to the table opened most recently.
                mi.do("Open Table """ & sPathNoExt & " New.TAB"" As ExistingNeighbours")
                mi.do("Rename Table ExistingNeighbours As """ & sPathNoExt & ".tab"" ")
                mi.do("Close Table " + mi.Eval("TableInfo(0," & MenuConst.TAB_INFO_NAME & ")"))
                ' now that file is generated and open can be processed 
                mi.do("Open Table """ & sPathNoExt & ".tab"" As ExistingNeighbours")
                sFirstColumnName = mi.Eval("ColumnInfo(ExistingNeighbours,Col1," & MenuConst.COL_INFO_NAME & ")")
                ' Only files whose first column is named Cell_Source are accepted; anything else
                ' is closed and reported as invalid.
                If sFirstColumnName <> "Cell_Source" Then
                    mi.do("Close Table ExistingNeighbours")
                    mi.do("Note ""Error. Invalid Neighbour File!"" ")
                    mi.do("Set ProgressBars On")
                    OpenNcellFile = False
                    Exit Function
                End If
                ' check whether 3G or 2G
                NoOfCol = Val(mi.Eval("NumCols(ExistingNeighbours)"))
                ' With 3 columns the file is treated as 3G and gets Method and CGI_Target; with 5
                ' columns it is treated as 2G and gets NewSib11OrDchValue and Method. Any other
                ' count only shows a note, and loading goes on with the result still True.
                If NoOfCol = 3 Then
                    ' this is a 3G nightly Ncell file
                    mi.do("Alter Table ExistingNeighbours (Add ""Method"" Char(10) )")
                    mi.do("Alter Table ExistingNeighbours (Add ""CGI_Target"" Char(20) )")
                ElseIf NoOfCol = 5 Then
                    ' this is a 2G nightly Ncell file
                    mi.do("Alter Table ExistingNeighbours (Add ""NewSib11OrDchValue"" Char(11) )")
                    mi.do("Alter Table ExistingNeighbours (Add ""Method"" Char(10) )")
                Else
                    mi.do("Note ""Error. Check Format of Neighbour Table! Number of Cols should be 3 or 5"" ")
                End If
                mi.do("Set Window Message Position (0.1,3.1) Units ""cm"" Width 7 Units ""cm"" Height 3 Units ""cm"" ")
                mi.do("Set Window Message Font(""Arial"", 1, 10, 0)")
                mi.do("Set Window Message Title ""Neighbour Tool v1.1"" ")
                ' Printing Chr$(12) clears MapInfo's Message window before new output is written
                ' to it.
                mi.do("Print Chr$(12)")
                mi.do("Set ProgressBars On")
                mi.do("Alter Button ID 551 Disable")
                mi.do("Alter Button ID 552 Disable")
                ' Clears the objects in the table behind the front window, so markings from a
                ' previous file are removed.
                mi.do("Delete Object From WindowInfo(FrontWindow(), " & MenuConst.WIN_INFO_TABLE & ")")
                'check whether ratname or rat is selected
                myCallBackObj.WhichRAT()
                ' Cosmetic Layer should also be a part of this 
                If myCallBackObj.TableExists("CosmeticTemp") Then mi.do("Close Table CosmeticTemp")
                ' CosmeticTemp is rebuilt in the application folder on every load and added as a
                ' map layer, so it has to be closed first if it is already open.
                mi.do("Create Table ""CosmeticTemp"" (Temp Smallint) file """ & Application.StartupPath & "\CosmeticTemp.TAB"" TYPE NATIVE ")
                mi.do("Create Map For CosmeticTemp")
                mi.do("Add Map Layer CosmeticTemp")
            End If
        Catch e As Exception
            ' Errors are shown inside MapInfo as a Note, and progress bars are turned back on
            ' because they may still be off from earlier in this function.
            mi.do("Note ""The following error occured: " & e.Message & " Subroutine OpenNcellFile""")
            mi.do("Set ProgressBars On")
            OpenNcellFile = False
        End Try
    End Function

End Class
