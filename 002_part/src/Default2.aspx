<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="Default2.aspx.vb" Inherits="Default2" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>Default2</title></head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
