' Declares the designer-side partial class of a Windows Forms dialog: WithEvents fields for a tab
' control, tab pages, group boxes, buttons, text boxes, labels and a tooltip, plus form-level
' string arrays and scalar state. The constructor builds the base Form and then the controls, and
' Dispose frees the component container before the base Form cleans up its window and child
' controls. With Option Strict Off, late binding and implicit narrowing conversions compile, so
' type errors show up only at run time.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Fsyssetup
	Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses; assigning a new control to one of
    ''' these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Frame13 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents maxheight As System.Windows.Forms.TextBox
    Friend WithEvents curdate As System.Windows.Forms.TextBox
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents maxwidth As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Frame9 As System.Windows.Forms.GroupBox
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents Command13 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Line3 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
   ''' <summary>
   ''' VB array bounds are inclusive, so each of these has 1001 slots, indexes 0 to 1000, and every
   ''' element starts as Nothing rather than an empty string.
   ''' </summary>
   Dim v_username(1000) As String
   Dim v_Tdestdataname(1000) As String
   Dim v_olapname(1000) As String
   Dim v_asserver(1000) As String
   Dim v_brno(1000) As String
   ''' <summary>
   ''' These three have only 101 slots, indexes 0 to 100; any index above 100 throws
   ''' IndexOutOfRangeException.
   ''' </summary>
   Dim vstartdate(100) As String
   Dim venddate(100) As String
   Dim vsourcedataname(100) As String
   Dim vsourceservername(1000) As String
   Dim vsourceuserpass(1000) As String
   Dim vsourceusername(1000) As String
   ''' <summary>
   ''' Being a String, acctcount converts implicitly when used as a number under Option Strict Off,
   ''' and non-numeric text throws InvalidCastException at that point.
   ''' </summary>
   Dim acctcount As String
   Dim changed As Boolean
   Dim keytxt As String
   Dim dd As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False on the finalizer path, where managed components must not be touched.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
