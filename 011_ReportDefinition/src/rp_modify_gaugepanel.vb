' Partial designer declaration of a Windows Forms user control that holds its child controls as
' WithEvents fields, and public fields for an object to modify and a list of objects. Dispose
' releases the designer's component container before the base control cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class rp_modify_gaugepanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, and only if the designer
        ' created one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base control still releases its own resources when components
        ' is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pointprompt As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GlacialList1 As GlacialComponents.Controls.GlacialList
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents scalefill As System.Windows.Forms.ComboBox
    Friend WithEvents pointfill As System.Windows.Forms.ComboBox
    Friend WithEvents scalefill3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' Brackets are required because Type is a reserved word in Visual Basic.
    ''' </summary>
    Friend WithEvents [type] As System.Windows.Forms.ComboBox
    Friend WithEvents scalefill2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Declared as Object, so any instance can be assigned, and code using it must cast it.
    ''' </summary>
    Public modify_object As Object
    Public ob As List(Of Object)
    Private addaction As addaction1
    Private filter As tablix_filter
End Class
