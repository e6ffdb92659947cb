' Opens a modal value-region dialog from the property grid and stores the result in the shared ob
' list, not in the returned value. The shared ob, modify_object and reportnode must be set before
' editing starts, because EditValue reads nested items of ob through late binding. On OK, the
' dialog's ob replaces ob.item(2); on cancel, ob is untouched.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class DetailsRegionEditor
    Inherits UITypeEditor
    Public Shared ob As Object
    Public Shared modify_object As Object
    Public Shared reportnode As TreeNode

    'Handles overriding the UITypeEditor
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        '数值选择框
        Dim numbers As tablix_detail

        numbers = New tablix_detail(reportnode, modify_object, ob.item(2), ob.item(0).item(1), ob.item(0).item(2), PowerbiPublicForm.modifytype.数值)

        numbers.Text = "数值区域"

        numbers.addrows.Visible = False
        Dim showdelcols As Boolean = False


        ' Reads ob.item(5).item(0) as groups of three entries. With 6 entries, i runs from 0 to 1
        ' and checks entries 0 and 3.
        For i As Integer = 0 To ob.item(5).item(0).count / 3 - 1
            If (ob.item(5).item(0).item(3 * i).count > 1 Or ob.item(5).item(0).item(3 * i).item(0) <> 1) Then
                showdelcols = True
                Exit For
            End If

        Next

        ' If any group's first entry is not exactly the single value 1, the delete and add-column
        ' buttons are hidden.
        If showdelcols = True Then
            numbers.del.Visible = False
            numbers.addcolumns.Visible = False
        End If


        numbers.ShowDialog()


        If numbers.DialogResult = Windows.Forms.DialogResult.OK Then
            ob.item(2) = numbers.ob
        End If

        numbers.Hide()
        numbers.Dispose()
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
