Imports Microsoft.ReportingServices.RdlObjectModel

Partial Public Class PowerbiRptModify

    ''' <summary>
    ''' The tablix twin of getchartgroup. Walks the member and all its descendants and appends to the
    ''' shared group list one triple for every member with a header: the group entry
    ''' {level, group name, first group expression, first sort expression, sort direction, hidden, toggle item}
    ''' (only {level} when the member has no group), the group's filters (getfilters), and the header
    ''' text box (gettextbox). Levels are 1-based, as del_left and the other readers take them: the
    ''' level is the shared count plus one and grows by one below each header.
    ''' flag True marks the outermost call, which starts a new list.
    ''' </summary>
    Public Shared Function getgroup(ByVal member As TablixMember, ByVal flag As Boolean) As List(Of Object)
        If flag Or group Is Nothing Then
            group = New List(Of Object)
        End If
        Dim level As Integer = count

        If member.TablixHeader IsNot Nothing Then
            Dim entry As New List(Of Object)
            entry.Add(level + 1)
            Dim filters As New List(Of Object)
            If member.Group IsNot Nothing Then
                entry.Add(member.Group.Name)
                If member.Group.GroupExpressions.Count > 0 Then
                    entry.Add(member.Group.GroupExpressions(0).Expression)
                Else
                    entry.Add(Nothing)
                End If
                If member.SortExpressions.Count > 0 Then
                    entry.Add(member.SortExpressions(0).Value.Expression)
                    entry.Add(member.SortExpressions(0).Direction)
                Else
                    entry.Add(Nothing)
                    entry.Add(Nothing)
                End If
                If member.Visibility IsNot Nothing Then
                    entry.Add(member.Visibility.Hidden.Value)
                    entry.Add(member.Visibility.ToggleItem)
                Else
                    entry.Add(Nothing)
                    entry.Add(Nothing)
                End If
                filters = getfilters(member.Group)
            End If
            group.Add(entry)
            group.Add(filters)
            group.Add(gettextbox(member.TablixHeader.CellContents.ReportItem))
            count = level + 1
        End If

        For i As Integer = 0 To member.TablixMembers.Count - 1
            getgroup(member.TablixMembers(i), False)
        Next
        count = level
        Return group
    End Function
End Class
