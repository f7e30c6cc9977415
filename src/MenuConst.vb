''' <summary>
''' Holds named Integer codes that other code passes to, or compares with, the host application. The
''' codes cover menu command IDs, selector numbers for info queries such as MapperInfo(),
''' TableInfo(), LayerInfo() and ObjectInfo(), window type, state and printer codes, two error
''' numbers, cursor and icon numbers, and draw modes for custom tool buttons. Every member is a
''' Const, so it is implicitly Shared and is read as MenuConst.NAME without an instance, and the
''' compiler copies each value into the code that uses it. The class keeps no state and needs no
''' call order. The same number recurs across groups and sometimes within one group, so a value
''' means something only alongside the call or clause it is used with.
''' </summary>
Friend Class MenuConst

' Constants For MenuIDs
    Public Const M_FILE_NEW As Integer = 101
    ''' <summary>
    ''' Values in this block are not in numeric order: M_FILE_OPEN_ODBC is 116 and sits between 102
    ''' and 108. To see which 1xx numbers are taken, scan the whole block rather than reading its
    ''' last line.
    ''' </summary>
    Public Const M_FILE_OPEN As Integer = 102
    Public Const M_FILE_OPEN_ODBC As Integer = 116
    Public Const M_FILE_ADD_WORKSPACE As Integer = 108
    Public Const M_FILE_CLOSE As Integer = 103
    Public Const M_FILE_CLOSE_ALL As Integer = 104
    Public Const M_FILE_SAVE As Integer = 105
    Public Const M_FILE_SAVE_COPY_AS As Integer = 106
    Public Const M_FILE_SAVE_WORKSPACE As Integer = 109
    ''' <summary>
    ''' M_FILE_SAVE_WINDOW_AS is 609, inside the 6xx range the M_WINDOW_ constants use. A constant's
    ''' name prefix therefore does not tell you which hundreds block its ID falls in.
    ''' </summary>
    Public Const M_FILE_SAVE_WINDOW_AS As Integer = 609
    Public Const M_FILE_REVERT As Integer = 107
    Public Const M_FILE_RUN As Integer = 110
    Public Const M_FILE_PAGE_SETUP As Integer = 111
    Public Const M_FILE_PRINT As Integer = 112
    Public Const M_FILE_EXIT As Integer = 113
    ''' <summary>
    ''' The two send-mail IDs, 114 and 115, continue the 1xx numbering used by the file commands
    ''' instead of taking a block of their own.
    ''' </summary>
    Public Const M_SENDMAIL_CURRENTWINDOW As Integer = 114
    Public Const M_SENDMAIL_WORKSPACE As Integer = 115

    ''' <summary>
    ''' Edit IDs are scattered. Undo through get-info use 201–207, the preferences entries below use
    ''' 208 and 210–214, and reshape and new-row use 1601 and 702.
    ''' </summary>
    Public Const M_EDIT_UNDO As Integer = 201
    Public Const M_EDIT_CUT As Integer = 202
    Public Const M_EDIT_COPY As Integer = 203
    Public Const M_EDIT_PASTE As Integer = 204
    Public Const M_EDIT_CLEAR As Integer = 205
    Public Const M_EDIT_CLEAROBJ As Integer = 206
    Public Const M_EDIT_RESHAPE As Integer = 1601
    Public Const M_EDIT_NEW_ROW As Integer = 702
    Public Const M_EDIT_GETINFO As Integer = 207
    ''' <summary>
    ''' The object-editing IDs fall in 1601–1615 and share that block with M_EDIT_RESHAPE (1601). No
    ''' constant here takes 1608 or 1609.
    ''' </summary>
    Public Const M_OBJECTS_SET_TARGET As Integer = 1610
    Public Const M_OBJECTS_CLEAR_TARGET As Integer = 1611
    Public Const M_OBJECTS_COMBINE As Integer = 1605
    Public Const M_OBJECTS_SPLIT As Integer = 1612
    Public Const M_OBJECTS_ERASE As Integer = 1613
    Public Const M_OBJECTS_ERASE_OUT As Integer = 1614
    Public Const M_OBJECTS_OVERLAY As Integer = 1615
    Public Const M_OBJECTS_BUFFER As Integer = 1606
    Public Const M_OBJECTS_SMOOTH As Integer = 1602
    Public Const M_OBJECTS_UNSMOOTH As Integer = 1603
    Public Const M_OBJECTS_CVT_PGON As Integer = 1607
    Public Const M_OBJECTS_CVT_PLINE As Integer = 1604

    ''' <summary>
    ''' The 3xx block is shared with the map menu: M_MAP_THEMATIC and M_MAP_MODIFY_THEMATIC below
    ''' hold 307 and 308. That is why the analyze IDs jump from 306 to 309.
    ''' </summary>
    Public Const M_ANALYZE_SELECT As Integer = 301
    Public Const M_ANALYZE_SQLQUERY As Integer = 302
    Public Const M_ANALYZE_SELECTALL As Integer = 303
    Public Const M_ANALYZE_UNSELECT As Integer = 304
    Public Const M_ANALYZE_FIND As Integer = 305
    Public Const M_ANALYZE_FIND_SELECTION As Integer = 306
    Public Const M_ANALYZE_CALC_STATISTICS As Integer = 309

    ''' <summary>
    ''' Table IDs cover 401–417 except 412, declared out of order. M_TABLE_RASTER_REG (413) and
    ''' M_TOOLS_RASTER_REG (1730) are two distinct numbers even though their names differ only in
    ''' the prefix.
    ''' </summary>
    Public Const M_TABLE_UPDATE_COLUMN As Integer = 405
    Public Const M_TABLE_APPEND As Integer = 411
    Public Const M_TABLE_GEOCODE As Integer = 407
    Public Const M_TABLE_CREATE_POINTS As Integer = 408
    Public Const M_TABLE_MERGE_USING_COLUMN As Integer = 406
    Public Const M_TABLE_IMPORT As Integer = 401
    Public Const M_TABLE_EXPORT As Integer = 402
    Public Const M_TABLE_MODIFY_STRUCTURE As Integer = 404
    Public Const M_TABLE_DELETE As Integer = 409
    Public Const M_TABLE_RENAME As Integer = 410
    Public Const M_TABLE_PACK As Integer = 403
    Public Const M_TABLE_MAKEMAPPABLE As Integer = 415
    Public Const M_TABLE_UNLINK As Integer = 416
    Public Const M_TABLE_REFRESH As Integer = 417
    Public Const M_TABLE_RASTER_STYLE As Integer = 414
    Public Const M_TABLE_RASTER_REG As Integer = 413
    Public Const M_TOOLS_RASTER_REG As Integer = 1730

    ''' <summary>
    ''' The four pickers use 501–504, while M_FORMAT_CUSTOM_COLORS further down is 617, inside the
    ''' window block.
    ''' </summary>
    Public Const M_FORMAT_PICK_LINE As Integer = 501
    Public Const M_FORMAT_PICK_FILL As Integer = 502
    Public Const M_FORMAT_PICK_SYMBOL As Integer = 503
    Public Const M_FORMAT_PICK_FONT As Integer = 504
    ''' <summary>
    ''' Window-menu IDs are split between this group and the one below. Together they cover 601–617,
    ''' with 609 taken by a file command and 617 by a format command.
    ''' </summary>
    Public Const M_WINDOW_BUTTONPAD As Integer = 605
    Public Const M_WINDOW_LEGEND As Integer = 606
    Public Const M_WINDOW_STATISTICS As Integer = 607
    Public Const M_WINDOW_MAPBASIC As Integer = 608

    Public Const M_WINDOW_STATUSBAR As Integer = 616
    Public Const M_FORMAT_CUSTOM_COLORS As Integer = 617

    Public Const M_EDIT_PREFERENCES As Integer = 208
    Public Const M_EDIT_PREFERENCES_SYSTEM As Integer = 210
    Public Const M_EDIT_PREFERENCES_FILE As Integer = 211
    Public Const M_EDIT_PREFERENCES_MAP As Integer = 212
    Public Const M_EDIT_PREFERENCES_COUNTRY As Integer = 213
    Public Const M_EDIT_PREFERENCES_PATH As Integer = 214
    Public Const M_WINDOW_BROWSE As Integer = 601
    Public Const M_WINDOW_MAP As Integer = 602
    Public Const M_WINDOW_GRAPH As Integer = 603
    Public Const M_WINDOW_LAYOUT As Integer = 604
    Public Const M_WINDOW_REDISTRICT As Integer = 615
    Public Const M_WINDOW_REDRAW As Integer = 610
    Public Const M_WINDOW_TILE As Integer = 611
    Public Const M_WINDOW_CASCADE As Integer = 612
    Public Const M_WINDOW_ARRANGEICONS As Integer = 613
    Public Const M_WINDOW_MORE As Integer = 614
    ''' <summary>
    ''' M_WINDOW_FIRST is 620, the highest 6xx value in the class and three above the next one
    ''' (617).
    ''' </summary>
    Public Const M_WINDOW_FIRST As Integer = 620
    ''' <summary>
    ''' Help IDs span 1201–1209 in mixed order. M_HELP_CONTEXTSENSITIVE (1201) and M_HELP_HELPMODE
    ''' (1206) come last, and no constant takes 1207.
    ''' </summary>
    Public Const M_HELP_CONTENTS As Integer = 1202
    Public Const M_HELP_SEARCH As Integer = 1203
    Public Const M_HELP_USE_HELP As Integer = 1204
    Public Const M_HELP_TECHSUPPORT As Integer = 1208
    Public Const M_HELP_CONNECT_MIFORUM As Integer = 1209
    Public Const M_HELP_ABOUT As Integer = 1205
    Public Const M_HELP_CONTEXTSENSITIVE As Integer = 1201
    Public Const M_HELP_HELPMODE As Integer = 1206

    ''' <summary>
    ''' The 7xx block is shared by three menus: M_EDIT_NEW_ROW is 702, the browse IDs are 703–704,
    ''' and the redistrict IDs below are 705–709.
    ''' </summary>
    Public Const M_BROWSE_PICK_FIELDS As Integer = 704
    Public Const M_BROWSE_OPTIONS As Integer = 703
    ''' <summary>
    ''' Map-menu IDs use 801–814 apart from the two thematic entries, which sit at 307 and 308. No
    ''' constant here takes 804 or 808.
    ''' </summary>
    Public Const M_MAP_LAYER_CONTROL As Integer = 801
    Public Const M_MAP_THEMATIC As Integer = 307
    Public Const M_MAP_MODIFY_THEMATIC As Integer = 308
    Public Const M_MAP_CHANGE_VIEW As Integer = 805
    Public Const M_MAP_CLONE_MAPPER As Integer = 811
    Public Const M_MAP_PREVIOUS As Integer = 806
    Public Const M_MAP_ENTIRE_LAYER As Integer = 807
    Public Const M_MAP_CLEAR_CUSTOM_LABELS As Integer = 814
    Public Const M_MAP_SAVE_COSMETIC As Integer = 809
    Public Const M_MAP_CLEAR_COSMETIC As Integer = 810
    Public Const M_MAP_SET_CLIP_REGION As Integer = 812
    Public Const M_MAP_CLIP_REGION_ONOFF As Integer = 813
    Public Const M_MAP_SETUPDIGITIZER As Integer = 803
    Public Const M_MAP_OPTIONS As Integer = 802
    ''' <summary>
    ''' Layout IDs run 901–909 without gaps, but M_LAYOUT_DISPLAYOPTIONS, the lowest (901), is
    ''' declared last.
    ''' </summary>
    Public Const M_LAYOUT_CHANGE_VIEW As Integer = 902
    Public Const M_LAYOUT_ACTUAL As Integer = 903
    Public Const M_LAYOUT_ENTIRE As Integer = 904
    Public Const M_LAYOUT_PREVIOUS As Integer = 905
    Public Const M_LAYOUT_BRING2FRONT As Integer = 906
    Public Const M_LAYOUT_SEND2BACK As Integer = 907
    Public Const M_LAYOUT_ALIGN As Integer = 908
    Public Const M_LAYOUT_DROPSHADOWS As Integer = 909
    Public Const M_LAYOUT_DISPLAYOPTIONS As Integer = 901


    ''' <summary>
    ''' Graph IDs 1001–1003 equal the window types WIN_HELP, WIN_MAPBASIC and WIN_MESSAGE. A Select
    ''' Case that mixes menu IDs and window types would match the first of those branches it reaches
    ''' and never the other.
    ''' </summary>
    Public Const M_GRAPH_TYPE As Integer = 1001
    Public Const M_GRAPH_LABEL_AXIS As Integer = 1002
    Public Const M_GRAPH_VALUE_AXIS As Integer = 1003
    Public Const M_GRAPH_SERIES As Integer = 1004
    Public Const M_MAPBASIC_CLEAR As Integer = 1101
    Public Const M_MAPBASIC_SAVECONTENTS As Integer = 1102
    Public Const M_REDISTRICT_ASSIGN As Integer = 705
    Public Const M_REDISTRICT_TARGET As Integer = 706
    Public Const M_REDISTRICT_ADD As Integer = 707
    Public Const M_REDISTRICT_DELETE As Integer = 708
    Public Const M_REDISTRICT_OPTIONS As Integer = 709
    ''' <summary>
    ''' Tool IDs fall in 1701–1734, spread widely and declared out of order. M_TOOLS_RECENTER (1702)
    ''' comes after 1706, and M_TOOLS_SEARCH_RECT is 1722 although its neighbours are 1703–1704.
    ''' </summary>
    Public Const M_TOOLS_SELECTOR As Integer = 1701
    Public Const M_TOOLS_SEARCH_RECT As Integer = 1722
    Public Const M_TOOLS_SEARCH_RADIUS As Integer = 1703
    Public Const M_TOOLS_SEARCH_BOUNDARY As Integer = 1704
    Public Const M_TOOLS_EXPAND As Integer = 1705
    Public Const M_TOOLS_SHRINK As Integer = 1706
    Public Const M_TOOLS_RECENTER As Integer = 1702
    Public Const M_TOOLS_PNT_QUERY As Integer = 1707
    Public Const M_TOOLS_LABELER As Integer = 1708
    ''' <summary>
    ''' M_TOOLS_DRAGWINDOW (1734) is the highest tool ID, one above M_TOOLS_SEARCH_POLYGON (1733) at
    ''' the end of the group.
    ''' </summary>
    Public Const M_TOOLS_DRAGWINDOW As Integer = 1734
    Public Const M_TOOLS_RULER As Integer = 1710
    Public Const M_TOOLS_POINT As Integer = 1711
    Public Const M_TOOLS_LINE As Integer = 1712
    Public Const M_TOOLS_POLYLINE As Integer = 1713
    Public Const M_TOOLS_ARC As Integer = 1716
    Public Const M_TOOLS_POLYGON As Integer = 1714
    Public Const M_TOOLS_ELLIPSE As Integer = 1715
    Public Const M_TOOLS_RECTANGLE As Integer = 1717
    Public Const M_TOOLS_ROUNDEDRECT As Integer = 1718
    Public Const M_TOOLS_TEXT As Integer = 1709
    Public Const M_TOOLS_FRAME As Integer = 1719
    Public Const M_TOOLS_ADD_NODE As Integer = 1723
    Public Const M_TOOLS_MAPBASIC As Integer = 1720
    Public Const M_TOOLS_SEARCH_POLYGON As Integer = 1733

    ' Special Calls To Mapinfo Function
    ' Constants For MapperInfo()
    Public Const MAPPER_INFO_ZOOM As Integer = 1
    ''' <summary>
    ''' MapperInfo selectors run 1 to 24 without gaps. Each one overlaps the TableInfo, LayerInfo
    ''' and window-info selectors of the same number, so MAPPER_INFO_SCALE and TAB_INFO_NUM are both
    ''' 2.
    ''' </summary>
    Public Const MAPPER_INFO_SCALE As Integer = 2
    Public Const MAPPER_INFO_CENTERX As Integer = 3
    Public Const MAPPER_INFO_CENTERY As Integer = 4
    Public Const MAPPER_INFO_MINX As Integer = 5
    Public Const MAPPER_INFO_MINY As Integer = 6
    Public Const MAPPER_INFO_MAXX As Integer = 7
    Public Const MAPPER_INFO_MAXY As Integer = 8
    Public Const MAPPER_INFO_LAYERS As Integer = 9
    Public Const MAPPER_INFO_EDIT_LAYER As Integer = 10
    Public Const MAPPER_INFO_XYUNITS As Integer = 11
    Public Const MAPPER_INFO_DISTUNITS As Integer = 12
    Public Const MAPPER_INFO_AREAUNITS As Integer = 13
    Public Const MAPPER_INFO_SCROLLBARS As Integer = 14
    Public Const MAPPER_INFO_DISPLAY As Integer = 15
    Public Const MAPPER_INFO_NUM_THEMATIC As Integer = 16
    Public Const MAPPER_INFO_COORDSYS_CLAUSE As Integer = 17
    Public Const MAPPER_INFO_COORDSYS_NAME As Integer = 18
    Public Const MAPPER_INFO_MOVE_DUPLICATE_NODES As Integer = 19
    Public Const MAPPER_INFO_DIST_CALC_TYPE As Integer = 20
    Public Const MAPPER_INFO_DISPLAY_DMS As Integer = 21
    ''' <summary>
    ''' MAPPER_INFO_COORDSYS_CLAUSE_WITH_BOUNDS (22) is separate from MAPPER_INFO_COORDSYS_CLAUSE
    ''' (17). The two are distinct selectors, not a flag added to one.
    ''' </summary>
    Public Const MAPPER_INFO_COORDSYS_CLAUSE_WITH_BOUNDS As Integer = 22
    Public Const MAPPER_INFO_CLIP_TYPE As Integer = 23
    Public Const MAPPER_INFO_CLIP_REGION As Integer = 24

    ' Constants for Tab Types
    Public Const TAB_TYPE_BASE As Integer = 1
    ''' <summary>
    ''' Table type codes are 1–5. Their numbers also equal the first five TAB_INFO_ selectors below,
    ''' so the group a value came from decides its meaning.
    ''' </summary>
    Public Const TAB_TYPE_RESULT As Integer = 2
    Public Const TAB_TYPE_VIEW As Integer = 3
    Public Const TAB_TYPE_IMAGE As Integer = 4
    Public Const TAB_TYPE_LINKED As Integer = 5

    ' General Window Constants
    Public Const WIN_INFO_NAME As Integer = 1
    ''' <summary>
    ''' WIN_INFO_TYPE is 3 and no WIN_INFO_ constant has the value 2, so the general window
    ''' selectors start 1, 3, 4 and then run to 39.
    ''' </summary>
    Public Const WIN_INFO_TYPE As Integer = 3
    Public Const WIN_INFO_WIDTH As Integer = 4
    Public Const WIN_INFO_HEIGHT As Integer = 5
    Public Const WIN_INFO_X As Integer = 6
    Public Const WIN_INFO_Y As Integer = 7
    Public Const WIN_INFO_TOPMOST As Integer = 8
    Public Const WIN_INFO_STATE As Integer = 9
    Public Const WIN_INFO_TABLE As Integer = 10
    ''' <summary>
    ''' WIN_INFO_LEGENDS_MAP shares the value 10 with WIN_INFO_TABLE. Code cannot tell the two apart
    ''' by number, and a Select Case listing both would only ever take the first branch.
    ''' </summary>
    Public Const WIN_INFO_LEGENDS_MAP As Integer = 10
    Public Const WIN_INFO_OPEN As Integer = 11
    Public Const WIN_INFO_WND As Integer = 12
    Public Const WIN_INFO_WINDOWID As Integer = 13
    Public Const WIN_INFO_WORKSPACE As Integer = 14
    Public Const WIN_INFO_CLONEWINDOW As Integer = 15
    Public Const WIN_INFO_SYSMENUCLOSE As Integer = 16
    Public Const WIN_INFO_AUTOSCROLL As Integer = 17
    Public Const WIN_INFO_SMARTPAN As Integer = 18
    Public Const WIN_INFO_SNAPMODE As Integer = 19
    Public Const WIN_INFO_SNAPTHRESHOLD As Integer = 20
    Public Const WIN_INFO_PRINTER_NAME As Integer = 21
    Public Const WIN_INFO_PRINTER_ORIENT As Integer = 22
    Public Const WIN_INFO_PRINTER_COPIES As Integer = 23
    Public Const WIN_INFO_PRINTER_PAPERSIZE As Integer = 24
    Public Const WIN_INFO_PRINTER_LEFTMARGIN As Integer = 25
    Public Const WIN_INFO_PRINTER_RIGHTMARGIN As Integer = 26
    Public Const WIN_INFO_PRINTER_TOPMARGIN As Integer = 27
    Public Const WIN_INFO_PRINTER_BOTTOMMARGIN As Integer = 28
    Public Const WIN_INFO_PRINTER_BORDER As Integer = 29
    Public Const WIN_INFO_PRINTER_TRUECOLOR As Integer = 30
    Public Const WIN_INFO_PRINTER_DITHER As Integer = 31
    Public Const WIN_INFO_PRINTER_METHOD As Integer = 32
    Public Const WIN_INFO_PRINTER_TRANSPRASTER As Integer = 33
    Public Const WIN_INFO_PRINTER_TRANSPVECTOR As Integer = 34
    Public Const WIN_INFO_EXPORT_BORDER As Integer = 35
    Public Const WIN_INFO_EXPORT_TRUECOLOR As Integer = 36
    Public Const WIN_INFO_EXPORT_DITHER As Integer = 37
    Public Const WIN_INFO_EXPORT_TRANSPRASTER As Integer = 38
    Public Const WIN_INFO_EXPORT_TRANSPVECTOR As Integer = 39

    ''' <summary>
    ''' Window type codes come in two ranges: 1–28 for the document-style windows here and 1001–1011
    ''' for the ones below. The low range has gaps between 4 and 19.
    ''' </summary>
    Public Const WIN_MAPPER As Integer = 1
    Public Const WIN_BROWSER As Integer = 2
    Public Const WIN_LAYOUT As Integer = 3
    Public Const WIN_GRAPH As Integer = 4
    Public Const WIN_BUTTONPAD As Integer = 19
    Public Const WIN_TOOLBAR As Integer = 25
    Public Const WIN_CART_LEGEND As Integer = 27
    Public Const WIN_3DMAP As Integer = 28
    Public Const WIN_HELP As Integer = 1001
    Public Const WIN_MAPBASIC As Integer = 1002
    Public Const WIN_MESSAGE As Integer = 1003
    Public Const WIN_RULER As Integer = 1007
    Public Const WIN_INFO As Integer = 1008
    Public Const WIN_LEGEND As Integer = 1009
    Public Const WIN_STATISTICS As Integer = 1010
    Public Const WIN_MAPINFO As Integer = 1011
    ''' <summary>
    ''' The three picker window types, 1004–1006, are declared after 1011, so the 1001–1011 range is
    ''' complete only when both parts of the list are read together.
    ''' </summary>
    Public Const WIN_TOOLPICKER As Integer = 1004
    Public Const WIN_PENPICKER As Integer = 1005
    Public Const WIN_SYMBOLPICKER As Integer = 1006

    ''' <summary>
    ''' Window states start at zero, unlike most groups in this class. WIN_STATE_NORMAL (0) is the
    ''' value an Integer field holds before anything is assigned to it.
    ''' </summary>
    Public Const WIN_STATE_NORMAL As Integer = 0
    Public Const WIN_STATE_MINIMIZED As Integer = 1
    Public Const WIN_STATE_MAXIMIZED As Integer = 2

    ''' <summary>
    ''' The printer orientation codes are 1 and 2, the same numbers as WIN_MAPPER and WIN_BROWSER.
    ''' Their meaning comes only from the WIN_INFO_PRINTER_ORIENT context.
    ''' </summary>
    Public Const WIN_PRINTER_PORTRAIT As Integer = 1
    Public Const WIN_PRINTER_LANDSCAPE As Integer = 2
    ''' <summary>
    ''' These two are error numbers, not selectors, and are kept apart from the window codes by
    ''' their values, 590 and 648.
    ''' </summary>
    Public Const ERR_BAD_WINDOW As Integer = 590
    Public Const ERR_BAD_WINDOW_NUM As Integer = 648

    ' Constants For TableInfo()
    Public Const TAB_INFO_NAME As Integer = 1
    ''' <summary>
    ''' TableInfo selectors run 1 to 30 without gaps. The MINX–MAXY group (20–23) and the
    ''' COORDSYS_MINX–MAXY group (25–28) follow the same X-then-Y, min-then-max order, split by
    ''' TAB_INFO_SEAMLESS at 24.
    ''' </summary>
    Public Const TAB_INFO_NUM As Integer = 2
    Public Const TAB_INFO_TYPE As Integer = 3
    Public Const TAB_INFO_NCOLS As Integer = 4
    Public Const TAB_INFO_MAPPABLE As Integer = 5
    Public Const TAB_INFO_READONLY As Integer = 6
    Public Const TAB_INFO_TEMP As Integer = 7
    Public Const TAB_INFO_NROWS As Integer = 8
    Public Const TAB_INFO_EDITED As Integer = 9
    Public Const TAB_INFO_FASTEDIT As Integer = 10
    Public Const TAB_INFO_UNDO As Integer = 11
    Public Const TAB_INFO_MAPPABLE_TABLE As Integer = 12
    Public Const TAB_INFO_USERMAP As Integer = 13
    Public Const TAB_INFO_USERBROWSE As Integer = 14
    Public Const TAB_INFO_USERCLOSE As Integer = 15
    Public Const TAB_INFO_USEREDITABLE As Integer = 16
    Public Const TAB_INFO_USERREMOVEMAP As Integer = 17
    Public Const TAB_INFO_USERDISPLAYMAP As Integer = 18
    Public Const TAB_INFO_TABFILE As Integer = 19
    Public Const TAB_INFO_MINX As Integer = 20
    Public Const TAB_INFO_MINY As Integer = 21
    Public Const TAB_INFO_MAXX As Integer = 22
    Public Const TAB_INFO_MAXY As Integer = 23
    Public Const TAB_INFO_SEAMLESS As Integer = 24
    Public Const TAB_INFO_COORDSYS_MINX As Integer = 25
    Public Const TAB_INFO_COORDSYS_MINY As Integer = 26
    Public Const TAB_INFO_COORDSYS_MAXX As Integer = 27
    Public Const TAB_INFO_COORDSYS_MAXY As Integer = 28
    Public Const TAB_INFO_COORDSYS_CLAUSE As Integer = 29
    Public Const TAB_INFO_COORDSYS_NAME As Integer = 30

    ' Constants for LayerInfo()
    Public Const LAYER_INFO_NAME As Integer = 1
    ''' <summary>
    ''' LayerInfo selectors run 1 to 36 without gaps, though the list is broken up by the
    ''' display-mode values declared after LAYER_INFO_DISPLAY.
    ''' </summary>
    Public Const LAYER_INFO_EDITABLE As Integer = 2
    Public Const LAYER_INFO_SELECTABLE As Integer = 3
    Public Const LAYER_INFO_ZOOM_LAYERED As Integer = 4
    Public Const LAYER_INFO_ZOOM_MIN As Integer = 5
    Public Const LAYER_INFO_ZOOM_MAX As Integer = 6
    Public Const LAYER_INFO_COSMETIC As Integer = 7
    Public Const LAYER_INFO_PATH As Integer = 8

    Public Const LAYER_INFO_DISPLAY As Integer = 9
    ''' <summary>
    ''' The four display-mode values 0–3 are a separate set from the selectors around them.
    ''' LAYER_INFO_DISPLAY_GRAPHIC and LAYER_INFO_NAME are both 1, so a number alone cannot show
    ''' which set it belongs to.
    ''' </summary>
    Public Const LAYER_INFO_DISPLAY_OFF As Integer = 0
    Public Const LAYER_INFO_DISPLAY_GRAPHIC As Integer = 1
    Public Const LAYER_INFO_DISPLAY_GLOBAL As Integer = 2
    Public Const LAYER_INFO_DISPLAY_VALUE As Integer = 3

    ''' <summary>
    ''' Numbering of the selectors resumes at 10, directly after LAYER_INFO_DISPLAY (9), so the 0–3
    ''' display values do not interrupt the 1–36 sequence.
    ''' </summary>
    Public Const LAYER_INFO_OVR_LINE As Integer = 10
    Public Const LAYER_INFO_OVR_PEN As Integer = 11
    Public Const LAYER_INFO_OVR_BRUSH As Integer = 12
    Public Const LAYER_INFO_OVR_SYMBOL As Integer = 13
    Public Const LAYER_INFO_OVR_FONT As Integer = 14
    Public Const LAYER_INFO_LBL_EXPR As Integer = 15
    Public Const LAYER_INFO_LBL_LT As Integer = 16
    Public Const LAYER_INFO_LBL_CURFONT As Integer = 17
    Public Const LAYER_INFO_LBL_FONT As Integer = 18
    Public Const LAYER_INFO_LBL_PARALLEL As Integer = 19
    Public Const LAYER_INFO_LBL_POS As Integer = 20
    Public Const LAYER_INFO_ARROWS As Integer = 21
    Public Const LAYER_INFO_NODES As Integer = 22
    Public Const LAYER_INFO_CENTROIDS As Integer = 23
    Public Const LAYER_INFO_TYPE As Integer = 24

    ''' <summary>
    ''' The label and hotlink selectors continue the count from 25 to 36, after LAYER_INFO_TYPE at
    ''' 24.
    ''' </summary>
    Public Const LAYER_INFO_LBL_VISIBILITY As Integer = 25
    Public Const LAYER_INFO_LBL_ZOOM_MIN As Integer = 26
    Public Const LAYER_INFO_LBL_ZOOM_MAX As Integer = 27
    Public Const LAYER_INFO_LBL_AUTODISPLAY As Integer = 28
    Public Const LAYER_INFO_LBL_OVERLAP As Integer = 29
    Public Const LAYER_INFO_LBL_DUPLICATES As Integer = 30
    Public Const LAYER_INFO_LBL_OFFSET As Integer = 31
    Public Const LAYER_INFO_LBL_MAX As Integer = 32
    Public Const LAYER_INFO_LBL_PARTIALSEGS As Integer = 33
    Public Const LAYER_INFO_HOTLINK_EXPR As Integer = 34
    Public Const LAYER_INFO_HOTLINK_MODE As Integer = 35
    Public Const LAYER_INFO_HOTLINK_RELATIVE As Integer = 36

    ' Constants For SystemInfo()
    Public Const SYS_INFO_PLATFORM As Integer = 1
    ''' <summary>
    ''' SystemInfo selectors run 1 to 17 without gaps. They overlap the other selector groups
    ''' numerically as well, so they are only meaningful where a SystemInfo call expects them.
    ''' </summary>
    Public Const SYS_INFO_APPVERSION As Integer = 2
    Public Const SYS_INFO_MIVERSION As Integer = 3
    Public Const SYS_INFO_RUNTIME As Integer = 4
    Public Const SYS_INFO_CHARSET As Integer = 5
    Public Const SYS_INFO_COPYPROTECTED As Integer = 6
    Public Const SYS_INFO_APPLICATIONWND As Integer = 7
    Public Const SYS_INFO_DDESTATUS As Integer = 8
    Public Const SYS_INFO_MAPINFOWND As Integer = 9
    Public Const SYS_INFO_NUMBER_FORMAT As Integer = 10
    Public Const SYS_INFO_DATE_FORMAT As Integer = 11
    Public Const SYS_INFO_DIG_INSTALLED As Integer = 12
    Public Const SYS_INFO_DIG_MODE As Integer = 13
    Public Const SYS_INFO_MIPLATFORM As Integer = 14
    Public Const SYS_INFO_MDICLIENTWND As Integer = 15
    Public Const SYS_INFO_PRODUCTLEVEL As Integer = 16
    Public Const SYS_INFO_APPIDISPATCH As Integer = 17

    ' Constant for ChangeCursor()
    Public Const MI_CURSOR_ARROW As Integer = 0
    ''' <summary>
    ''' Cursor codes form two runs: 0–1 for the basic cursors, then 128 and up for the rest.
    ''' </summary>
    Public Const MI_CURSOR_IBEAM As Integer = 1
    ''' <summary>
    ''' The upper run covers 128–135 and then jumps to 138 for MI_CURSOR_CROSSHAIR. No constant here
    ''' uses 136 or 137.
    ''' </summary>
    Public Const MI_CURSOR_FINGER_LEFT As Integer = 128
    Public Const MI_CURSOR_ZOOM_IN As Integer = 129
    Public Const MI_CURSOR_ZOOM_OUT As Integer = 130
    Public Const MI_CURSOR_DRAG_OBJ As Integer = 131
    Public Const MI_CURSOR_GRABBER As Integer = 132
    Public Const MI_CURSOR_CHANGE_WIDTH As Integer = 133
    Public Const MI_CURSOR_FINGER_UP As Integer = 134
    Public Const MI_CURSOR_IBEAM_CROSS As Integer = 135
    Public Const MI_CURSOR_CROSSHAIR As Integer = 138

    ' Constants For LoadMapperIcon()
    Public Const MI_ICON_RUN As Integer = 32
    ''' <summary>
    ''' The first icon codes run 32–37, then the arrow series starts at 47.
    ''' </summary>
    Public Const MI_ICON_WRENCH As Integer = 33
    Public Const MI_ICON_CROSSHAIR As Integer = 34
    Public Const MI_ICON_CLIP_MODE As Integer = 35
    Public Const MI_ICON_CLIP_REGION As Integer = 36
    Public Const MI_ICON_DRAG_HANDLE As Integer = 37
    ''' <summary>
    ''' Arrow icon n has the value 46 + n, which holds for all 21 entries. For example,
    ''' MI_ICON_ARROW_10 is 56 and MI_ICON_ARROW_21 is 67.
    ''' </summary>
    Public Const MI_ICON_ARROW_1 As Integer = 47
    Public Const MI_ICON_ARROW_2 As Integer = 48
    Public Const MI_ICON_ARROW_3 As Integer = 49
    Public Const MI_ICON_ARROW_4 As Integer = 50
    Public Const MI_ICON_ARROW_5 As Integer = 51
    Public Const MI_ICON_ARROW_6 As Integer = 52
    Public Const MI_ICON_ARROW_7 As Integer = 53
    Public Const MI_ICON_ARROW_8 As Integer = 54
    Public Const MI_ICON_ARROW_9 As Integer = 55
    Public Const MI_ICON_ARROW_10 As Integer = 56
    Public Const MI_ICON_ARROW_11 As Integer = 57
    Public Const MI_ICON_ARROW_12 As Integer = 58
    Public Const MI_ICON_ARROW_13 As Integer = 59
    Public Const MI_ICON_ARROW_14 As Integer = 60
    Public Const MI_ICON_ARROW_15 As Integer = 61
    Public Const MI_ICON_ARROW_16 As Integer = 62
    Public Const MI_ICON_ARROW_17 As Integer = 63
    Public Const MI_ICON_ARROW_18 As Integer = 64
    Public Const MI_ICON_ARROW_19 As Integer = 65
    Public Const MI_ICON_ARROW_20 As Integer = 66
    Public Const MI_ICON_ARROW_21 As Integer = 67

    ' Constants for the DrawMode of custom tool buttons
    Public Const DM_CUSTOM_CIRCLE As Integer = 30
    ''' <summary>
    ''' Draw modes 30 to 36 overlap TableInfo and LayerInfo selector numbers. They mean a draw mode
    ''' only where a DrawMode clause expects one.
    ''' </summary>
    Public Const DM_CUSTOM_ELLIPSE As Integer = 31
    ''' <summary>
    ''' Besides the selector overlap, draw modes 32–36 equal MI_ICON_RUN through
    ''' MI_ICON_CLIP_REGION. A value such as 32 therefore means a rectangle draw mode or a run icon
    ''' depending on which clause receives it.
    ''' </summary>
    Public Const DM_CUSTOM_RECT As Integer = 32
    Public Const DM_CUSTOM_LINE As Integer = 33
    Public Const DM_CUSTOM_POINT As Integer = 34
    Public Const DM_CUSTOM_POLYGON As Integer = 35
    Public Const DM_CUSTOM_POLYLINE As Integer = 36

    ' Constants for SearchInfo()
    Public Const SEARCH_INFO_TABLE As Integer = 1
    ''' <summary>
    ''' Search selectors are just 1 and 2, and selection selectors below are 1–3. Both reuse the
    ''' lowest numbers found in every other selector group.
    ''' </summary>
    Public Const SEARCH_INFO_ROW As Integer = 2

    ' Constants for SelectionInfo()
    Public Const SEL_INFO_TABLENAME As Integer = 1
    Public Const SEL_INFO_SELNAME As Integer = 2
    Public Const SEL_INFO_NROWS As Integer = 3


    ' Constants for ObjectInfo()
    Public Const OBJ_INFO_TYPE As Integer = 1
    ''' <summary>
    ''' Several ObjectInfo selectors share numbers: 2 is PEN, SYMBOL and TEXTFONT; 3 is BRUSH and
    ''' TEXTSTRING; 4 is SMOOTH, FRAMEWIN and TEXTSPACING; 6 is FRAMETITLE and TEXTARROW. Which
    ''' meaning applies depends on the object the call is made on, and no Select Case can branch on
    ''' two names with the same value.
    ''' </summary>
    Public Const OBJ_INFO_PEN As Integer = 2
    Public Const OBJ_INFO_SYMBOL As Integer = 2
    Public Const OBJ_INFO_TEXTFONT As Integer = 2
    Public Const OBJ_INFO_BRUSH As Integer = 3
    ''' <summary>
    ''' OBJ_INFO_NPNTS (20) and OBJ_INFO_NPOLYGONS (21) stand well above the other ObjectInfo
    ''' selectors, which stay within 1–11.
    ''' </summary>
    Public Const OBJ_INFO_NPNTS As Integer = 20
    Public Const OBJ_INFO_TEXTSTRING As Integer = 3
    Public Const OBJ_INFO_SMOOTH As Integer = 4
    Public Const OBJ_INFO_FRAMEWIN As Integer = 4
    Public Const OBJ_INFO_NPOLYGONS As Integer = 21
    Public Const OBJ_INFO_TEXTSPACING As Integer = 4
    Public Const OBJ_INFO_TEXTJUSTIFY As Integer = 5
    Public Const OBJ_INFO_FRAMETITLE As Integer = 6
    Public Const OBJ_INFO_TEXTARROW As Integer = 6
    Public Const OBJ_INFO_FILLFRAME As Integer = 7
    Public Const OBJ_INFO_REGION As Integer = 8
    Public Const OBJ_INFO_PLINE As Integer = 9
    Public Const OBJ_INFO_MPOINT As Integer = 10
    Public Const OBJ_INFO_NONEMPTY As Integer = 11

    ' Constants For ColumnInfo()
    Public Const COL_INFO_NAME As Integer = 1
    ''' <summary>
    ''' Column selectors run 1 to 7 without gaps, matching in order the first seven numbers used by
    ''' the other info groups.
    ''' </summary>
    Public Const COL_INFO_NUM As Integer = 2
    Public Const COL_INFO_TYPE As Integer = 3
    Public Const COL_INFO_WIDTH As Integer = 4
    Public Const COL_INFO_DECPLACES As Integer = 5
    Public Const COL_INFO_INDEXED As Integer = 6
    Public Const COL_INFO_EDITABLE As Integer = 7
End Class
