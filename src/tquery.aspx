<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELearning_pro.tquery" %>
<html dir="rtl">
<body>
<form id="Form1" runat="server">
<p><asp:Label id="Label2" runat="server" /> <asp:LinkButton id="LinkButton2" runat="server" CausesValidation="False" Text="تسجيل الخروج" /></p>
<%-- Mono's data binding trims a bare field name, so the columns name theirs in quotes. Page_Load
     binds the grid on every request, so the grid keeps no view state: its delete buttons are then
     made by that binding and their clicks reach DataGrid1_DeleteCommand. Mono's grid buttons always
     validate, so the number box's validators have a group of their own. --%>
<asp:DataGrid id="DataGrid1" runat="server" EnableViewState="False" DataKeyField="رقم الهوية " AutoGenerateColumns="False">
<Columns>
<asp:BoundColumn DataField="['رقم الهوية ']" HeaderText="رقم الهوية " />
<asp:BoundColumn DataField="['الاسم الاول ']" HeaderText="الاسم الاول " />
<asp:BoundColumn DataField="['اسم العائلة ']" HeaderText="اسم العائلة " />
<asp:BoundColumn DataField="['البريد الالكتروني ']" HeaderText="البريد الالكتروني " />
<asp:BoundColumn DataField="['الجنس ']" HeaderText="الجنس " />
<asp:BoundColumn DataField="['المدينة ']" HeaderText="المدينة " />
<asp:ButtonColumn CommandName="Delete" ButtonType="PushButton" Text="حذف" />
</Columns>
</asp:DataGrid>
<p>رقم المعلم: <asp:TextBox id="TextBox1" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ValidationGroup="delete" ControlToValidate="TextBox1" ErrorMessage="أدخل رقم المعلم" Text="*" />
<asp:RegularExpressionValidator id="RegularExpressionValidator1" runat="server" ValidationGroup="delete" ControlToValidate="TextBox1" ValidationExpression="\d+" ErrorMessage="رقم المعلم عدد صحيح" Text="*" />
<asp:ImageButton id="ImageButton1" runat="server" ValidationGroup="delete" AlternateText="حذف المعلم" /></p>
<asp:ValidationSummary id="ValidationSummary1" runat="server" ValidationGroup="delete" />
<asp:ValidationSummary id="ValidationSummary2" runat="server" ValidationGroup="delete" ShowMessageBox="True" ShowSummary="False" />
<p><asp:ImageButton id="ImageButton3" runat="server" CausesValidation="False" AlternateText="تحديث القائمة" />
<asp:ImageButton id="ImageButton4" runat="server" CausesValidation="False" AlternateText="الطلاب" />
<asp:ImageButton id="ImageButton5" runat="server" CausesValidation="False" AlternateText="إضافة معلم" />
<asp:ImageButton id="ImageButton6" runat="server" CausesValidation="False" AlternateText="إضافة وحدة" /></p>
</form>
</body>
</html>
