<%@ Control Language="vb" CodeFile="CompanyTermsmaster.ascx.vb" Inherits="CompanyTermsmaster" %>
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<table cellspacing="0" class="ewTable ewTableSeparate">
	<thead>
	<tr class="ewTableHeader">
		<td><%= CompanyTerms.CompanyTermsID.FldCaption %></td>
		<td><%= CompanyTerms.CompanyID.FldCaption %></td>
		<td><%= CompanyTerms.Title.FldCaption %></td>
	</tr>
	</thead>
	<tbody>
	<tr>
		<td><%= AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTerms.CompanyTermsID.CurrentValue) %></td>
		<td><%= AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTerms.CompanyID.CurrentValue) %></td>
		<td><%= AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTerms.Title.CurrentValue) %></td>
	</tr>
	</tbody>
</table>
</td></tr></table>
<br />
