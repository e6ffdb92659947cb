' Stand-in for the ActiveX wrappers Axmscomctl.AxImageCombo and Axmscomctl.AxImageList of the
' Windows Common Controls OCX (not the real OCX or its AxHost wrappers): plain WinForms controls
' with the members 008 frmrpt_format uses. OcxState is accepted and ignored, so the list entries
' that lived in it must be added in code through ComboItems.Add.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Axmscomctl

    Public Class ComboItem
        Public Property Key As String = ""
        Public Property Text As String = ""
        Public Property Image As Object
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class ComboItems
        Implements IEnumerable
        Private ReadOnly _box As ComboBox
        Friend Sub New(ByVal box As ComboBox)
            _box = box
        End Sub
        ' Index is 1-based as in the OCX; left out, the item goes to the end.
        Public Function Add(Optional ByVal Index As Object = Nothing, Optional ByVal Key As Object = Nothing, Optional ByVal Text As Object = Nothing, Optional ByVal Image As Object = Nothing, Optional ByVal SelImage As Object = Nothing, Optional ByVal Indentation As Object = Nothing) As ComboItem
            Dim it As New ComboItem()
            it.Key = If(Key Is Nothing, "", Key.ToString())
            it.Text = If(Text Is Nothing, "", Text.ToString())
            it.Image = Image
            If Index Is Nothing Then
                _box.Items.Add(it)
            Else
                _box.Items.Insert(Math.Max(0, Math.Min(CInt(Index) - 1, _box.Items.Count)), it)
            End If
            Return it
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _box.Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As ComboItem
            Get
                Return CType(_box.Items(index - 1), ComboItem)
            End Get
        End Property
        Public Sub Clear()
            _box.Items.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _box.Items.GetEnumerator()
        End Function
    End Class

    Public Class AxImageCombo
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _box As New ComboBox()
        Private ReadOnly _items As ComboItems

        Public Sub New()
            _box.DropDownStyle = ComboBoxStyle.DropDownList
            _box.Dock = DockStyle.Top
            _items = New ComboItems(_box)
            Controls.Add(_box)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property ComboItems As ComboItems
            Get
                Return _items
            End Get
        End Property

        ' The picked entry, or Nothing when none is picked.
        Public Property SelectedItem As ComboItem
            Get
                Return TryCast(_box.SelectedItem, ComboItem)
            End Get
            Set(ByVal value As ComboItem)
                _box.SelectedItem = value
            End Set
        End Property
    End Class

    ' At run time an image list is not shown.
    Public Class AxImageList
        Inherits Control
        Implements ISupportInitialize

        Public Sub New()
            Visible = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State
    End Class

End Namespace
