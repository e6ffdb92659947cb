' 002_part: the payment voucher page print.aspx, run through its own Load handler.
Imports System.Web.SessionState

Public Class PrintTests

    ' The page as the markup makes it: the cells and the detail table that Page_Load fills.
    Private Class VoucherPage
        Inherits print
        Public Sub New()
            txtdate = New TableCell : txtname = New TableCell : ddlbr = New TableCell
            txtoverbudget = New TableCell : txtinterid = New TableCell : txtcompany = New TableCell
            txtbank = New TableCell : txtacctnumber = New TableCell
            Table3 = New Table
        End Sub
        Public Sub RaiseLoad()
            ' OnLoad raises the Load event, which runs the page's own Page_Load.
            OnLoad(EventArgs.Empty)
        End Sub
        Public ReadOnly Property Name As TableCell
            Get
                Return txtname
            End Get
        End Property
        Public ReadOnly Property Details As Table
            Get
                Return Table3
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Fills a session with the given values, raises the page's Load with that context as
    ''' HttpContext.Current, and returns the detail table as HTML.
    ''' </summary>
    Private Shared Function Render(values As Dictionary(Of String, String), page As VoucherPage) As String
                Dim context As New HttpContext(New HttpRequest("print.aspx", "http://127.0.0.1/print.aspx", ""), New HttpResponse(IO.TextWriter.Null))
        Dim items As New SessionStateItemCollection()
        For Each kv In values
            items(kv.Key) = kv.Value
        Next
        ' The session holds the values as strings under their keys, and the page reads them from
        ' it during Load.
        SessionStateUtility.AddHttpSessionStateToContext(context, New HttpSessionStateContainer("s", items, New HttpStaticObjectsCollection(), 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False))
        HttpContext.Current = context
        Try
            page.RaiseLoad()
        Finally
            ' The current context is cleared in the Finally so a failing Load doesn't leave it set
            ' for other tests.
            HttpContext.Current = Nothing
        End Try
        Dim html As New IO.StringWriter()
        ' Only Table3 is rendered, so the returned HTML has the detail rows and the total but not
        ' the header cells.
        page.Details.RenderControl(New System.Web.UI.HtmlTextWriter(html))
        Return html.ToString()
    End Function

    <Fact>
    Public Sub VoucherShowsSessionValuesDetailRowsAndTotal()
        Dim page As New VoucherPage()
        Dim html = Render(New Dictionary(Of String, String) From {
            {"txtname", "<Li>"}, {"txtdept", "Sales"}, {"txtamount", "1200"},
            {"txtdept2", "IT"}, {"txtamount2", "34.5"}, {"txtnote2", "cables"},
            {"txttotalamount", "1234.5"}}, page)

        ' The session name is HTML-encoded, so <Li> shows as &lt;Li&gt;.
        Assert.Equal("&lt;Li&gt;", page.Name.Text)
        ' The table always has 7 rows; row 0 reads the keys without a suffix, row 2 reads those
        ' ending in 2, and row 6 holds the total.
        Assert.Equal(7, page.Details.Rows.Count)
        Assert.Equal("Sales", page.Details.Rows(0).Cells(0).Text)
        Assert.Equal("1,200.00", page.Details.Rows(0).Cells(2).Text)
        ' row 3 reads the keys with suffix 2
        Assert.Equal("IT", page.Details.Rows(2).Cells(0).Text)
        Assert.Equal("34.50", page.Details.Rows(2).Cells(2).Text)
        ' The note cell has a leading space before the session text.
        Assert.Equal(" cables", page.Details.Rows(2).Cells(3).Text)
        ' Row 1 has no amount key in the session, so its amount cell stays empty.
        Assert.Equal("", page.Details.Rows(1).Cells(2).Text)
        Assert.Equal("1,234.50", page.Details.Rows(6).Cells(2).Text)
        Assert.Equal("大写：壹仟贰佰叁拾肆元伍角", page.Details.Rows(6).Cells(3).Text)
        Assert.Contains("合计：", html)
    End Sub

    <Fact>
    Public Sub WholeAmountInCapitalsEndsWithZheng()
        Dim page As New VoucherPage()
        Render(New Dictionary(Of String, String) From {{"txttotalamount", "100"}}, page)
        ' A whole amount of 100 ends with 整 in capitals while the figure still shows two decimals.
        Assert.Equal("大写：壹佰元整", page.Details.Rows(6).Cells(3).Text)
        Assert.Equal("100.00", page.Details.Rows(6).Cells(2).Text)
    End Sub

    <Fact>
    Public Sub CapitalsCollapseZerosAndHandleTenThousandsSignAndFractions()
        Dim page As New print()
        ' Zeros inside the number collapse to one 零, and 10001 puts the ten-thousand sign before
        ' the 零.
        Assert.Equal("壹仟零壹元", page.ChMoney(1001))
        Assert.Equal("壹万零壹元", page.ChMoney(10001))
        Assert.Equal("壹拾贰万叁仟肆佰伍拾陆元柒角捌分", page.ChMoney(123456.78))
        Assert.Equal("负壹拾贰元", page.ChMoney(-12))
        ' With no whole part, only the fen digit is written for 0.05, while zero itself gives
        ' 零元零分.
        Assert.Equal("伍分", page.ChMoney(0.05))
        Assert.Equal("零元零分", page.ChMoney(0))
    End Sub

    <Fact>
    Public Sub CommaGroupsIntegerDigitsAndKeepsDecimals()
        Dim page As New print()
        Assert.Equal("1,234,567.8", page.Comma("1234567.8"))
        Assert.Equal("999", page.Comma("999"))
        ' Only the integer digits are grouped; the sign and the decimal part stay as given.
        Assert.Equal("-123,456.5", page.Comma("-123456.5"))
        ' Text that is not a number gives 0.
        Assert.Equal(0, page.Comma("abc"))
    End Sub
End Class
