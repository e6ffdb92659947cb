''' <summary>
''' Holds shared state as public module fields, so any code in the project reads and writes the same
''' connection strings, names and ids without passing them around; nothing is initialized here, so
''' strings start as Nothing, numbers as 0 and Booleans as False.
''' </summary>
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
    ''' <summary>
    ''' Typed as Object, so using any specific member needs a cast or late binding.
    ''' </summary>
    Public mymodify_object As Object

    Public myMe As Object
    Public myrs2005 As public_rpt.ReportService2005.ReportingService2005

End Module
