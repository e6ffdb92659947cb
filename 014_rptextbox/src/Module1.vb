' Holds the program's shared state as public fields of a module, so any code in the project can
' read or overwrite them without a reference to an owner object. Nothing here initialises them:
' strings and objects start as Nothing, integers as 0 and Booleans as False until other code
' assigns them.
Imports System.Windows.Forms
Imports public_rpt.ReportService2005

Public Module Module1

    Public connsource As String

    Public dwname As String

    Public tablename As String

    Public tableid As Integer

    Public projid As Integer

    Public dsvid As Integer

    Public olapid As Integer

    Public cubeid1 As Integer

    Public sourcetableid As Integer

    Public desttableid As Integer

    Public dsvid1 As Integer

    Public sourcetablename As String

    Public desttablename As String

    Public sourcefieldname As String

    Public destfieldname As String


    Public relationtype As Integer

    Public connectionString As String

    Public conndw As String

    Public iscomboinit As Boolean

    Public stepto As String

    Public autosql As String

    Public showname As Boolean

    Public olapname As String

    Public cubename As String

    Public servername As String

    Public olapversion As String

    Public destconnid As Integer

    Public myreportnode As TreeNode

    Public myDBname As String

    Public mymodify_object As Object
    ''' <summary>
    ''' Declared but not created: it stays Nothing until some caller assigns a list.
    ''' </summary>
    Public myob As List(Of Object)
    Public myMe As Object
    Public myrs2005 As ReportingService2005
    Public myTreeNode As TreeNode
    Public myReport As Microsoft.ReportingServices.RdlObjectModel.Report
    Public myPageName As String
    Public mytablixname As String
    Public Selected_i As Integer
End Module
