' Two modal property-grid editors that open dialogs over a shared nested object graph and write
' accepted edits back into it. Both read the Shared fields ob and modify_object, which must be
' assigned before EditValue runs. Both set myPageName before building their dialog. Neither
' changes the incoming value: they return it as given, so edits reach the caller only through
' ob.item(5).
Imports System.Drawing.Design
Imports System.ComponentModel


Public Class ColumnRegionEditor
    Inherits UITypeEditor


    Public Shared ob As Object
    Public Shared modify_object As Object
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        myPageName = "列组区域"
        Dim fm As fmRowColumnRegion = New fmRowColumnRegion(modify_object, ob, Nothing, Nothing, myPageName)
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ' On OK only element 5 is copied back from the dialog's copy; on Cancel ob stays as it
            ' was.
            ob.item(5) = fm.ob.item(5)
        End If
        fm.Close()
        fm.Dispose()
        Return value
    End Function
    ''' <summary>
    ''' Modal style makes the property grid show an ellipsis button that calls EditValue.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class

Public Class detailLableRegion
    Inherits UITypeEditor
    Public Shared ob As Object
    Public Shared modify_object As Object
    Public sortexp As New List(Of Object)
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim i As Integer
        Dim j As Integer
        myPageName = "数值标题区域"
        '开始准备数据集
        sortexp = New List(Of Object)

        ' One sort expression per pair in ob.item(2).item(0), each taken from the last entry of
        ' ob.item(2).item(1). A count of 6 gives i from 0 to 2.
        For i = 0 To ob.item(2).item(0).count / 2 - 1
            sortexp.Add(ob.item(2).item(1).item(ob.item(2).item(1).count - 1).item(i).item(2).item(0).item(0).item(0))
        Next

        '开始拼接数值分组的几行
        Dim meta As New List(Of Object)
        Dim detailrows As New List(Of Object)
        ' The start of -1 means an empty first row leaves -1, so no triple matches and no detail
        ' rows are collected.
        Dim detailvalue As Integer = -1
        ' Rows hold triples; the first element of each triple carries a level, and this finds the
        ' highest level in row 0.
        For i = 0 To ob.item(5).item(0).count / 3 - 1
            If ob.item(5).item(0).item(3 * i).item(0) > detailvalue Then
                detailvalue = ob.item(5).item(0).item(3 * i).item(0)
            End If
        Next

        ' Collects the third item of every triple at that level, scanning rows then triples in
        ' order.
        For i = 0 To ob.item(5).count - 1
            For j = 0 To ob.item(5).item(i).count / 3 - 1
                If ob.item(5).item(i).item(3 * j).item(0) = detailvalue Then
                    detailrows.Add(ob.item(5).item(i).item(3 * j + 2).item(0))
                End If

            Next
        Next
        meta.Add(detailrows)

        Dim listclmn As New tablix_detail(modify_object.reportnode, modify_object, meta, ob.item(0).item(1), ob.item(0).item(2), PowerbiPublicForm.modifytype.数值标题)
        ' Hiding add and delete buttons keeps the row count fixed, which the positional write-back
        ' below depends on.
        listclmn.addrows.Visible = False
        listclmn.addcolumns.Visible = False
        listclmn.del.Visible = False
        listclmn.sortexp = sortexp
        listclmn.Text = "数值标题区域"
        listclmn.ShowDialog()
        If listclmn.DialogResult = Windows.Forms.DialogResult.OK Then
            ' insertpos walks the dialog's results in the same row-then-triple order used to
            ' collect them.
            Dim insertpos As Integer = 0
            For i = 0 To ob.item(5).count - 1
                For j = 0 To ob.item(5).item(i).count / 3 - 1
                    If ob.item(5).item(i).item(3 * j).item(0) = detailvalue Then
                        ob.item(5).item(i).item(3 * j + 2) = listclmn.ob.item(0).item(insertpos)
                        insertpos = insertpos + 1
                    End If
                Next
            Next


        End If
        listclmn.Hide()
        listclmn.Dispose()
        Return value

    End Function
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
