' Sets up the user control's state when it is created: the constructor runs designer
' initialization, keeps the object being modified, then normalizes the passed list before storing
' it with the two tree nodes. Slot 2 of that list may get two leading Nothing entries, and slot 3
' gets one default named entry when it is empty.
Imports public_rpt.PowerbiRptXml
Imports public_rpt.PowerbiReportLayout
Imports system.xml
Imports public_rpt.PowerbiRptdes
Imports public_rpt_rdl.powerbi_rdl
Imports public_rpt.PowerbiRptProperty
Imports ReportDefinition.PowerbiMaprpt
Imports public_rpt.SyntaxPowerbiDbType
Imports public_rpt.PowerbiDbType
Partial Public Class rp_modify_gaugepanel
    Inherits System.Windows.Forms.UserControl

    Public WithEvents Button15 As System.Windows.Forms.Button
    Public WithEvents Button16 As System.Windows.Forms.Button
    Public WithEvents Button17 As System.Windows.Forms.Button
    Public WithEvents Button18 As System.Windows.Forms.Button
    Public WithEvents Button19 As System.Windows.Forms.Button
    Public WithEvents Button20 As System.Windows.Forms.Button
    Public WithEvents datasetname As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Both nodes start as fresh placeholders and are replaced by the constructor's arguments.
    ''' </summary>
    Public treenode As TreeNode = New TreeNode()
    Public reportnode As TreeNode = New TreeNode()
    Public birptweb As public_rpt.PowerbiRptWeb = New public_rpt.PowerbiRptWeb()
    Public biform As PowerbiPublicForm = New PowerbiPublicForm()

    Public Sub New(ByVal modify_object1 As Object, ByVal ob1 As List(Of Object), ByVal treenode1 As TreeNode, ByVal reportnode1 As TreeNode)
        MyBase.New()
        InitializeComponent()
        modify_object = modify_object1

        ' Prepends two Nothing slots so existing items shift by two, e.g. [a, b] becomes [Nothing,
        ' Nothing, a, b]; if either of the first two entries is already Nothing, or the list is
        ' empty, it is left unchanged.
        If ob1(2).count > 1 Then
            If ob1(2).item(0) <> Nothing And ob1(2).item(1) <> Nothing Then
                ob1(2).Insert(0, Nothing)
                ob1(2).Insert(0, Nothing)
            End If
        ElseIf ob1(2).count = 1 Then
            ' A single entry [x] becomes [Nothing, Nothing, x].
            ob1(2).Insert(0, Nothing)
            ob1(2).Insert(0, Nothing)
        End If
        ' An empty slot 3 gets one entry made of a generated name, Nothing, and an empty inner
        ' list.
        If ob1(3).count < 1 Then
            Dim mostouttable As List(Of Object) = New List(Of Object)
            ' The shared name is set first because it is the input to generateobname on the next
            ' line.
            public_rpt.PowerbiRptModify.public_textboxname = birptweb.getobjectname(modify_object.reportpath, 1)
            Dim tablixname As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_textboxname, 1)
            mostouttable.Add(tablixname)
            mostouttable.Add(Nothing)
            Dim mosouttableinlist As List(Of Object) = New List(Of Object)
            mostouttable.Add(mosouttableinlist)
            ob1(3).add(mostouttable)
        End If
        ' The caller's own list is stored, so it carries the entries inserted above.
        ob = ob1
        treenode = treenode1
        reportnode = reportnode1
    End Sub

End Class
