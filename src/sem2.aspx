<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELearning_pro.sem2" %>
<html dir="rtl">
<body>
<form id="Form1" runat="server">
<p><asp:Label id="Label1" runat="server" Text="الكوكب الأقرب إلى الشمس" />
<asp:RadioButtonList id="RadioButtonList1" runat="server">
<asp:ListItem>الزهرة</asp:ListItem><asp:ListItem>عطارد</asp:ListItem><asp:ListItem>المريخ</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label2" runat="server" Text="درجة غليان الماء بالدرجات المئوية" />
<asp:RadioButtonList id="RadioButtonList2" runat="server">
<asp:ListItem>50</asp:ListItem><asp:ListItem>80</asp:ListItem><asp:ListItem>100</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label3" runat="server" Text="الغاز الذي يمتصه النبات في البناء الضوئي" />
<asp:RadioButtonList id="RadioButtonList3" runat="server">
<asp:ListItem>الأكسجين</asp:ListItem><asp:ListItem>ثاني أكسيد الكربون</asp:ListItem><asp:ListItem>النيتروجين</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label4" runat="server" Text="عدد أرجل الحشرة" />
<asp:RadioButtonList id="RadioButtonList4" runat="server">
<asp:ListItem>6</asp:ListItem><asp:ListItem>8</asp:ListItem><asp:ListItem>4</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label5" runat="server" Text="العضو الذي يضخ الدم" />
<asp:RadioButtonList id="RadioButtonList5" runat="server">
<asp:ListItem>القلب</asp:ListItem><asp:ListItem>الرئة</asp:ListItem><asp:ListItem>الكبد</asp:ListItem></asp:RadioButtonList></p>
<p><asp:Label id="Label6" runat="server" Text="حالة الجليد" />
<asp:RadioButtonList id="RadioButtonList6" runat="server">
<asp:ListItem>صلبة</asp:ListItem><asp:ListItem>سائلة</asp:ListItem><asp:ListItem>غازية</asp:ListItem></asp:RadioButtonList></p>
<p><asp:TextBox id="TextBox1" runat="server" /></p>
<p><asp:ImageButton id="ImageButton1" runat="server" AlternateText="النتيجة" /> <asp:ImageButton id="ImageButton2" runat="server" AlternateText="الإجابات الصحيحة" /> <asp:ImageButton id="ImageButton3" runat="server" AlternateText="التالي" /></p>
</form>
</body>
</html>
