' Holds shared default instances of Excel's Global object and ODBCTool.Dsn, created when the
' module is first accessed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Module UpgradeSupport
	Friend ExcelGlobal_definst As Microsoft.Office.Interop.Excel.Global = New Microsoft.Office.Interop.Excel.GlobalClass()
	Friend ODBCToolDsn_definst As ODBCTool.Dsn = New ODBCTool.DsnClass()
End Module
