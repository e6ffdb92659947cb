Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
''' <summary>
''' Modal filter editor. All of its inputs come from shared fields set by Datasets.筛选器's getter.
''' </summary>
Public Class DatasetFilterEditor
    Inherits UITypeEditor
    Public Shared modify_object1 As Object

    Public Shared ob1 As List(Of Object)
    Public Shared Me1 As Object

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim fm As fmTableix_filter

        ' ob1 needs at least three elements. ob1(0) is late-bound, and when it has entries its
        ' item 1, the dataset name, is passed on as the dataset.
        If ob1(0).count > 0 Then
            fm = New fmTableix_filter(modify_object1, Me1, ob1(2), Nothing, ob1(0).item(1))
        Else
            fm = New fmTableix_filter(modify_object1, Me1, ob1(2), Nothing, Nothing)
        End If
        fm.ShowDialog()
        If fm.DialogResult = DialogResult.OK Then
           ' Stored in the list, not in value. This updates the caller's DatasetsOb, while the
           ' grid text stays the same.
           ob1(2) = fm.object1

        End If
        fm.Dispose()
        Return value
    End Function

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
