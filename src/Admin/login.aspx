<%@ Page ClassName="login" Language="vb" MasterPageFile="masterpage.master" CodeFile="login.aspx.vb" Inherits="login" CodePage="65001" %>
<asp:Content ID="Content" ContentPlaceHolderID="Content" Runat="Server">
<p class="ewTitle"><%= Language.Phrase("Login") %></p>
<%
Login_login.ShowMessage()
%>
<form name="flogin" id="flogin" action="login.aspx" method="post">
<table class="ewTable" cellspacing="0">
	<tr>
		<td class="ewTableHeader"><%= Language.Phrase("Username") %></td>
		<td><input type="text" name="username" id="username" size="20" value="<%= ew_HtmlEncode(Login_login.Username) %>" /></td>
	</tr>
	<tr>
		<td class="ewTableHeader"><%= Language.Phrase("Password") %></td>
		<td><input type="password" name="password" id="password" size="20" /></td>
	</tr>
	<tr>
		<td>&nbsp;</td>
		<td><label><input type="checkbox" name="rememberme" id="rememberme" value="1" /><%= Language.Phrase("RememberMe") %></label></td>
	</tr>
</table>
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("Login")) %>" />
</form>
</asp:Content>
