<%@ Page ClassName="Currencyedit" Language="vb" MasterPageFile="masterpage.master" CodeFile="Currencyedit.aspx.vb" Inherits="Currencyedit" CodePage="65001" %>
<asp:Content ID="Content" ContentPlaceHolderID="Content" Runat="Server">
<script type="text/javascript">
<!--
var Currency_edit = new ew_Page("Currency_edit");
var fCurrencyedit = new ew_Form("fCurrencyedit");
function fCurrencyedit_Validate(fobj) { return Currency_edit.Form_CustomValidate(fobj); }
Currency_edit.ValidateRequired = true; // uses JavaScript validation
//-->
</script>
<p class="ewTitle"><%= Language.Phrase("Edit") %>&nbsp;<%= Language.Phrase("TblTypeVIEW") %><%= Currency.TableCaption %></p>
<p class="aspnetmaker"><a href="<%= Currency.ReturnUrl %>"><%= Language.Phrase("GoBack") %></a></p>
<%
Currency_edit.ShowPageHeader()
Currency_edit.ShowMessage()
%>
<form name="fCurrencyedit" id="fCurrencyedit" action="Currencyedit.aspx" method="post" onsubmit="return fCurrencyedit_Validate(this);">
<div>
<input type="hidden" name="a_edit" id="a_edit" value="U" />
<table class="ewTable multicol-2" cellspacing="0">
<% If Currency.Name_Unused.Visible = True Then %>
	<tr id="r_Name_Unused"<%= Currency.RowAttributes %>>
		<td class="ewTableHeader"><%= Currency.Name_Unused.FldCaption %></td>
		<td<%= Currency.Name_Unused.CellAttributes %>><span id="el_Name_Unused">
<input type="text" name="x_Name_Unused" id="x_Name_Unused" size="30" maxlength="50" value="<%= Currency.Name_Unused.EditValue%>"<%= Currency.Name_Unused.EditAttributes %> />
</span><%= Currency.Name_Unused.CustomMsg %></td>
	</tr>
<% End If %>
<% If Currency.ISO_Name.Visible = True Then %>
	<tr id="r_ISO_Name"<%= Currency.RowAttributes %>>
		<td class="ewTableHeader"><%= Currency.ISO_Name.FldCaption %></td>
		<td<%= Currency.ISO_Name.CellAttributes %>><span id="el_ISO_Name">
<input type="text" name="x_ISO_Name" id="x_ISO_Name" size="30" maxlength="3" value="<%= Currency.ISO_Name.EditValue%>"<%= Currency.ISO_Name.EditAttributes %> />
</span><%= Currency.ISO_Name.CustomMsg %></td>
	</tr>
<% End If %>
<% If Currency.Symbol.Visible = True Then %>
	<tr id="r_Symbol"<%= Currency.RowAttributes %>>
		<td class="ewTableHeader"><%= Currency.Symbol.FldCaption %></td>
		<td<%= Currency.Symbol.CellAttributes %>><span id="el_Symbol">
<input type="text" name="x_Symbol" id="x_Symbol" size="30" maxlength="3" value="<%= Currency.Symbol.EditValue%>"<%= Currency.Symbol.EditAttributes %> />
</span><%= Currency.Symbol.CustomMsg %></td>
	</tr>
<% End If %>
<% If Currency.Show.Visible = True Then %>
	<tr id="r_Show"<%= Currency.RowAttributes %>>
		<td class="ewTableHeader"><%= Currency.Show.FldCaption %></td>
		<td<%= Currency.Show.CellAttributes %>><span id="el_Show">
<% If ew_SameStr(Currency.Show.CurrentValue, "1") Then selwrk = " checked=""checked""" Else selwrk = "" %>
<input type="checkbox" name="x_Show" id="x_Show" value="1"<%= selwrk %><%= Currency.Show.EditAttributes %> />
</span><%= Currency.Show.CustomMsg %></td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<input type="hidden" name="x_CurrencyID" id="x_CurrencyID" value="<%= ew_HtmlEncode(Currency.CurrencyID.CurrentValue) %>" />
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("EditBtn")) %>" />
</form>
<%
Currency_edit.ShowPageFooter()
%>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
</asp:Content>
