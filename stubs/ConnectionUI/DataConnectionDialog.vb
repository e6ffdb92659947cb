' Stand-in for Microsoft.Data.ConnectionUI (the Visual Studio data connection dialog; not the real
' library), as 011 ConnectionStringEditor uses it: a dialog that shows the chosen data source and
' provider and lets the user type or confirm the connection string.
Imports System.Windows.Forms

Namespace Global.Microsoft.Data.ConnectionUI

    Public Class DataProvider
        Private ReadOnly _name As String
        Private ReadOnly _displayName As String
        Private Sub New(ByVal name As String, ByVal displayName As String)
            _name = name
            _displayName = displayName
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property DisplayName As String
            Get
                Return _displayName
            End Get
        End Property
        Public Shared ReadOnly SqlDataProvider As New DataProvider("System.Data.SqlClient", ".NET Framework Data Provider for SQL Server")
        Public Shared ReadOnly OleDBDataProvider As New DataProvider("System.Data.OleDb", ".NET Framework Data Provider for OLE DB")
    End Class

    Public Class DataSource
        Private ReadOnly _name As String
        Private ReadOnly _displayName As String
        Private ReadOnly _providers As New List(Of DataProvider)
        Private Sub New(ByVal name As String, ByVal displayName As String, ByVal ParamArray providers As DataProvider())
            _name = name
            _displayName = displayName
            _providers.AddRange(providers)
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property DisplayName As String
            Get
                Return _displayName
            End Get
        End Property
        Public ReadOnly Property Providers As ICollection(Of DataProvider)
            Get
                Return _providers
            End Get
        End Property
        Public Shared ReadOnly SqlDataSource As New DataSource("MicrosoftSqlServer", "Microsoft SQL Server", DataProvider.SqlDataProvider, DataProvider.OleDBDataProvider)
        Private Shared ReadOnly OtherDataSource As New DataSource("", "<other>", DataProvider.OleDBDataProvider)

        ''' <summary>
        ''' This stub adds only these two sources, the second with just the OLE DB provider, while
        ''' the real AddStandardDataSources also adds others, such as Access and ODBC, each with its
        ''' own providers.
        ''' </summary>
        Public Shared Sub AddStandardDataSources(ByVal dialog As DataConnectionDialog)
            dialog.DataSources.Add(SqlDataSource)
            dialog.DataSources.Add(OtherDataSource)
        End Sub
    End Class

    Public Class DataConnectionDialog
        Inherits Form

        Private ReadOnly _sources As New List(Of DataSource)
        Private ReadOnly _info As New Label()
        Private ReadOnly _box As New TextBox()
        Private ReadOnly _ok As New Button()
        Private ReadOnly _cancel As New Button()
        Private _source As DataSource
        Private _provider As DataProvider

        ''' <summary>
        ''' The real dialog lets the user change the data source and provider and fill in
        ''' provider-specific connection properties. This stub shows the preset source and provider
        ''' only as label text and takes the connection string from a free-text box.
        ''' </summary>
        Public Sub New()
            Text = "Connection Properties"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            ClientSize = New Drawing.Size(420, 190)
            _info.SetBounds(10, 10, 400, 40)
            _box.Multiline = True
            _box.ScrollBars = ScrollBars.Vertical
            _box.SetBounds(10, 54, 400, 90)
            _ok.Text = "OK"
            _ok.DialogResult = DialogResult.OK
            _ok.SetBounds(250, 156, 75, 24)
            _cancel.Text = "Cancel"
            _cancel.DialogResult = DialogResult.Cancel
            _cancel.SetBounds(335, 156, 75, 24)
            Controls.AddRange(New Control() {_info, _box, _ok, _cancel})
            AcceptButton = _ok
            CancelButton = _cancel
            ShowChoice()
        End Sub

        Public ReadOnly Property DataSources As ICollection(Of DataSource)
            Get
                Return _sources
            End Get
        End Property

        Public Property SelectedDataSource As DataSource
            Get
                Return _source
            End Get
            Set(ByVal value As DataSource)
                _source = value
                ShowChoice()
            End Set
        End Property

        Public Property SelectedDataProvider As DataProvider
            Get
                Return _provider
            End Get
            Set(ByVal value As DataProvider)
                _provider = value
                ShowChoice()
            End Set
        End Property

        Public Property ConnectionString As String
            Get
                Return _box.Text.Trim()
            End Get
            Set(ByVal value As String)
                _box.Text = If(value, "")
            End Set
        End Property

        Private Sub ShowChoice()
            _info.Text = "Data source: " & If(_source Is Nothing, "", _source.DisplayName) & Environment.NewLine &
                         "Provider: " & If(_provider Is Nothing, "", _provider.DisplayName) & Environment.NewLine &
                         "Connection string:"
        End Sub

        Public Overloads Shared Function Show(ByVal dialog As DataConnectionDialog) As DialogResult
            Return dialog.ShowDialog()
        End Function
    End Class

End Namespace
