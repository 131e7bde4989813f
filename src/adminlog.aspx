<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELearning_pro.adminlog" %>
<%-- Stands in for the sign-in of the larger program: no password is checked. --%>
<html dir="rtl">
<body>
<form id="Form1" runat="server">
<p>الاسم: <asp:TextBox id="TextBox1" runat="server" /></p>
<p><asp:Button id="Button1" runat="server" Text="دخول" /></p>
</form>
</body>
</html>
