' Renders a printable form page from values held in session: header fields are copied into text
' controls, and a seven-row table is built in Table3 with six line items followed by a total line.
' Line amounts and the total pass through Comma for thousands separators, and Page_Load then pads
' them to two decimals. The total is also spelled out by ChMoney, which uses CCh for each digit.
' Every value is read from Session, so a missing key shows as empty text.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing

Partial Class print
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Each header value is HTML-encoded before display; a missing key gives CStr of Nothing,
        ' which is an empty string.
        txtdate.Text = Server.HtmlEncode(CStr(Session("txtdate")))
        txtname.Text = Server.HtmlEncode(CStr(Session("txtname")))
        ddlbr.Text = Server.HtmlEncode(CStr(Session("ddlbr")))
        txtoverbudget.Text = Server.HtmlEncode(CStr(Session("txtoverbudget")))
        txtinterid.Text = Server.HtmlEncode(CStr(Session("txtinterid")))
        txtcompany.Text = Server.HtmlEncode(CStr(Session("txtcompany")))
        txtbank.Text = Server.HtmlEncode(CStr(Session("txtbank")))
        txtacctnumber.Text = Server.HtmlEncode(CStr(Session("txtacctnumber")))

        Dim acct, amount As String
        Dim Colcount As Integer
        Dim dept, note As String
        ' Seven rows: six line items, then the total line in row 7.
        Dim rowcount As Integer = 7
        Colcount = 4
        Dim rows As Integer
        Dim amtcomma, chineseMoney As Object



        For rows = 1 To rowcount
            Dim tablerow As New TableRow
            Dim cell1 As New TableCell
            Dim cell2 As New TableCell
            Dim cell3 As New TableCell
            Dim cell4 As New TableCell

            'body
            If rows = 7 Then 'subtotaline

                ' Total row: the first cell stays blank and the label sits in the account column,
                ' so the amount lines up under the line-item amounts. Widths 80/110/80/450 match
                ' the item rows, while the height is 30 instead of 50.
                With cell1
                    .Text = ""
                    .Width = "80"
                    .Height = "30"
                    .BorderColor = Drawing.Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Center
                End With
                tablerow.Cells.Add(cell1)

                With cell2
                    .Text = "合计："
                    .Width = "110"
                    .Height = "30"
                    .BorderColor = Drawing.Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Center
                End With
                tablerow.Cells.Add(cell2)


                ' The total is taken directly from the txttotalamount session key, not summed from
                ' the line items.
                If CStr(Session("txttotalamount")) = "" Then
                    amtcomma = ""
                Else
                    amtcomma = Comma(Session("txttotalamount"))
                    ' Pads the formatted amount to two decimals. One digit after the point gets a
                    ' trailing zero, no point gets .00, and two or more digits are left as they
                    ' are. Example: 1234567.5 becomes 1,234,567.5 from Comma, then 1,234,567.50.
                    If InStr(amtcomma, ".") <> 0 Then
                        If InStr(amtcomma, ".") = Len(amtcomma) - 1 Then
                            amtcomma = amtcomma & "0"
                        End If
                    Else
                        amtcomma = amtcomma & ".00"
                    End If
                End If

                With cell3
                    .Text = amtcomma
                    .Width = "80"
                    .Height = "30"
                    .BorderColor = Drawing.Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Right
                End With

                tablerow.Cells.Add(cell3)

                'chinese
                If CStr(Session("txttotalamount")) = "" Then
                    chineseMoney = ""
                    With cell4
                        .Text = "大写：" & chineseMoney
                        .Width = "450"
                        .Height = "30"
                        .Font.Size = 10
                        .BorderColor = Drawing.Color.DeepSkyBlue
                        .BorderWidth = "1"
                        .HorizontalAlign = HorizontalAlign.Left
                    End With
                    tablerow.Cells.Add(cell4)
                Else
                    ' For a whole amount ChMoney ends with 元, so 整 is appended: 120 gives 壹佰贰拾元,
                    ' then 壹佰贰拾元整. An amount such as 1005.3 ends in 角 and is left unchanged.
                    chineseMoney = ChMoney(Session("txttotalamount"))
                    If Right(chineseMoney, 1) = "元" Then
                        chineseMoney = chineseMoney & "整"
                    End If
                    With cell4
                        .Text = "大写：" & chineseMoney
                        .Width = "450"
                        .Height = "30"
                        .Font.Size = 10
                        .BorderColor = Drawing.Color.DeepSkyBlue
                        .BorderWidth = "1"
                        .HorizontalAlign = HorizontalAlign.Left
                    End With
                    tablerow.Cells.Add(cell4)
                End If

            Else


                ' Session keys for the first line item have no suffix, and rows 2 to 6 use
                ' suffixes 1 to 5; row 3, for example, reads txtdept2, txtacct2, txtamount2 and
                ' txtnote2.
                If rows = 1 Then
                    dept = "txtdept"
                    acct = "txtacct"
                    amount = "txtamount"
                    note = "txtnote"
                Else
                    dept = "txtdept" & (rows - 1)
                    acct = "txtacct" & (rows - 1)
                    amount = "txtamount" & (rows - 1)
                    note = "txtnote" & (rows - 1)
                End If

                With cell1
                    .Text = Server.HtmlEncode(CStr(Session(dept)))
                    .Width = "80"
                    .Height = "50"
                    .BorderColor = Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Center
                End With
                tablerow.Cells.Add(cell1)


                With cell2
                    .Text = Server.HtmlEncode(CStr(Session(acct)))
                    .Width = "110"
                    .Height = "50"
                    .BorderColor = Drawing.Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Center
                End With
                tablerow.Cells.Add(cell2)

                ' Same formatting as the total: an empty amount leaves the cell blank, and a value
                ' of 0 makes Comma return 0, which pads to 0.00.
                If CStr(Session(amount)) = "" Then
                    amtcomma = ""
                Else
                    amtcomma = Comma(Session(amount))
                    If InStr(amtcomma, ".") <> 0 Then
                        If InStr(amtcomma, ".") = Len(amtcomma) - 1 Then
                            amtcomma = amtcomma & "0"
                        End If
                    Else
                        amtcomma = amtcomma & ".00"
                    End If

                End If

                With cell3
                    .Text = amtcomma
                    .Width = "80"
                    .Height = "50"
                    .BorderColor = Drawing.Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Right
                End With
                tablerow.Cells.Add(cell3)


                With cell4
                    ' The note gets a leading space and the same 10-point font as the spelled-out
                    ' total.
                    .Text = " " & Server.HtmlEncode(CStr(Session(note)))
                    .Width = "450"
                    .Height = "50"
                    .Font.Size = 10
                    .BorderColor = Drawing.Color.DeepSkyBlue
                    .BorderWidth = "1"
                    .HorizontalAlign = HorizontalAlign.Left
                End With
                tablerow.Cells.Add(cell4)
            End If

            ' Rows are added in loop order, so the total line renders last.
            Table3.Rows.Add(tablerow)


        Next
    End Sub

    ''' <summary>
    ''' Inserts a comma every three digits of the integer part and reattaches the original decimal
    ''' part, point included. Non-numeric input and zero give the integer 0. An integer part shorter
    ''' than four characters, sign included, is returned unchanged, so 12.5 stays 12.5.
    ''' </summary>
    Public Function Comma(ByVal str)

        Dim strInteger, strDecimal, pointPlace, sTemp, i
        If Not IsNumeric(str) OrElse str = 0 Then
            Comma = 0
        ElseIf Len(Fix(str)) < 4 Then
            Comma = str
        Else
            ' strDecimal keeps the point and every digit after it, so the decimal part passes
            ' through without rounding.
            pointPlace = InStr(1, str, ".")
            If pointPlace > 0 Then
                strDecimal = Mid(str, pointPlace)
            End If
            ' Works on the reversed integer part so groups of three can be cut from the right; Fix
            ' drops the fraction toward zero. Example: 1234567 reverses to 7654321, splits into
            ' 765, 432 and 1, and reversing back gives 1,234,567.
            sTemp = StrReverse(Fix(str))
            i = 1
            While i <= Len(sTemp)
                strInteger = strInteger + Mid(sTemp, i, 3)
                i = i + 3
                ' No comma goes before a minus sign, which sits at the end of the reversed text:
                ' -123 has length 4, reverses to 321-, and comes back as -123, not -,123.
                If i <= Len(sTemp) AndAlso Mid(sTemp, i) <> "-" Then strInteger = strInteger + ","
            End While
            Comma = StrReverse(strInteger) + strDecimal
        End If

    End Function


    ''' <summary>
    ''' Maps a digit 0 to 9 to its formal Chinese numeral; any other value matches no case, and the
    ''' function returns its default, Nothing.
    ''' </summary>
    Private Function CCh(ByVal N1) As String 'chinese
        Select Case N1
            Case 0 : CCh = "零"
            Case 1 : CCh = "壹"
            Case 2 : CCh = "贰"
            Case 3 : CCh = "叁"
            Case 4 : CCh = "肆"
            Case 5 : CCh = "伍"
            Case 6 : CCh = "陆"
            Case 7 : CCh = "柒"
            Case 8 : CCh = "捌"
            Case 9 : CCh = "玖"
        End Select
    End Function

    ''' <summary>
    ''' Spells an amount in formal Chinese money form. The low four integer digits build sTemp3, the
    ''' next four build sTemp4 with 万, and the first two decimal digits build sTemp2 with 角 and 分.
    ''' N1 is compared numerically, so it must convert to a number.
    ''' </summary>
    Public Function ChMoney(ByVal N1) As String 'chinese

        Dim sTemp As String
        Dim sTemp2, sTemp3, sTemp4 As String
        Dim sTemp1, iDotPos, iNumber As Object
        ' Zero needs its own text, because the digit logic below strips the lone 零 and would
        ' return an empty string.
        If N1 = 0 Then
            ChMoney = "零元零分"
            Exit Function
        End If
        ' Negative values recurse on the absolute value and prefix 负.
        If N1 < 0 Then
            ChMoney = "负" & ChMoney(Math.Abs(N1))
            Exit Function
        End If
        ' Str always uses a period as the decimal separator and gives positive numbers a leading
        ' space, which Trim removes.
        sTemp = Trim(Str(N1)) ' let N1 to sTemp
        iDotPos = InStr(sTemp, ".")
        sTemp2 = ""
        ' The first decimal digit yields 角 only when it is non-zero; the second, if present,
        ' always yields 分. Digits past the second are ignored without rounding, so 1.05 gives only
        ' 伍分.
        If iDotPos <> 0 Then
            sTemp1 = Right(sTemp, Len(sTemp) - iDotPos)
            If sTemp1 <> "" Then
                iNumber = Left(sTemp1, 1)
                sTemp1 = Right(sTemp1, Len(sTemp1) - 1)
                If iNumber <> "0" Then
                    sTemp2 = sTemp2 & CCh(Val(iNumber)) & "角"
                End If
            End If
            If sTemp1 <> "" Then
                iNumber = Left(sTemp1, 1)
                sTemp2 = sTemp2 & CCh(Val(iNumber)) & "分"
            End If
            ' sTemp1 now holds only the integer digits, which are consumed from the right one at a
            ' time below.
            sTemp1 = Left(sTemp, (iDotPos - 1))
        Else : sTemp1 = sTemp
        End If
        ' Low group: units digit, then 拾, 佰 and 仟. A zero digit adds one 零 only when the text so
        ' far does not already begin with 零, so runs of zeros collapse. Example 1005: 伍, then 零伍,
        ' unchanged, then 壹仟零伍.
        sTemp3 = ""
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            sTemp3 = CCh(Val(iNumber)) + sTemp3
        End If
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            If iNumber <> "0" Then
                sTemp3 = CCh(Val(iNumber)) & "拾" & sTemp3
            Else
                If Left(sTemp3, 1) <> "零" Then
                    sTemp3 = "零" & sTemp3
                End If
            End If
        End If
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            If iNumber <> "0" Then
                sTemp3 = CCh(Val(iNumber)) & "佰" & sTemp3
            Else
                If Left(sTemp3, 1) <> "零" Then
                    sTemp3 = "零" & sTemp3
                End If
            End If
        End If
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            If iNumber <> "0" Then
                sTemp3 = CCh(Val(iNumber)) & "仟" & sTemp3
            Else
                If Left(sTemp3, 1) <> "零" Then
                    sTemp3 = "零" & sTemp3
                End If
            End If
        End If
        ' The next four digits form the ten-thousands group under the same rules; any digits
        ' beyond the eighth stay in sTemp1 and are not used.
        sTemp4 = ""
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            sTemp4 = CCh(Val(iNumber)) + sTemp4
        End If
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            If iNumber <> "0" Then
                sTemp4 = CCh(Val(iNumber)) & "拾" & sTemp4
            Else
                If Left(sTemp4, 1) <> "零" Then
                    sTemp4 = "零" & sTemp4
                End If
            End If
        End If
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            If iNumber <> "0" Then
                sTemp4 = CCh(Val(iNumber)) & "佰" & sTemp4
            Else
                If Left(sTemp4, 1) <> "零" Then
                    sTemp4 = "零" & sTemp4
                End If
            End If
        End If
        ' Unlike the lower places, a zero in this highest place adds no 零.
        If sTemp1 <> "" Then
            iNumber = Right(sTemp1, 1)
            sTemp1 = Left(sTemp1, Len(sTemp1) - 1)
            If iNumber <> "0" Then
                sTemp4 = CCh(Val(iNumber)) & "仟" & sTemp4
            End If
        End If
        ' A trailing 零 comes from a zero units digit and is dropped: 120 builds 壹佰贰拾零 and becomes
        ' 壹佰贰拾.
        If Right(sTemp3, 1) = "零" Then
            sTemp3 = Left(sTemp3, Len(sTemp3) - 1)
        End If
        ' 万 is appended only when the upper group has digits. For 50000 the lower group reduces to
        ' an empty string, giving 伍万元.
        If Len(sTemp4) > 0 Then
            If Right(sTemp4, 1) = "零" Then
                sTemp4 = Left(sTemp4, Len(sTemp4) - 1)
            End If
            sTemp4 = sTemp4 & "万"
        End If

        ' With no integer words, as for 0.5, only the fraction text such as 伍角 is returned,
        ' without 元.
        ChMoney = IIf(sTemp4 + sTemp3 = "", sTemp2, sTemp4 + sTemp3 & "元" & sTemp2)
    End Function


End Class
