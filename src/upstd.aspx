<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELearning_pro.upstd" %>
<html dir="rtl">
<body>
<form id="Form1" runat="server">
<p><asp:Label id="Label9" runat="server" /> <asp:LinkButton id="LinkButton2" runat="server" CausesValidation="False" Text="تسجيل الخروج" /></p>
<p><asp:Label id="Label1" runat="server" Text="كلمة المرور السابقة: " /><asp:TextBox id="TextBox1" runat="server" TextMode="Password" />
<asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ControlToValidate="TextBox1" ValidationExpression=".{1,20}" ErrorMessage="كلمة المرور 20 حرفا على الأكثر" Text="*" /></p>
<p><asp:Label id="Label2" runat="server" Text="كلمة المرور الجديدة: " /><asp:TextBox id="TextBox2" runat="server" TextMode="Password" />
<asp:RegularExpressionValidator id="Regularexpressionvalidator2" runat="server" ControlToValidate="TextBox2" ValidationExpression=".{1,20}" ErrorMessage="كلمة المرور 20 حرفا على الأكثر" Text="*" /></p>
<p><asp:Label id="Label3" runat="server" Text="تأكيد كلمة المرور: " /><asp:TextBox id="TextBox3" runat="server" TextMode="Password" />
<asp:CompareValidator id="CompareValidator1" runat="server" ControlToValidate="TextBox3" ControlToCompare="TextBox2" ErrorMessage="كلمتا المرور غير متطابقتين" Text="*" /></p>
<asp:ValidationSummary id="ValidationSummary2" runat="server" />
<p><asp:ImageButton id="ImageButton1" runat="server" AlternateText="تغيير كلمة المرور" /> <asp:Label id="Label5" runat="server" /></p>
<p><asp:ImageButton id="ImageButton3" runat="server" CausesValidation="False" AlternateText="البيانات الشخصية" /></p>
</form>
</body>
</html>
