' A Windows Forms form class that declares the designer-managed controls and a large set of
' private fields. The controls are three tree views, two data grids and a binding source. Most of
' the state lives in fixed-size String arrays, some with one dimension and some with two,
' alongside counters and a few single values. All of these arrays are allocated when the form
' instance is created, so their memory is held for the form's lifetime. No logic here reads or
' writes them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fkpistd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs first so the WithEvents control fields exist before anything else
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the container's components only on an explicit Dispose, not from the finalizer
        ' path, and only if a container was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whatever the flag is, so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView3 As System.Windows.Forms.TreeView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' A VB bound of 1000 means valid indices 0 through 1000, giving 1001 slots; index 1001 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private v_username(1000) As String '记录登录用户信息
    Private v_Tdestdataname(1000) As String
    Private v_level(1000) As String
    Private v_menuid(1000) As String
    Private v_parent(1000) As String
    Private v_number(1000) As String
    Private v_formula(1000) As String
    Private v_type(1000) As String
    Private v_Tolapname(1000) As String
    Private v_asserver(1000) As String
    Private total2 As Integer
    ''' <summary>
    ''' Bounds (1000, 2) give 1001 rows by 3 columns, indices 0 to 2.
    ''' </summary>
    Private v_menuid1(1000, 2) As String
    Private v_name1(1000, 2) As String
    Private v_parent1(1000) As String
    Private v_number1(1000) As String
    Private v_isclass(1000) As String
    Private v_rollup(1000) As String
    Private v_dimid(1000) As String
    Private v_olditemid(1000) As String
    Private v_groupid(1000) As String

    Private v_rollup1(1000) As String
    Private v_description(1000) As String
    Private v_formular(1000) As String
    Private v_indstdvalue1(1000) As String
    Private v_indstdvalue2(1000) As String
    Private v_indstdvalue3(1000) As String
    Private v_indstdvalue4(1000) As String
    Private v_indstdvalue5(1000) As String
    Private v_drillasp(1000) As String
    Private v_calperiod(1000) As String
    Private v_percent(1000) As String
    Private v_sindexformular(1000) As String
    Private v_power(1000) As String
    Private v_idstd(1000) As String
    Private total3 As Integer
    Private v_ftablename(1000, 2) As String
    Private v_fdescription(1000, 2) As String
    Private v_fitemid_desc(1000, 2) As String
    Private v_fnumber_desc(1000, 2) As String
    Private v_fname_desc(1000, 2) As String
    Private total1 As Integer
    ''' <summary>
    ''' Each of these two arrays holds 70001 × 3 = 210003 String slots, all Nothing until assigned.
    ''' </summary>
    Private v_fnumber(70000, 2) As String
    Private v_fname(70000, 2) As String
    ''' <summary>
    ''' Starts as False, like the other Boolean defaults.
    ''' </summary>
    Private changed As Boolean
    Private curvw1 As TreeNode 'To store the node that is clicked
    Private curvw2 As TreeNode 'To store the node that is clicked
    Private curvw3 As TreeNode 'To store the node that is clicked
    Private keytxt As String
    Private maxmenuid As String
    Private addflag As String
    Private curtvw As TreeNode 'To store the node that is clicked
    Private accttable As String
    Private startid As String
    Private flag As String
    Private vselstart As Integer
    ''' <summary>
    ''' Declared As Object, so member calls on it are late-bound and checked only at run time.
    ''' </summary>
    Private code1 As Object

End Class
