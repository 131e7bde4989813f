<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELearning_pro.tupdate" %>
<html dir="rtl">
<body>
<form id="Form1" runat="server">
<p><asp:Label id="Label7" runat="server" /> <asp:LinkButton id="LinkButton2" runat="server" CausesValidation="False" Text="تسجيل الخروج" /></p>
<p><asp:Label id="Label3" runat="server" Text="رقم الهوية: " /><asp:Label id="Label1" runat="server" /></p>
<p><asp:Label id="Label4" runat="server" Text="الاسم: " /><asp:Label id="Label2" runat="server" /></p>
<p><asp:Label id="Label5" runat="server" Text="البريد الالكتروني الجديد: " /><asp:TextBox id="TextBox1" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="TextBox1" ErrorMessage="أدخل البريد الالكتروني" />
<asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="TextBox1" ValidationExpression="[\w.+-]+@[\w-]+(\.[\w-]+)+" ErrorMessage="البريد الالكتروني غير صحيح" /></p>
<p><asp:ImageButton id="ImageButton1" runat="server" AlternateText="حفظ" /> <asp:Label id="Label6" runat="server" /></p>
</form>
</body>
</html>
