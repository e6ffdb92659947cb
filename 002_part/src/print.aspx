<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="print.aspx.vb" Inherits="print" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>付款凭证</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Table ID="Table4" runat="server" Width="700">
            <asp:TableHeaderRow ID="TableHeaderRow1" runat="server">
                <asp:TableHeaderCell ID="TableHeaderCell1" runat="server" ColumnSpan="6">付款凭证</asp:TableHeaderCell>
            </asp:TableHeaderRow>
            <asp:TableRow ID="TableRow9" runat="server">
                <asp:TableCell ID="TableCell6" runat="server">单号：</asp:TableCell>
                <asp:TableCell ID="txtinterid" runat="server" />
                <asp:TableCell ID="TableCell7" runat="server">分支机构：</asp:TableCell>
                <asp:TableCell ID="ddlbr" runat="server" />
            </asp:TableRow>
            <asp:TableRow ID="TableRow5" runat="server">
                <asp:TableCell ID="TableCell4" runat="server">申请人：</asp:TableCell>
                <asp:TableCell ID="txtname" runat="server" />
                <asp:TableCell ID="TableCell3" runat="server">日期：</asp:TableCell>
                <asp:TableCell ID="txtdate" runat="server" />
                <asp:TableCell ID="TableCell5" runat="server">超预算：</asp:TableCell>
                <asp:TableCell ID="txtoverbudget" runat="server" />
            </asp:TableRow>
        </asp:Table>
        <asp:Table ID="Table6" runat="server" Width="700">
            <asp:TableRow ID="TableRow1" runat="server">
                <asp:TableCell ID="TableCell1" runat="server" ColumnSpan="6">收款方</asp:TableCell>
            </asp:TableRow>
            <asp:TableRow ID="TableRow14" runat="server">
                <asp:TableCell ID="TableCell21" runat="server">收款单位：</asp:TableCell>
                <asp:TableCell ID="txtcompany" runat="server" />
                <asp:TableCell ID="TableCell24" runat="server">开户银行：</asp:TableCell>
                <asp:TableCell ID="txtbank" runat="server" />
                <asp:TableCell ID="TableCell27" runat="server">账号：</asp:TableCell>
                <asp:TableCell ID="txtacctnumber" runat="server" />
            </asp:TableRow>
        </asp:Table>
        <asp:Table ID="Table3" runat="server" Width="700" GridLines="Both">
            <asp:TableRow ID="TableRow13" runat="server">
                <asp:TableCell ID="TableCell20" runat="server" ColumnSpan="4">付款明细</asp:TableCell>
            </asp:TableRow>
            <asp:TableRow ID="TableRow10" runat="server" />
            <asp:TableRow ID="TableRow6" runat="server" />
            <asp:TableRow ID="TableRow7" runat="server">
                <asp:TableCell ID="TableCell9" runat="server">部门</asp:TableCell>
                <asp:TableCell ID="TableCell10" runat="server">科目</asp:TableCell>
                <asp:TableCell ID="TableCell11" runat="server">金额</asp:TableCell>
                <asp:TableCell ID="TableCell12" runat="server">说明</asp:TableCell>
            </asp:TableRow>
        </asp:Table>
        <asp:Table ID="Table7" runat="server" Width="700">
            <asp:TableRow ID="TableRow4" runat="server">
                <asp:TableCell ID="TableCell8" runat="server">附件：</asp:TableCell>
            </asp:TableRow>
            <asp:TableRow ID="TableRow16" runat="server">
                <asp:TableCell ID="TableCell26" runat="server">备注：</asp:TableCell>
            </asp:TableRow>
        </asp:Table>
        <asp:Table ID="Table2" runat="server" Width="700">
            <asp:TableRow ID="TableRow11" runat="server">
                <asp:TableCell ID="TableCell19" runat="server" ColumnSpan="10">审批</asp:TableCell>
            </asp:TableRow>
            <asp:TableRow ID="TableRow3" runat="server">
                <asp:TableCell ID="TableCell14" runat="server">总经理：</asp:TableCell>
                <asp:TableCell ID="TableCell15" runat="server" />
                <asp:TableCell ID="TableCell16" runat="server">财务经理：</asp:TableCell>
                <asp:TableCell ID="TableCell17" runat="server" />
                <asp:TableCell ID="TableCell29" runat="server">部门经理：</asp:TableCell>
                <asp:TableCell ID="TableCell30" runat="server" />
                <asp:TableCell ID="TableCell31" runat="server">出纳：</asp:TableCell>
                <asp:TableCell ID="TableCell32" runat="server" />
                <asp:TableCell ID="TableCell18" runat="server">领款人：</asp:TableCell>
                <asp:TableCell ID="TableCell22" runat="server" />
            </asp:TableRow>
        </asp:Table>
        <asp:Table ID="Table1" runat="server" Width="700">
            <asp:TableRow ID="TableRow2" runat="server">
                <asp:TableCell ID="TableCell2" runat="server" />
            </asp:TableRow>
        </asp:Table>
        <asp:Table ID="btnTable" runat="server">
            <asp:TableRow ID="TableRow8" runat="server">
                <asp:TableCell ID="TableCell13" runat="server">
                    <asp:Button ID="Button1" runat="server" Text="打印" OnClientClick="window.print(); return false;" />
                    <asp:Button ID="Button2" runat="server" Text="返回" OnClientClick="history.back(); return false;" />
                    <asp:Button ID="Button3" runat="server" Text="关闭" OnClientClick="window.close(); return false;" />
                </asp:TableCell>
            </asp:TableRow>
        </asp:Table>
    </form>
</body>
</html>
