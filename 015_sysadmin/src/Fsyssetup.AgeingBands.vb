' Saves the system setup form's inventory ageing bands and four option flags to the database.
' Command8_Click reads the band text boxes and check boxes and appends every UPDATE to one string.
' It then passes that whole batch to executeSQLbyTran on connsource in a single call. The checkbox
' values are also stored in the fields substock, includeredout, tracechange and tracebatchno
' before they are written to t_system.
Partial Public Class Fsyssetup
    Inherits System.Windows.Forms.Form

    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox

    Private Sub Command8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command8.Click
        Dim sqlhead, docno As String
        Try
            sqlhead = ""
            docno = "t_inv_age"

            ' Rows fid 11 to 14 each take start, end and step from three text boxes in sequence,
            ' and single quotes are doubled so each SQL literal stays intact.
            sqlhead = sqlhead & " update " & docno & " set start='" & Replace(Text1.Text, "'", "''") & "',[end]='" & Replace(Text2.Text, "'", "''") & "',step='" & Replace(Text3.Text, "'", "''") & "' where fid=11"

            sqlhead = sqlhead & " update " & docno & " set start='" & Replace(Text4.Text, "'", "''") & "',[end]='" & Replace(Text5.Text, "'", "''") & "',step='" & Replace(Text6.Text, "'", "''") & "' where fid=12"

            sqlhead = sqlhead & " update " & docno & " set start='" & Replace(Text7.Text, "'", "''") & "',[end]='" & Replace(Text8.Text, "'", "''") & "',step='" & Replace(Text9.Text, "'", "''") & "' where fid=13"

            sqlhead = sqlhead & " update " & docno & " set start='" & Replace(Text10.Text, "'", "''") & "',[end]='" & Replace(Text11.Text, "'", "''") & "',step='" & Replace(Text12.Text, "'", "''") & "' where fid=14"

            ' Row fid 15 gets only a start value.
            sqlhead = sqlhead & " update " & docno & " set start='" & Replace(Text13.Text, "'", "''") & "' where fid=15"

            ' Labels are rebuilt after the bounds, so they read the new values. For example, start
            ' 30 and end 60 with step above zero gives "30-60天".
            sqlhead = sqlhead & " update t_inv_age set fname=rtrim(cast(start as char(4)))+'-'+rtrim(cast([end] as char(4)))+'天' where step>0"
            ' A row with step 0 and a positive start is labelled with its start followed by the
            ' open-ended suffix.
            sqlhead = sqlhead & " update t_inv_age set fname=rtrim(cast(start as char(4)))+'天以上' where step=0 and start>0"


            ' Each checkbox maps to 1 or 0 and is written to t_system as text.
            If csubstock.Checked Then
                substock = 1
            Else
                substock = 0
            End If


            If cincluderedout.Checked Then
                includeredout = 1
            Else
                includeredout = 0
            End If
            If ctracechange.Checked Then
                tracechange = 1
            Else
                tracechange = 0
            End If
            If ctracebatchno.Checked Then
                tracebatchno = 1
            Else
                tracebatchno = 0
            End If

            sqlhead = sqlhead & " update t_system set fvalue='" & substock & "' where fkey='substock'"

            sqlhead = sqlhead & " update t_system set fvalue='" & tracechange & "' where fkey='tracechange'"
            sqlhead = sqlhead & " update t_system set fvalue='" & tracebatchno & "' where fkey='tracebatchno'"
            sqlhead = sqlhead & " update t_system set fvalue='" & includeredout & "' where fkey='includeredout'"

            executeSQLbyTran(sqlhead, connsource)

            TipMsg("成功修改！如要立即看到修改之后的效果，请点击刷新！", Tips.提示)
        Catch ex As Exception
            ' Any failure, including a database error, is shown as a tip instead of being
            ' rethrown.
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try

    End Sub


End Class
