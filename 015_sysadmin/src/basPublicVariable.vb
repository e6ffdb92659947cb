' Declares the shared constants and state that the OLAP browsing and report code read. The active
' ADO connection and ADOMD catalog are what oGetAssociatedObject resolves against. The bracket
' delimiters drive sGetLegalName and fIsLegalName, and m_iMaxMetadataTreeDepth sizes their
' tree-name buffer. imgIcons gives the ImageIndex values that tell node kinds apart. The remaining
' fields hold report titles, filters, fonts, colours and output paths.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Module basPublicVariable
	''' <summary>
	''' As New creates the connection object when the module initializes. It is not opened here.
	''' </summary>
	Public molap_cnActiveConnection As New ADODB.Connection
	''' <summary>
	''' Stays Nothing until assigned, and oGetAssociatedObject dereferences it without a check.
	''' </summary>
	Public molap_ctActiveCatalog As ADOMD.Catalog
	Public Const g_sOpenBracket As String = "["
	''' <summary>
	''' The start and end delimiters repeat the bracket constants above. Their 1-character lengths
	''' must stay in step with the two length constants below.
	''' </summary>
	Public Const g_sStartDelimiter As String = "["
	Public Const g_sCloseBracket As String = "]"
	Public Const g_sEndDelimiter As String = "]"
	Public Const g_iEndDelimiterLen As Integer = 1
	Public Const g_iStartDelimiterLen As Integer = 1
	Public Const MDLEVEL_TYPE_ALL As Integer = 1
	Public Const MEASURES_LEVEL_NAME As String = "MeasuresLevel"
	Public Const MAX_SIBLINGS_TO_DISPLAY As Integer = 3000
	Public Const m_iMaxMetadataTreeDepth As Integer = 68

	'(02-24/2004)
	Public tvwItemNodeMouseClickName As String
	Public rptsqlconn As String
	Public vconnstr As String
	Public itemcontent As String
	Public txt As String
	Public cur As String

	Public reportconnstr As String
	Public elfolder As String = "C:\powerbi\report"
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
	''' These number formats have a positive section and a negative section. The negative section
	''' uses the Chinese-locale red colour tag.
	''' </summary>
	Public Const percenttype As String = "##0.000%;[红色]-##0.000%"
	Public Const datatype As String = "#,##0.00;[红色]-#,##0.00"

	Public fontcolor_all As System.Drawing.Color
	Public fontcolor_firstrow As System.Drawing.Color
	Public fontcolor_firstcol As System.Drawing.Color

	Public fontname_all As String
	Public fontname_firstrow As String
	Public fontname_firstcol As String

	Public fontsize_all As Short
	Public fontsize_firstrow As Short
	Public fontsize_firstcol As Short

	Public fontbold_all As String
	Public fontbold_firstrow As String
	Public fontbold_firstcol As String

	Public FontItalic_all As String
	Public FontItalic_firstrow As String
	Public FontItalic_firstcol As String

	Public curformat As String

	Public interiorcolor_all As System.Drawing.Color
	Public interiorcolor_firstrow As System.Drawing.Color
	Public interiorcolor_firstcol As System.Drawing.Color

	Public Const align_all As Short = -4108
	Public risecolor As System.Drawing.Color
	Public downcolor As System.Drawing.Color

	Public defaultcolor As System.Drawing.Color
	Public mdxsign As String

	'(03-31/2004)
	Public Const chartfontsize As Integer = 9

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

	'   按钮的图标
	Enum imgIcons
		''' <summary>
		''' These values must match the image order used by the metadata tree, because nodes are
		''' classified by ImageIndex.
		''' </summary>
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
		''' <summary>
		''' Nodes with this image carry their lookup name in Tag rather than Text.
		''' </summary>
		icoMember = 20
		icoMeasure = 21
		icoFolderClosed = 22
		icoFolderOpened = 23
		icoExample = 24
	End Enum

	Public eladdress As String
	Public pptaddress As String
	Public wdaddress As String
	Public vedition As String

	''' <summary>
	''' The default value is "sysadmin".
	''' </summary>
	Public ProductsType As String = "sysadmin"
End Module
