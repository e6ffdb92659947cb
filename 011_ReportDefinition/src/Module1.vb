' Shared global state for the report-definition program, held as public fields of one module:
' connection and login settings, object ids, the names of the cube and report being edited,
' Excel-style formatting options, and icon indices for the metadata tree. The module has no
' methods, and its fields are Nothing, 0 or False until assigned, apart from those given initial
' values here.
Imports Microsoft.AnalysisServices
Imports adodb
Imports Microsoft.AnalysisServices.AdomdClient
Imports System.Windows.Forms

Module Module1

    ''' <summary>
    ''' In VB.NET, names listed before a shared As clause take that clause's type, so dwname and
    ''' tablename are both String.
    ''' </summary>
    Public connsource As String, DataBaseName As String = "", dwname, tablename As String, tableid As Integer, LoginUser As String = "", LoginPWD As String = ""
    ''' <summary>
    ''' All four ids here are Integer and start at 0. Code can only tell an unset id from one set to
    ''' zero by relying on that default.
    ''' </summary>
    Public projid, dsvid, olapid, cubeid1 As Integer
    Public sourcetableid, desttableid, dsvid1, connid As Integer
    Public sourcetablename, desttablename, sourcefieldname, destfieldname As String
    Public isregisted As Boolean
    Public relationtype As Integer
    Public connectionString As String
    Public iscomboinit As Boolean
    Public stepto As String
    Public autosql As String
    Public showname As Boolean '是否显示Name属性
    Public olapname As String '显示OLAP数据库的名称
    Public cubename, servername, olapversion As String
    Public destconnid As Integer
    Public cubeid As String
    Public roleid As Integer
    Public myreportnode As TreeNode
    Public myDBname As String
    Public mymodify_object As Object, myob As List(Of Object), myMe As Object
    Public myrs2005 As public_rpt.ReportService2005.ReportingService2005
    ''' <summary>
    ''' The start and end delimiters are single bracket characters, so the two length constants
    ''' below are 1. If either delimiter changes, its length constant must change with it.
    ''' </summary>
    Public Const g_sOpenBracket = "["
    Public Const g_sStartDelimiter = g_sOpenBracket
    Public Const g_sCloseBracket = "]"
    Public Const g_sEndDelimiter = g_sCloseBracket
    Public Const g_iEndDelimiterLen = 1
    Public Const g_iStartDelimiterLen = 1
    Public Const MDLEVEL_TYPE_ALL As Integer = 1
    Public Const MEASURES_LEVEL_NAME As String = "MeasuresLevel"
    Public Const MAX_SIBLINGS_TO_DISPLAY As Integer = 3000
    Public Const m_iMaxMetadataTreeDepth As Integer = 68  ' At more than 120 nested levels, client throws exceptions due to depth of tree 
    ''' <summary>
    ''' The one AdomdConnection shared by every caller. It stays Nothing until some code assigns and
    ''' opens it.
    ''' </summary>
    Public molap_cnActiveConnection As AdomdConnection
    Public tvwItemNodeMouseClickName As String
    Public rptsqlconn As String
    Public vconnstr, itemcontent, txt, cur As String
    Public reportconnstr As String
    Public addtype As String
    Public addtypename As String
    Public rpt_dimensions As String
    Public pro_name As String
    Public pro_id As Integer
    Public pro_flag As Integer
    Public rpt_title As String
    Public rpt_br As String
    Public rpt_bytime As String
    Public rpt_cube As String
    Public rpt_measures As String
    Public rpt_where As String
    Public reportyear As Integer
    Public reportmonth As Integer
    Public linetype As String

    ''' <summary>
    ''' Excel-style format with a positive section and a negative section separated by ';'. The
    ''' bracketed color name applies to negatives. For example, 0.12345 shows as 12.345%.
    ''' </summary>
    Public Const percenttype As String = "##0.000%;[红色]-##0.000%"
    ''' <summary>
    ''' The same two-section layout for plain numbers: 1234.5 shows as 1,234.50, and -1234.5 shows
    ''' as -1,234.50 in the bracketed color.
    ''' </summary>
    Public Const datatype As String = "#,##0.00;[红色]-#,##0.00"
    ''' <summary>
    ''' Each style setting comes in three scopes: all cells, the first row and the first column. The
    ''' bold and italic settings are kept as strings, not Booleans.
    ''' </summary>
    Public fontcolor_all, fontcolor_firstrow, fontcolor_firstcol As System.Drawing.Color
    Public fontname_all, fontname_firstrow, fontname_firstcol As String
    Public fontsize_all, fontsize_firstrow, fontsize_firstcol As Short
    Public fontbold_all, fontbold_firstrow, fontbold_firstcol As String
    Public FontItalic_all, FontItalic_firstrow, FontItalic_firstcol As String
    Public curformat As String
    Public interiorcolor_all, interiorcolor_firstrow, interiorcolor_firstcol As System.Drawing.Color
    Public Const align_all As Short = -4108
    '上升颜色,下降颜色,默认颜色
    Public risecolor, downcolor, defaultcolor As System.Drawing.Color
    '公式页面mdx加密字符串
    Public mdxsign As String
    Public Const chartfontsize As Integer = 9
    Public fnonempty As String = "" '默认不过滤
    Public ProductsType As String = "sysadmin"
    ''' <summary>
    ''' Default folder path, fixed at startup. Code that writes report files there depends on the
    ''' folder existing.
    ''' </summary>
    Public elfolder As String = "C:\powerbi\report"
    Public isdatasetfilter As Boolean = False  '报表数据集是否过滤
    Public strServer As String
    Public reportolapname As String
    Public fileiteminport As String
    Public savefolder As String
    Public savename As String
    Public isdp As String
    Public gif1 As String
    Public gif2 As String
    Public gif3 As String
    Public gif4 As String
    Public gif5 As String
    Public gif6 As String
    Public gif7 As String
    Public gif8 As String
    Public gif9 As String
    Public eladdress, pptaddress As String
    Public wdaddress As String
    Public vedition As String

    Public myTreeNode As TreeNode
    Public myReport As Microsoft.ReportingServices.RdlObjectModel.Report
    Public myPageName As String
    Public mytablixname As String
    Public Selected_i As Integer

    ''' <summary>
    ''' Image indices for tree icons. Level icons run consecutively, so level n uses index n + 3.
    ''' For example, icoLevel5 is 8, and levels deeper than 16 have no icon of their own.
    ''' </summary>
    Public Enum imgIcons As Integer
        icoCube = 0
        icoDimension = 1
        icoHierarchy = 2
        icoLevelAll = 3
        icoLevel1 = 4
        icoLevel2 = 5
        icoLevel3 = 6
        icoLevel4 = 7
        icoLevel5 = 8
        icoLevel6 = 9
        icoLevel7 = 10
        icoLevel8 = 11
        icoLevel9 = 12
        icoLevel10 = 13
        icoLevel11 = 14
        icoLevel12 = 15
        icoLevel13 = 16
        icoLevel14 = 17
        icoLevel15 = 18
        icoLevel16 = 19
        icoMember = 20
        icoMeasure = 21
        icoFolderClosed = 22
        icoFolderOpened = 23
        icoExample = 24
    End Enum

End Module
