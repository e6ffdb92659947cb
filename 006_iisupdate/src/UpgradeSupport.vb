Option Explicit On

''' <summary>
''' Holds one shared ODBCTool.Dsn instance for the whole program.
''' </summary>
Friend Module UpgradeSupport

	Friend ODBCToolDsn_definst As New ODBCTool.Dsn

End Module
