Imports System.IO

Public Class frmrpt_link
    ''' <summary>
    ''' Stays empty until a file is double-clicked. After a rejected pick it still holds the raw
    ''' Dir1 path. After a valid pick it holds the forward-slash link below powerbi_default.
    ''' </summary>
    Public StrLink As String = ""
    Private Sub frmrpt_link_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const CLinkDir As String = "C:\powerbi\powerbi_default"
        ' InStr finds ":\" at position 2, so Left takes "C"; the drive is locked to the default
        ' folder's drive.
        Drive1.Drive = Microsoft.VisualBasic.Left(CLinkDir, InStr(CLinkDir, ":\") - 1)
        Drive1.Enabled = False
        ' Dir1 opens in the default folder and File1 follows it, showing only .asp files.
        Dir1.Path = CLinkDir
        File1.Path = Dir1.Path
        File1.FileName = "*.asp"

    End Sub
    Private Sub Drive1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drive1.SelectedIndexChanged
        Dir1.Path = Drive1.Drive
    End Sub

    ''' <summary>
    ''' Selecting or double-clicking a folder re-points File1 and reapplies the .asp filter, so the
    ''' file list always matches Dir1.
    ''' </summary>
    Private Sub Dir1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dir1.SelectedIndexChanged, Dir1.DoubleClick
        File1.Path = Dir1.Path
        File1.FileName = "*.asp"
    End Sub

    Private Sub File1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles File1.MouseDoubleClick
        StrLink = Dir1.Path
        Dim strlist As Array = StrLink.Split("\"c)
        ' The pick is rejected if it is outside any powerbi path. It is also rejected if it sits
        ' directly in powerbi_default, because the last segment then equals "powerbi_default";
        ' only its subfolders are accepted.
        If Not StrLink.Contains("powerbi") Then
            Call TipMsg("请选择PowerBI安装目录下的文件！", Tips.禁止)
        ElseIf Not StrLink.Contains("powerbi\powerbi_default") OrElse strlist(strlist.GetLength(0) - 1) = "powerbi_default" Then
            Call TipMsg("请选择powerbi_default子文件夹下的文件！", Tips.禁止)
        Else
            ' Keeps the folder path below powerbi_default with its leading backslash, so
            ' "C:\powerbi\powerbi_default\sales" becomes "\sales" and the link becomes
            ' "/sales/page.asp"; deeper folders keep all their levels.
            StrLink = StrLink.Substring(StrLink.IndexOf("powerbi\powerbi_default") + "powerbi\powerbi_default".Length)
            ' The trimmed file name is appended before the slashes are flipped, so the whole link
            ' ends up using "/".
            StrLink = StrLink & "\" & File1.SelectedItem.ToString.Trim
            StrLink = StrLink.Replace("\", "/")
            ' Closing only on success lets the caller read StrLink after the form is gone.
            Me.Close()
        End If
    End Sub

    Private Sub File1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File1.SelectedIndexChanged
        ' The label text comes from the title tag of the file named by Dir1.Path plus
        ' File1.FileName.
        Label1.Text = "文件说明：" & gettitle(Dir1.Path & "\" & File1.FileName)
    End Sub
    '获取title里面的文件说明
    Function gettitle(ByVal whilefile1 As String) As String     '输入指定的文件名，遍历文件，得到title的内容
        Dim myfile As StreamReader
        Dim mystr As String
        myfile = New StreamReader(whilefile1)       '读取whilefile1
        mystr = myfile.ReadLine
        gettitle = ""
        ' ReadLine returns Nothing at end of file, which ends the scan. With no matching line, the
        ' result stays "".
        Do While Not mystr Is Nothing
            ' Both tags must sit on one line with the closing tag after the opening one, so titles
            ' split across lines are skipped.
            If InStr(mystr, "<title>") <> 0 AndAlso InStr(mystr, "</title>") > InStr(mystr, "<title>") Then
                ' 7 is the length of "<title>"; the last line holding a title wins.
                gettitle = Mid(mystr, InStr(mystr, "<title>") + 7, InStr(mystr, "</title>") - InStr(mystr, "<title>") - 7)
            End If
            mystr = myfile.ReadLine
        Loop
        myfile.Close()
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
