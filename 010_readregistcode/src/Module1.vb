''' <summary>
''' Module-level state shared across the whole program: connection strings, customer details,
''' schedule settings, timing values and error text that forms and the mpublic1 helpers read and
''' write directly. Many fields are typed Object so they can hold late-bound COM values or any value
''' without conversion. The three COM objects dl, dl1 and dl2 are created through CreateObject with
''' the pbcode ProgIDs when the module is first touched, so any ProgID that is not registered makes
''' that first access fail with a type-initialization exception. The helper routines share errcode,
''' errcode1, diff, hdiff, mdiff, sdiff, fs and pageload through this module.
''' </summary>
Module Module1

    Public erpbrand As String
    Public b_olapname As String
    Public b_destdataname As String
    Public productno As String
    Public installcode As String
    Public fs As Object
    Public keytxt As String
    Public installkeycode As String
    Public registkeycode As String
    Public registcode As Object
    Public registedcode As Object
    Public g_key As Object
    Public userinfo As Object
    Public registcode_crypt As Object
    Public macadd As Object
    Public connstr1 As String
    Public vcustname As Object
    Public vaddress As Object
    Public vcontact As Object
    Public vtel As Object
    Public vfax As Object
    Public vemail As Object
    Public freq_interval As Object
    Public freq_type As Object
    Public active_start_time As Object
    Public interval1 As Object
    Public interval2 As Object
    Public interval3 As Object
    Public interval4 As Object
    Public interval5 As Object
    Public interval6 As Object
    Public interval7 As Object
    Public scheduled As Boolean
    Public vcustid As Object
    Public vremote As Object
    Public userright As Object
    Public stime As DateTime
    Public iisstime As DateTime
    Public dwstime As DateTime
    Public dwetime As DateTime
    Public iisetime As DateTime
    Public etime As DateTime
    Public mdiff As Integer
    Public diff As Integer
    Public hdiff As Integer
    Public sdiff As Integer
    Public dl3 As Object
    Public pkgconn As Object
    Public vresult As Object
    Public vpkgpath As Object
    Public pkgvar As Object
    Public vpkgname As Object
    Public vprodcode As Object
    Public errcode1 As String
    Public errcode As String
    Public iisserver As String
    Public instdw As Boolean
    Public a As Object
    Public pageload As Boolean
    Public dl As Object = CreateObject("pbcode.code")
    Public dl2 As Object = CreateObject("pbcode.websales")
    Public dl1 As Object = CreateObject("pbcode.reg")
    Public progname As String = "系统注册程序"

End Module
