' Opens the row-group title region in a tablix_detail dialog with the add and delete buttons
' hidden, so only existing cells can be changed. Before the dialog is shown, sort scopes and sort
' expressions are gathered from the row groups in ob.item(4) and handed to it. On OK, the dialog's
' ob replaces ob.item(3). The returned value is the one passed in.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms
Public Class RowLableRegion
    Inherits UITypeEditor
    Public Shared ob As Object
    Public Shared modify_object As Object

    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        myPageName = "行组标题区域"

        Dim tree_node As TreeNode = modify_object.reportnode


        Dim row_lables As tablix_detail

        row_lables = New tablix_detail(tree_node, modify_object, ob.item(3), ob.item(0).item(1), ob.item(0).item(2), PowerbiPublicForm.modifytype.行标题)


        row_lables.addrows.Visible = False
        row_lables.addcolumns.Visible = False
        row_lables.del.Visible = False

        Dim sortexprs As New List(Of Object)
        Dim sortscopes As New List(Of Object)

        ' Each list in ob.item(4) is read in triples. A triple whose first entry holds more than
        ' one item adds that entry's item(1) as a scope. It adds a sort expression only when its
        ' third entry is non-empty, so the two lists can differ in length.
        For i As Integer = 0 To ob.item(4).count - 1
            For j As Integer = 0 To ob.item(4).item(i).count / 3 - 1

                If (ob.item(4).item(i).item(3 * j).count > 1) Then
                    sortscopes.Add(ob.item(4).item(i).item(3 * j).item(1))

                    If (ob.item(4).item(i).item(3 * j + 2).count > 0) Then
                        sortexprs.Add(ob.item(4).item(i).item(3 * j + 2).item(2).item(0).item(0).item(0))
                    End If
                End If

            Next
        Next

        row_lables.sortexp = sortexprs
        row_lables.sortscope = sortscopes

        row_lables.Text = "行组标题区域"

        row_lables.ShowDialog()


        If row_lables.DialogResult = Windows.Forms.DialogResult.OK Then
            ob.item(3) = row_lables.ob

        End If

        row_lables.Hide()
        row_lables.Dispose()


        Return value
    End Function

    'Select the modal editor style
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function


    'This method will not indicate the value.
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
