''' <summary>
''' Holds the program's process-wide state as public module fields. These cover the source and
''' destination server, database and login strings, the connection strings built from them, run
''' timestamps, option flags kept as strings, and late-bound objects. Any routine can read or
''' overwrite any field, and nothing resets them. A value is therefore whatever the last writer
''' stored, so a step that reads a field depends on an earlier step having set it.
''' </summary>
Module M_admin
    Public progname As String = "Power-BI系统管理程序"
    Public pageload As Boolean
    Public erpbrand As String
    Public startdate_tran As String ' 2005-11-16
	Public invoiced As String
    Public accttoday As String
    Public saveorchecked As String
    Public stocktoday As String
    Public vouchcheck As String
    Public arinit As String
    Public startdate_acct As String ' 2005-11-16
    ''' <summary>
    ''' Left as Nothing until some code assigns a package to it. The field below uses As New, so its
    ''' package object is created when the module initializes.
    ''' </summary>
    Public goPackage As DTS.Package2
    Public goPackageOld As New DTS.Package
    Public sourceservername As String
	Public destservername As String
	Public sourcedataname As String
	Public destdataname As String
	Public connstr As String
    Public connsource As String
	Public conndest As String
    Public connstr1 As String
    Public sourceusername As String
    Public sourceuserpass As String
    Public destusername As String
	Public destuserpass As String
	Public progress As Short
	Public sourcedir As String
	Public dir_Renamed As String
    Public destdir As String
    Public fs As Object
	Public installcode As String
	Public installcode_crypt As String
	Public installkeycode As String
	Public registkeycode As String
	Public strRootPath As String
	Public strVRName As String
	Public errcode As String

	Public brno As String
	Public brname As String
	Public cubename As String
	Public period As String
	Public purchase As String
	Public sale As String
	Public inventory As String

	Public errcode1 As String

	Public currentdir As String

	Public stime As Date
	Public iisstime As Date
	Public asdir As String

	Public instdw As Boolean

	Public instiis As Boolean
	Public iisserver As String
	Public asserver As String
	Public olapname As String
	Public acctname As String

	Public virdir As String
	''' <summary>
	''' These three fields are created from registered COM ProgIDs when the module first
	''' initializes. If a ProgID is not registered, the exception surfaces at the first use of any
	''' member of this module.
	''' </summary>
	Public dl As Object = CreateObject("pbcode.code")
	Public dl2 As Object = CreateObject("pbcode.websales")
	Public dl1 As Object = CreateObject("pbcode.reg")

	Public olapstime As Date
	Public dwstime As Date
	Public dwetime As Date
	Public olapetime As Date
	Public iisetime As Date
	Public etime As Date
	Public diff As Integer
	Public hdiff As Integer
	Public sdiff As Integer
	Public mdiff As Integer
	Public fnamesource As String
	Public changed As String
	Public dest As String
	Public installpath As String
	Public isgroup As String
	Public defaultdw As String
	Public substock As String
	Public includeredout As String
	Public tracebatchno As String

	Public tracechange As String
	Public sqlversion As String
	Public vcontact As String
	Public regcode As String
	Public vprodcode As String
	Public vcustname As String
    Public vemail As String

    ''' <summary>
    ''' Declared As Object, so each of these can hold any value, including arrays or COM objects.
    ''' Their members are resolved only at run time, with no compile-time type check.
    ''' </summary>
    Public citem_class As Object
    Public ctable As Object
	Public citem_name As Object
	Public cacc_id As Object
	Public curaccid As Object
    Public acctperiod As Object
    ''' <summary>
    ''' Plain Integers start at 0 until code assigns them.
    ''' </summary>
    Public acctcount As Integer
    Public maxyear As Integer
    Public dl3 As Object

    Public pkgconn As Object
    Public vresult As Object
	Public vpkgpath As Object
    Public pkgvar As Object
    Public vpkgname As Object
	Public a As Object
End Module
