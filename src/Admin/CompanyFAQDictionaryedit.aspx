<%@ Page Language="vb" CodeFile="CompanyFAQDictionaryedit.aspx.vb" Inherits="CompanyFAQDictionaryedit" CodePage="65001" MasterPageFile="masterpage.master" %>

<asp:Content ID="Content1" ContentPlaceHolderID="Content" Runat="Server">
<script type="text/javascript">
<!--
var CompanyFAQDictionary_edit = new ew_Page("CompanyFAQDictionary_edit");

// extend page with ValidateForm function
CompanyFAQDictionary_edit.ValidateForm = function(fobj) {
	ew_PostAutoSuggest(fobj);
	var elm, aelm;
	var rowcnt = (fobj.key_count) ? Number(fobj.key_count.value) : 1;
	for (var infix = ""; rowcnt == 0 || (infix.length <= rowcnt); infix = String(Number(infix)+1)) {
		elm = fobj.elements["x" + infix + "_LanguageID"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyFAQDictionary.LanguageID.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_Question"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyFAQDictionary.Question.FldCaption) %>");
	}

	// Process detail page
	if (typeof(ew_GetDetailPage) == "function") { 
		var dp = ew_GetDetailPage();
		if (dp) dp.ValidateForm();	
	}
	return true;
}

// extend page with Form_CustomValidate function
CompanyFAQDictionary_edit.Form_CustomValidate =
 function(fobj) { // DO NOT CHANGE THIS LINE!

 	// Your custom validation code here, return false if invalid. 
 	return true;
 }

CompanyFAQDictionary_edit.ValidateRequired = true; // uses JavaScript validation

//-->

</script>
<p class="aspnetmaker"><%= Language.Phrase("Edit") %>&nbsp;<%= Language.Phrase("TblTypeTABLE") %><%= CompanyFAQDictionary.TableCaption %></p>
<p class="aspnetmaker"><a href="<%= CompanyFAQDictionary.ReturnUrl %>"><%= Language.Phrase("GoBack") %></a></p>
<% CompanyFAQDictionary_edit.ShowPageHeader() %>
<% CompanyFAQDictionary_edit.ShowMessage() %>
<form name="CompanyFAQDictionary_edit" id="CompanyFAQDictionary_edit" action="CompanyFAQDictionaryedit.aspx" method="post" onsubmit="return CompanyFAQDictionary_edit.ValidateForm(this);">
<p>
<input type="hidden" name="t" id="t" value="CompanyFAQDictionary" />
<% If ew_NotEmpty(CompanyFAQDictionary.FAQID.SessionValue) Then %>
<input type="hidden" id="x_FAQID" name="x_FAQID" value="<%= ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue) %>">
<% Else %>
<input type="hidden" name="x_FAQID" id="x_FAQID" value="<%= ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue) %>" />
<% End If %>
<div class="ewGrid">
<div class="ewGridMiddlePanel">
<table cellspacing="0" class="ewTable">
<% If CompanyFAQDictionary.LanguageID.Visible Then ' LanguageID %>
	<tr id="r_LanguageID"<%= CompanyFAQDictionary.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQDictionary.LanguageID.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyFAQDictionary.LanguageID.CellAttributes %>><span id="el_LanguageID">
<select id="x_LanguageID" name="x_LanguageID"<%= CompanyFAQDictionary.LanguageID.EditAttributes %>>
<%
emptywrk = True
If ew_IsArrayList(CompanyFAQDictionary.LanguageID.EditValue) Then
	alwrk = CType(CompanyFAQDictionary.LanguageID.EditValue, ArrayList)
	For wrkcntr As Integer = 0 To alwrk.Count - 1
		odwrk = CType(alwrk.Item(wrkcntr), System.Collections.Specialized.OrderedDictionary)
		If ew_SameStr(odwrk.Item(0), CompanyFAQDictionary.LanguageID.CurrentValue) Then
			selwrk = " selected=""selected"""
			emptywrk = False
		Else
			selwrk = ""
		End If
%>
<option value="<%= ew_HtmlEncode(odwrk.Item(0)) %>"<%= selwrk %>>
<%= odwrk.Item(1) %>
</option>
<% Next
End If
%>
</select>
</span><%= CompanyFAQDictionary.LanguageID.CustomMsg %></td>
	</tr>
<% End If ' LanguageID %>
<% If CompanyFAQDictionary.Question.Visible Then ' Question %>
	<tr id="r_Question"<%= CompanyFAQDictionary.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQDictionary.Question.FldCaption %><%= Language.Phrase("FieldRequiredIndicator") %></td>
		<td<%= CompanyFAQDictionary.Question.CellAttributes %>><span id="el_Question">
<textarea name="x_Question" id="x_Question" cols="35" rows="4"<%= CompanyFAQDictionary.Question.EditAttributes %>><%= CompanyFAQDictionary.Question.EditValue %></textarea>
</span><%= CompanyFAQDictionary.Question.CustomMsg %></td>
	</tr>
<% End If ' Question %>
<% If CompanyFAQDictionary.Answer.Visible Then ' Answer %>
	<tr id="r_Answer"<%= CompanyFAQDictionary.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyFAQDictionary.Answer.FldCaption %></td>
		<td<%= CompanyFAQDictionary.Answer.CellAttributes %>><span id="el_Answer">
<textarea name="x_Answer" id="x_Answer" cols="35" rows="4"<%= CompanyFAQDictionary.Answer.EditAttributes %>><%= CompanyFAQDictionary.Answer.EditValue %></textarea>
<script type="text/javascript">
<!--
<% If CompanyFAQDictionary.Answer.ReadOnly Then %>
new ew_ReadOnlyTextArea('x_Answer', 35*_width_multiplier, 4*_height_multiplier);
<% Else %>ew_DHTMLEditors.push(new ew_DHTMLEditor("x_Answer", function() {
	var oCKeditor = CKEDITOR.replace('x_Answer', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});
	this.active = true;
}));
<% End If %>
-->
</script>
</span><%= CompanyFAQDictionary.Answer.CustomMsg %></td>
	</tr>
<% End If ' Answer %>
</table>
</div>
</td></tr></table>
<input type="hidden" name="x_DictionaryID" id="x_DictionaryID" value="<%= ew_HtmlEncode(CompanyFAQDictionary.DictionaryID.CurrentValue) %>" />
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("EditBtn")) %>" />
</form>
<% CompanyFAQDictionary_edit.ShowPageFooter() %>
<script type="text/javascript">
<!--
ew_Init();
//-->
</script>
</asp:Content>
