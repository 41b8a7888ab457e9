<%@ page language="vb" masterpagefile="~/Admin/masterpage.master" codefile="Clientedit.aspx.vb" inherits="Clientedit" codepage="65001"%>
<asp:Content ID="Content" ContentPlaceHolderID="Content" Runat="Server">
<script language="JavaScript" type="text/javascript">
<!--
var Client_edit = new ew_Page("Client_edit");
function Client_edit_Validate(fobj) {
	if (ewForms) {
		var infix = "";
		elm = fobj.elements["x" + infix + "_RegisteredFromApplicationID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(Client.RegisteredFromApplicationID.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_ClientName"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(Client.ClientName.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_ClientCityID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(Client.ClientCityID.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_ClientMail"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(Client.ClientMail.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_ClientMail"];
		if (elm && elm.type != "hidden" && !ew_CheckEmail(elm.value)) // skip hidden field
			return ew_OnError(this, elm, "<%= ew_JsEncode2(Client.ClientMail.FldErrMsg) %>");
		elm = fobj.elements["x" + infix + "_UserID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(Client.UserID.FldCaption) %>");

		// Call Form Custom Validate event
		if (!this.Form_CustomValidate(fobj)) return false;
	}
	return true;
}
// Form_CustomValidate event
Client_edit.Form_CustomValidate =  
 function(fobj) { // DO NOT CHANGE THIS LINE!

 	// Your custom validation code here, return false if invalid. 
 	return true;
 }

Client_edit.ValidateRequired = true; // uses JavaScript validation
var firstrowoffset = 1; // First data row start at
var tblcnt = 1; // Table count
var CurrentPageID = EW_PAGE_ID = "edit"; // Page id
var CurrentForm = Client_edit;

// Dynamic selection lists
// Form object

//-->
</script>

<div id="ewPageCaption"><p class="aspnetmaker"><!-- Page header --><%= Language.Phrase("Edit") %>&nbsp;<%= Language.Phrase("TblTypeTABLE") %><%= CType(Client, cTable).TableCaption %></p>
</div>
<p class="aspnetmaker"><a href="<%= Client.ReturnUrl %>"><%= Language.Phrase("GoBack") %></a></p>
<% Client_edit.ShowPageHeader()%>
<% Client_edit.ShowMessage()%>
<!-- Content container -->
<div id="ewContentContainer">
<form name="fClientedit" id="fClientedit" action="<%= ew_CurrentPage() %>" method="post" onsubmit="return Client_edit_Validate.call(Client_edit, this);">
<!-- Fields to prevent google autofill -->
<input type='text' style="display:none">
<input type='password' style="display:none">
<!--
<p class="aspnetmaker">Overwrite Default Text Below the Page Name</p>
-->
<input type="hidden" name="t" value="Client" id="t" />
<input type="hidden" name="a_edit" id="a_edit" value="U" />
<table cellspacing="0" class="ewGrid"><tr><td><table id="tblClient" class="table table-bordered table-striped">
<% If Client.RegisteredFromApplicationID.Visible Then ' RegisteredFromApplicationID %>
	<tr id="r_RegisteredFromApplicationID"<%= CType(Client, cTable).RowAttributes %>>
		<td class="ewTableHeader"><%= Client.RegisteredFromApplicationID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= Client.RegisteredFromApplicationID.CellAttributes %>><span id="el_RegisteredFromApplicationID">
<select id="x_RegisteredFromApplicationID" name="x_RegisteredFromApplicationID"<%= Client.RegisteredFromApplicationID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(Client.RegisteredFromApplicationID.EditValue) Then
	alwrk = Client.RegisteredFromApplicationID.EditValue
	For i as Integer = 0 to alwrk.Count - 1
		odwrk = alwrk(i)
		If ew_SameStr(odwrk(0), Client.RegisteredFromApplicationID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk(0)) %>"<%= selwrk %>>
<%= odwrk(1) %>
</option>
<%
	Next
End If
%>
</select>
</span><%= Client.RegisteredFromApplicationID.CustomMsg %></td>
	</tr>
<% End If %>
<% If Client.ClientName.Visible Then ' ClientName %>
	<tr id="r_ClientName"<%= CType(Client, cTable).RowAttributes %>>
		<td class="ewTableHeader"><%= Client.ClientName.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= Client.ClientName.CellAttributes %>><span id="el_ClientName">
<input type="text" name="x_ClientName" id="x_ClientName" size="80" maxlength="100" value="<%= Client.ClientName.EditValue %>"<%= Client.ClientName.EditAttributes %> />
</span><%= Client.ClientName.CustomMsg %></td>
	</tr>
<% End If %>
<% If Client.ClientCityID.Visible Then ' ClientCityID %>
	<tr id="r_ClientCityID"<%= CType(Client, cTable).RowAttributes %>>
		<td class="ewTableHeader"><%= Client.ClientCityID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= Client.ClientCityID.CellAttributes %>><span id="el_ClientCityID">
<select id="x_ClientCityID" name="x_ClientCityID"<%= Client.ClientCityID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(Client.ClientCityID.EditValue) Then
	alwrk = Client.ClientCityID.EditValue
	For i as Integer = 0 to alwrk.Count - 1
		odwrk = alwrk(i)
		If ew_SameStr(odwrk(0), Client.ClientCityID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk(0)) %>"<%= selwrk %>>
<%= odwrk(1) %>
</option>
<%
	Next
End If
%>
</select>
</span><%= Client.ClientCityID.CustomMsg %></td>
	</tr>
<% End If %>
<% If Client.ClientMail.Visible Then ' ClientMail %>
	<tr id="r_ClientMail"<%= CType(Client, cTable).RowAttributes %>>
		<td class="ewTableHeader"><%= Client.ClientMail.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= Client.ClientMail.CellAttributes %>><span id="el_ClientMail">
<input type="text" name="x_ClientMail" id="x_ClientMail" size="80" maxlength="50" value="<%= Client.ClientMail.EditValue %>"<%= Client.ClientMail.EditAttributes %> />
</span><%= Client.ClientMail.CustomMsg %></td>
	</tr>
<% End If %>
<% If Client.UserID.Visible Then ' UserID %>
	<tr id="r_UserID"<%= CType(Client, cTable).RowAttributes %>>
		<td class="ewTableHeader"><%= Client.UserID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= Client.UserID.CellAttributes %>><span id="el_UserID">
<select id="x_UserID" name="x_UserID"<%= Client.UserID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(Client.UserID.EditValue) Then
	alwrk = Client.UserID.EditValue
	For i as Integer = 0 to alwrk.Count - 1
		odwrk = alwrk(i)
		If ew_SameStr(odwrk(0), Client.UserID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk(0)) %>"<%= selwrk %>>
<%= odwrk(1) %>
</option>
<%
	Next
End If
%>
</select>
</span><%= Client.UserID.CustomMsg %></td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<input type="hidden" name="x_ClientID" id="x_ClientID" value="<%= ew_HtmlEncode(Client.ClientID.CurrentValue) %>" />
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("EditBtn")) %>" />
</form>
<% Client_edit.ShowPageFooter()%>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
</asp:Content>
