<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELearning_pro.sem3" %>
<html dir="rtl">
<body>
<form id="Form1" runat="server">
<p><asp:Label id="Label1" runat="server" Text="أكبر كواكب المجموعة الشمسية" />
<asp:RadioButtonList id="RadioButtonList1" runat="server">
<asp:ListItem>المريخ</asp:ListItem><asp:ListItem>المشتري</asp:ListItem><asp:ListItem>الأرض</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label2" runat="server" Text="صيغة الماء الكيميائية" />
<asp:RadioButtonList id="RadioButtonList2" runat="server">
<asp:ListItem>H2O</asp:ListItem><asp:ListItem>CO2</asp:ListItem><asp:ListItem>O2</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label3" runat="server" Text="وحدة قياس القوة" />
<asp:RadioButtonList id="RadioButtonList3" runat="server">
<asp:ListItem>الجول</asp:ListItem><asp:ListItem>النيوتن</asp:ListItem><asp:ListItem>الواط</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label4" runat="server" Text="المصدر الرئيسي لطاقة الأرض" />
<asp:RadioButtonList id="RadioButtonList4" runat="server">
<asp:ListItem>القمر</asp:ListItem><asp:ListItem>الشمس</asp:ListItem><asp:ListItem>الرياح</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label5" runat="server" Text="العنصر الذي رمزه Fe" />
<asp:RadioButtonList id="RadioButtonList5" runat="server">
<asp:ListItem>النحاس</asp:ListItem><asp:ListItem>الفضة</asp:ListItem><asp:ListItem>الحديد</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label6" runat="server" Text="عدد عظام الإنسان البالغ" />
<asp:RadioButtonList id="RadioButtonList6" runat="server">
<asp:ListItem>106</asp:ListItem><asp:ListItem>206</asp:ListItem><asp:ListItem>306</asp:ListItem></asp:RadioButtonList></p>
<p><asp:TextBox id="TextBox1" runat="server" /></p>
<p><asp:ImageButton id="ImageButton1" runat="server" AlternateText="الإجابات الصحيحة" /> <asp:ImageButton id="ImageButton2" runat="server" AlternateText="التالي" /> <asp:ImageButton id="ImageButton3" runat="server" AlternateText="النتيجة" /></p>
</form>
</body>
</html>
