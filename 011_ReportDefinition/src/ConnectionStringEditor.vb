' Lets a PropertyGrid edit a connection string through the data connection dialog, opened modally
' from the row's button. The shared ConnType field, set by the connection-string getters of the
' data source classes, picks the dialog's starting data source. The edited string is returned only
' when the user confirms; otherwise the incoming value comes back unchanged.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design


Imports System.Data.OleDb
Imports Microsoft.Data.ConnectionUI
Public Class ConnectionStringEditor
    Inherits UITypeEditor
    Public Shared ConnType As String
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        'bring up the Data Link Properties dialog box
        Dim dlg As New Microsoft.Data.ConnectionUI.DataConnectionDialog
        dlg.ControlBox = False
        dlg.StartPosition = FormStartPosition.CenterParent
        Microsoft.Data.ConnectionUI.DataSource.AddStandardDataSources(dlg)
        ' Only an exact match takes this branch; any other text, or Nothing, goes to the OLE DB
        ' path below.
        If ConnType = "Microsoft SQL Server" Then
            dlg.SelectedDataSource = Microsoft.Data.ConnectionUI.DataSource.SqlDataSource
            dlg.SelectedDataProvider = Microsoft.Data.ConnectionUI.DataProvider.SqlDataProvider
            dlg.ConnectionString = "Data Source=localhost;uid=sa"
        Else

            ' Selects the source whose display name is <其他> and, within it, the System.Data.OleDb
            ' provider; if neither is found, the dialog keeps its defaults.
            For Each dsrc As Microsoft.Data.ConnectionUI.DataSource In dlg.DataSources
                If dsrc.DisplayName = "<其他>" Then
                    dlg.SelectedDataSource = dsrc

                    For Each prv As DataProvider In dsrc.Providers
                        If prv.Name = "System.Data.OleDb" Then
                            dlg.SelectedDataProvider = prv
                            Dim s As Object = dlg.SelectedDataProvider
                        End If
                    Next
                End If
            Next


        End If



        ' On cancel, value keeps the string that was passed in.
        If Microsoft.Data.ConnectionUI.DataConnectionDialog.Show(dlg) = DialogResult.OK Then
            value = dlg.ConnectionString

        End If
        dlg.Dispose()
        Return value

    End Function

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
