' Gives a string property a modal "..." editor that edits its text in PowerbiPublicForm. The form
' browses the report tree and dataset held in the shared treenode and datasetname fields.
' modify_object and the getters in ucFilter both write these fields, so the last writer decides
' what the form shows.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class FilterExpressionEditor
    Inherits Drawing.Design.UITypeEditor
    Public Shared treenode As New TreeNode
    Public Shared datasetname As String
    ' Callers that hold the report editor (014) hand it over; its report tree is the one to browse.
    Public Shared WriteOnly Property modify_object As Object
        Set(value As Object)
            ' A Nothing value keeps the current tree. Otherwise reportnode is read late-bound from
            ' the object handed over.
            If value IsNot Nothing Then treenode = value.reportnode
        End Set
    End Property
    ''' <summary>
    ''' The value travels in a TextBox: showvalue receives the box, and the text it holds once
    ''' showvalue returns becomes the new property value.
    ''' </summary>
    Public Overloads Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
        Dim pf As New PowerbiPublicForm()
        Dim t As New TextBox
        t.Text = value
        pf.showvalue(t, treenode, datasetname)
        Return t.Text
    End Function

    Public Overloads Overrides Function GetEditStyle(context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
