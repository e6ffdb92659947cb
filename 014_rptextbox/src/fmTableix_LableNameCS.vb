' Defines objects shown in a property grid and the modal editors behind their properties. Each
' property getter copies the owner's modify_object, object1 or datasetname into Shared fields of
' the editor class named in its attribute. The editor gets no reference to the owner, so it works
' on whatever values were read last. FontStyleEditor returns a font picked in a dialog.
' RegionDefinitionEditor opens fmTableix_LableName on one element of the selected row and writes
' the result back into that row.
Imports System.ComponentModel.Design
Imports Microsoft.ReportingServices.Designer.ControlFramework
Imports System.Data.sqlclient
Imports Microsoft.ReportingServices.Designer
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Spreadsheet

Public Class classfmTableix_LableNameCS
    Public modify_object As Object
    Public ob As Object
    Public datasetname As String

    Private _转到报表 As Boolean
    <CategoryAttribute("A选项")> _
    Public Property 转到报表() As Boolean
        Get
            Return _转到报表
        End Get
        Set(ByVal value As Boolean)
            _转到报表 = value
        End Set
    End Property
    Private _指定报表 As String
    <EditorAttribute(GetType(ReportParametersEditor), GetType(UITypeEditor)), CategoryAttribute("A选项"), Browsable(True)> _
    Public Property 指定报表() As String
        Get
            ' Reading this value hands modify_object to ReportParametersEditor through a Shared
            ' field, so the editor sees this instance's object; reading another instance
            ' afterwards replaces it.
            ReportParametersEditor.modify_object = modify_object
            Return _指定报表
        End Get
        Set(ByVal value As String)
            _指定报表 = value
        End Set
    End Property
    Private _参数名 As String
    <TypeConverter(GetType(OptionConverter)), CategoryAttribute("B定义钻取参数"), Browsable(True)> _
    Public Property 参数名() As String
        Get
            Return _参数名
        End Get
        Set(ByVal value As String)
            _参数名 = value
        End Set
    End Property
    Private _编辑值 As String
    <EditorAttribute(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Browsable(True), CategoryAttribute("B定义钻取参数")> _
    Public Property 编辑值() As String
        Get
            ' Both Shared fields are set on each read, so FilterExpressionEditor uses the dataset
            ' name and object of the instance read most recently.
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.modify_object = modify_object
            Return _编辑值
        End Get
        Set(ByVal value As String)
            _编辑值 = value
        End Set
    End Property
End Class

Public Class FontStyleEditor
    Inherits UITypeEditor
    Public Shared modify_object As Object
    Public Shared ob As Object
    Overloads Overrides Function EditValue( _
      ByVal context As ITypeDescriptorContext, _
      ByVal provider As System.IServiceProvider, _
      ByVal value As Object) _
      As Object

        Dim result As DialogResult
        Dim font_dialog As New FontDialog()
        font_dialog.AllowScriptChange = True
        result = font_dialog.ShowDialog()
        ' Only OK replaces the value; on cancel the incoming value is returned unchanged, so the
        ' property keeps its old font.
        If result = DialogResult.OK Then
            value = font_dialog.Font
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        font_dialog.Dispose()

        Return value 'EditValue
    End Function

    Overloads Overrides Function GetEditStyle( _
    ByVal context As ITypeDescriptorContext) _
    As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Overloads Overrides Function GetPaintValueSupported( _
    ByVal context As ITypeDescriptorContext) _
    As Boolean
        Return False
    End Function
End Class


Public Class RegionDefinitionEditor
    Inherits UITypeEditor
    Public Shared modify_object As Object
    Public Shared ob As Object
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim Form_report As fmTableix_LableName
        ' The property name picks the slot: 列1 edits element 0 of the selected row, and any other
        ' property, such as 列2, edits element 1.
        If context.PropertyDescriptor.Name = "列1" Then
            Form_report = New fmTableix_LableName(modify_object, myMe, ob.item(Selected_i).item(0))


            Form_report.ShowDialog()
            ' Only on OK is the row element replaced by the form's object1, and the grid then
            ' shows that object's first item; otherwise value passes through unchanged.
            If Form_report.DialogResult = DialogResult.OK Then
                ob.item(Selected_i).item(0) = Form_report.object1
                value = Form_report.object1.item(0)
            End If
        Else
            Form_report = New fmTableix_LableName(modify_object, myMe, ob.item(Selected_i).item(1))


            Form_report.ShowDialog()
            If Form_report.DialogResult = DialogResult.OK Then
                ob.item(Selected_i).item(1) = Form_report.object1
                value = Form_report.object1.item(0)
            End If
        End If
        ' Runs after either branch, whether or not the dialog was accepted.
        Form_report.Close()
        Form_report.Dispose()
        Return value
    End Function '编辑属性值

    Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function


    Overloads Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
''' <summary>
''' Holds two column entries edited through RegionDefinitionEditor; object1 and modify_object must
''' be assigned before the grid reads either property, because the getters pass them on to the
''' editor.
''' </summary>
Public Class TableSetting

    Private _列1 As String
    <Editor(GetType(RegionDefinitionEditor), GetType(UITypeEditor)), Browsable(True), CategoryAttribute("A常规")> _
    Public Property 列1() As String
        Get
            ' Both getters write the same Shared fields, so the editor acts on this instance's
            ' objects only while no other TableSetting is read in between.
            RegionDefinitionEditor.ob = object1
            RegionDefinitionEditor.modify_object = modify_object
            Return _列1
        End Get
        Set(ByVal value As String)
            _列1 = value
        End Set
    End Property
    Private _列2 As String
    <Editor(GetType(RegionDefinitionEditor), GetType(UITypeEditor)), Browsable(True), CategoryAttribute("A常规")> _
    Public Property 列2() As String
        Get
            RegionDefinitionEditor.ob = object1
            RegionDefinitionEditor.modify_object = modify_object
            Return _列2
        End Get
        Set(ByVal value As String)
            _列2 = value
        End Set
    End Property
    ''' <summary>
    ''' object1 holds the rows that the editor indexes, each read at positions 0 and 1.
    ''' </summary>
    Public object1, modify_object As Object
End Class
