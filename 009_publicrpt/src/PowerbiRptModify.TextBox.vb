' Reads a report textbox into nested lists that can be edited, and writes edited lists back into
' textboxes of a report body. gettextbox turns a textbox into header values, its action list, one
' list of runs per paragraph and its style. modifytextbox rebuilds a textbox from lists with the
' same layout, and saveaction turns the textbox-level action list into a drillthrough.
' modifybody_textbox finds textboxes by their old name and applies modifytextbox to each one. List
' positions are the only contract between reading and writing.
Imports Microsoft.ReportingServices.RdlObjectModel
Partial Public Class PowerbiRptModify
    ''' <summary>
    ''' The result has four entries: info (the literal "Textbox", name, map label expression, sort
    ''' expression, sort scope), the textbox's own actions from getaction, the paragraph lists and
    ''' the textbox style. Sort expression and scope stay Nothing when there is no UserSort.
    ''' </summary>
    Public Shared Function gettextbox(o As Object) As List(Of Object)'TEXTBOX O OBJECT RETURN THONG TIN TEXTBOX DACTA
        Dim m_list As New List(Of Object), name As Object, express As Object
        Dim info As New List(Of String), express2 As Object = Nothing, scope As Object = Nothing
        Dim actionlist As New List(Of Object)

        name = o.Name
        express = o.DocumentMapLabel.Expression
        If o.UserSort IsNot Nothing Then
            express2 = o.UserSort.SortExpression.Expression
            scope = o.UserSort.SortExpressionScope
        End If
        info.Add("Textbox")
        info.Add(name)
        info.Add(express)
        info.Add(express2)
        info.Add(scope)

        actionlist = getaction(o)
        Dim rowslist As New List(Of Object), j As Integer, k As Integer
        For i As Integer = 0 To o.Paragraphs.Count - 1 '  row

            Dim itemlist As New List(Of Object) ' GET ITEMLIST
            For j = 0 To o.Paragraphs(i).TextRuns.Count - 1 ' item

                Dim m_item As New List(Of Object)
                ' Each run becomes [value expression, style]. When the run has an ActionInfo, the
                ' entries getaction returns are appended, and modifytextbox reads them from index
                ' 2 onward.
                m_item.Add(o.Paragraphs(i).TextRuns(j).Value.Expression) : m_item.Add(o.Paragraphs(i).TextRuns(j).style)
                Dim m_action As New List(Of Object)
                If o.Paragraphs(i).TextRuns(j).ActionInfo IsNot Nothing Then
                    m_action = getaction(o.Paragraphs(i).TextRuns(j))
                    For k = 0 To m_action.Count - 1
                        m_item.Add(m_action(k))
                    Next
                End If
                itemlist.Add(m_item)
            Next
            rowslist.Add(itemlist)
        Next
        m_list.Add(info)
        m_list.Add(actionlist)
        m_list.Add(rowslist)
        m_list.Add(o.Style)
        Return m_list
    End Function
    ''' <summary>
    ''' Expects [report name, parameter name, parameter value, ...]. It returns Nothing when no
    ''' entries remain, which leaves the textbox without an action.
    ''' </summary>
    Public Shared Function saveaction(actionlist As List(Of Object)) As ActionInfo ' SAVE ACTION VÀO TEXTBOX
        Dim m_action As New ActionInfo
        ' The leading pair of Nothing entries is removed from the caller's own list, so the list
        ' passed in is changed.
        If actionlist.Count > 1 AndAlso (actionlist(0) = Nothing And actionlist(1) = Nothing) Then
            actionlist.RemoveAt(0)
            actionlist.RemoveAt(0)
        End If
        If actionlist.Count > 0 Then
            Dim action1 As New Action, drill As Drillthrough, rpname As ReportExpression
            rpname = New ReportExpression
            rpname.Expression = actionlist(0) 'REPORTNAME
            drill = New Drillthrough
            drill.ReportName = rpname
            If actionlist.Count > 1 Then 'CÓ PARAMETER
                Dim rppa As ReportExpression, para As Parameter
                ' The bound uses floating division and is converted to Integer. With five entries,
                ' (5-1)/2-1 = 1, so i is 0 and 1, reading names at 1 and 3 and values at 2 and 4.
                For i As Integer = 0 To (actionlist.Count - 1) / 2 - 1
                    para = New Parameter
                    para.Name = actionlist(i * 2 + 1)
                    rppa = New ReportExpression
                    rppa.Expression = actionlist(i * 2 + 2)
                    para.Value = rppa
                    drill.Parameters.Add(para)
                Next
            End If
            action1.Drillthrough = drill
            m_action.Actions.Add(action1)
        Else
            m_action = Nothing
        End If
        Return m_action
    End Function
    ''' <summary>
    ''' Edits o in place and returns the same instance. Name, map label, user sort, growth flags,
    ''' textbox action and all paragraphs are replaced from the arguments.
    ''' </summary>
    Public Shared Function modifytextbox(o As Textbox, name As String, maplabel As String, express As String, scope As String, actionlist As List(Of Object), rowslist As List(Of Object), Optional textboxstyle As Style = Nothing, Optional textrunstyle As Style = Nothing) As Textbox
        ' MODIFY THÔNG TIN TEXTBOX BỞI FORM

        ''DACTA[0] :NAME TEXTBOX, DACTA[1] MAPLABEL,DACTA[2] SORTEXPRESS,DACTA[3]SCOPE,     DACTA [4] ACTIONLIST,   DACTA[5]PARAGRAPH[i][j][k] (k=0 HOAC 1)
        If textboxstyle IsNot Nothing Then
            ' The given style is assigned and its border style is forced to Solid. A Border is
            ' created when the style has none.
            o.Style = textboxstyle
            Dim re As ReportExpression(Of BorderStyles)
            re = New ReportExpression(Of BorderStyles)
            re.Value = BorderStyles.Solid
            If o.Style.Border IsNot Nothing Then
                o.Style.Border.Style = re
            Else
                Dim bo As New Border
                bo.Style = re
                o.Style.Border = bo
            End If
        End If

        o.Name = name
        o.DocumentMapLabel = maplabel
        ' A new UserSort is set only when a sort expression is given.
        If Not String.IsNullOrEmpty(express) Then
            Dim usersor As New UserSort
            usersor.SortExpression = express
            usersor.SortExpressionScope = scope
            o.UserSort = usersor
        Else
            ' An empty or null expression removes any existing sort, and scope is then unused.
            o.UserSort = Nothing
        End If
        o.CanGrow = True
        o.CanShrink = True
        o.ActionInfo = saveaction(actionlist)
        Dim rowslist_m As New List(Of Object)
        Dim style1 As New Style
        ' The run style must be read before the paragraphs are cleared below. textrunstyle wins
        ' over the first run's style, and without paragraphs the runs get a new empty Style.
        If o.Paragraphs.Count > 0 Then

            If textrunstyle IsNot Nothing Then
                style1 = textrunstyle
            Else
                style1 = o.Paragraphs(0).TextRuns(0).Style
            End If
        End If
        o.Paragraphs.Clear()

        If rowslist.Count > 0 Then
            For i = 0 To rowslist.Count - 1
                Dim rowslist_new As New Paragraph
                rowslist_new.TextRuns().Clear()
                For j As Integer = 0 To rowslist(i).count - 1
                    Dim definechar As New TextRun
                    Dim actioninfo_m = New ActionInfo, action_m As New Action, re_express_m As New ReportExpression, re_expressvalue_m As New ReportExpression
                    ' Only index 0 of each run list becomes content. Index 1, the style stored by
                    ' gettextbox, is not used, and every run shares style1.
                    re_expressvalue_m.Expression = rowslist(i).item(j).item(0)
                    definechar.Value = re_expressvalue_m
                    definechar.Style = style1
                    If rowslist(i).item(j).count > 2 Then

                        re_express_m.Expression = rowslist(i).item(j).item(2) 'REF ACTION REPORT=DATACTA[5][i][j][2]
                        Dim para As Parameter, re_para As ReportExpression, drill_m As Drillthrough
                        drill_m = New Drillthrough
                        drill_m.ReportName = re_express_m
                        action_m.Drillthrough = drill_m
                        ' Parameter pairs start at index 3. A seven-entry run list gives (7-3)/2-1
                        ' = 1, so k is 0 and 1, reading names at 3 and 5 and values at 4 and 6.
                        For k As Integer = 0 To (rowslist(i).item(j).Count - 3) / 2 - 1
                            para = New Parameter 'REF PARAMETER=DATACTA[5][i][j][2K+3] CHI CO VARIABLE, KO DUNG EXPRESSION
                            para.Name = rowslist(i).item(j).Item(k * 2 + 3)
                            re_para = New ReportExpression
                            re_para.Expression = rowslist(i).item(j).Item(k * 2 + 4)
                            para.Value = re_para
                            action_m.Drillthrough.Parameters.Add(para)
                        Next
                        actioninfo_m.Actions.Add(action_m)
                        definechar.ActionInfo = actioninfo_m 'CO REF ACTION
                    Else
                        definechar.ActionInfo = Nothing '' KHONG REF ACTION
                    End If
                    rowslist_new.TextRuns.Add(definechar)
                Next
                o.Paragraphs.Add(rowslist_new)
            Next
        Else
            ' An empty rowslist still leaves one paragraph with no runs.
            Dim p_new As New Paragraph   'TEXTBOX KHONG CO NOI DUNG
            o.Paragraphs.Add(p_new)
        End If
        Return o
    End Function
    ''' <summary>
    ''' Searches only the body's direct ReportItems, matching by runtime type name and oldname.
    ''' Every match is edited, and the same report is returned.
    ''' </summary>
    Public Shared Function modifybody_textbox(m_report As Report, oldname As String, name As String, maplabel As String, express As String, scope As String, actionlist As List(Of Object), rowslist As List(Of Object), Optional textboxstyle As Style = Nothing, Optional textrunstyle As Style = Nothing) As Report
        ''DACTA[0] :NAME TEXTBOX, DACTA[1] MAPLABEL,DACTA[2] SORTEXPRESS,DACTA[3]SCOPE,     DACTA [4] ACTIONLIST,   DACTA[5]PARAGRAPH[i][j][k] (k=0 HOAC 1)                        '',DACTA[5]PARAGRAPH[i][j][2] (=REPORT ACTION)
        'MODIFY THÔNG TIN TEXTBOX 
        For i = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType.Name = "Textbox" And m_report.Body.ReportItems(i).Name = oldname Then
                Dim m_textbox As Object = m_report.Body.ReportItems(i)
                ' modifytextbox returns the object it was given, so the edited textbox is stored
                ' back at the same position.
                m_report.Body.ReportItems(i) = modifytextbox(m_textbox, name, maplabel, express, scope, actionlist, rowslist, textboxstyle, textrunstyle)
            End If
        Next
        Return m_report
    End Function
End Class
