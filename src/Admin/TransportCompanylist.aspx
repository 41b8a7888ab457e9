<%@ Page Language="vb" AutoEventWireup="false" CodePage="65001" Debug="true" Culture="en-US" MasterPageFile="masterpage.master" CodeFile="TransportCompanylist.aspx.vb" Inherits="TransportCompanylist" %>

<asp:content id="content0" contentplaceholderid="Content" runat="server">
<%
If ew_Empty(TransportCompany.Export) Then
%>
<link href="../phpcss/jquery.fancybox-1.3.1.css" type="text/css" rel="stylesheet" />
<script type="text/javascript" src="../phpjs/jquery.fancybox-1.3.1.js"></script>
<script type="text/javascript">
<!--
var TransportCompany_list = new ew_Page("TransportCompany_list");
TransportCompany_list.ValidateRequired = true; // uses JavaScript validation
//-->
</script>
<%
End If
%>
<%
If NOT ew_Empty(TransportCompany.Export) AndAlso TransportCompany.Export = "print" Then
%>
<%End If %>
<%
	TransportCompany_list.Recordset = TransportCompany_list.LoadRecordset()
	TransportCompany_list.StartRec = 1
	If (TransportCompany_list.DisplayRecs <= 0) Then
		TransportCompany_list.DisplayRecs = TransportCompany_list.TotalRecs
	End If
	If Not (TransportCompany.ExportAll AndAlso ew_NotEmpty(TransportCompany.Export)) Then
		TransportCompany_list.SetUpStartRec() ' Set up start record position
	End If
%>
<p class="aspnetmaker ewTitle" style="white-space: nowrap;"><%= Language.Phrase("TblTypeTABLE") %><%= TransportCompany.TableCaption %>
&nbsp;&nbsp;<% TransportCompany_list.ExportOptions.Render("body") %>
</p>
<% TransportCompany_list.ShowPageHeader() %>
<% TransportCompany_list.ShowMessage() %>
<br />
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<%
If ew_Empty(TransportCompany.Export) Then
%>
<div class="ewGridUpperPanel">
<%
If TransportCompany.CurrentAction <> "gridadd" AndAlso TransportCompany.CurrentAction <> "gridedit" Then
%>
<form name="ewpagerform" id="ewpagerform" class="ewForm">
<table border="0" cellspacing="0" cellpadding="0" class="ewPager">
	<tr>
		<td>
<%
If TransportCompany_list.Pager Is Nothing Then
	TransportCompany_list.Pager = New cPrevNextPager(TransportCompany_list.StartRec, TransportCompany_list.DisplayRecs, TransportCompany_list.TotalRecs)
End If
If TransportCompany_list.Pager.RecordCount > 0 Then
%>
	<table border="0" cellspacing="0" cellpadding="0"><tr><td><span class="aspnetmaker"><%= Language.Phrase("Page") %>&nbsp;</span></td>
<!--first page button-->
	<% If TransportCompany_list.Pager.FirstButton.Enabled Then %>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.FirstButton.Start %>"><img src="aspximages/first.gif" alt="<%= Language.Phrase("PagerFirst") %>" width="16" height="16" border="0"></a></td>
	<% Else %>
	<td><img src="aspximages/firstdisab.gif" alt="<%= Language.Phrase("PagerFirst") %>" width="16" height="16" border="0"></td>
	<% End If %>
<!--previous page button-->
	<% If TransportCompany_list.Pager.PrevButton.Enabled Then %>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.PrevButton.Start %>"><img src="aspximages/prev.gif" alt="<%= Language.Phrase("PagerPrevious") %>" width="16" height="16" border="0"></a></td>
	<% Else %>
	<td><img src="aspximages/prevdisab.gif" alt="<%= Language.Phrase("PagerPrevious") %>" width="16" height="16" border="0"></td>
	<% End If %>
<!--current page number-->
	<td><input type="text" name="pageno" id="pageno" value="<%= TransportCompany_list.Pager.CurrentPage %>" size="4" /></td>
<!--next page button-->
	<% If TransportCompany_list.Pager.NextButton.Enabled Then%>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.NextButton.Start %>"><img src="aspximages/next.gif" alt="<%= Language.Phrase("PagerNext") %>" width="16" height="16" border="0"></a></td>
	<% Else %>
	<td><img src="aspximages/nextdisab.gif" alt="<%= Language.Phrase("PagerNext") %>" width="16" height="16" border="0"></td>
	<% End If %>
<!--last page button-->
	<% If TransportCompany_list.Pager.LastButton.Enabled Then%>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.LastButton.Start %>"><img src="aspximages/last.gif" alt="<%= Language.Phrase("PagerLast") %>" width="16" height="16" border="0"></a></td>	
	<% Else %>
	<td><img src="aspximages/lastdisab.gif" alt="<%= Language.Phrase("PagerLast") %>" width="16" height="16" border="0"></td>
	<% End If %>
	<td><span class="aspnetmaker">&nbsp;<%= Language.Phrase("Of") %>&nbsp;<%= TransportCompany_list.Pager.PageCount %></span></td>
	</tr></table>
	</td>	
	<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>
	<td>
	<span class="aspnetmaker"><%= Language.Phrase("Record") %>&nbsp;<%= TransportCompany_list.Pager.FromIndex %>&nbsp;<%= Language.Phrase("To") %>&nbsp;<%= TransportCompany_list.Pager.ToIndex %>&nbsp;<%= Language.Phrase("Of") %>&nbsp;<%= TransportCompany_list.Pager.RecordCount %></span>
<%
Else
	If Security.CanList Then
%>
	<% If TransportCompany_list.SearchWhere = "0=101" Then%>
	<span class="aspnetmaker"><%= Language.Phrase("EnterSearchCriteria") %></span>
	<% Else %>
	<span class="aspnetmaker"><%= Language.Phrase("NoRecord") %></span>
	<% End If %>
	<% Else %>
	<span class="aspnetmaker"><%= Language.Phrase("NoPermission") %></span>
<%
	End If
End If
%>
		</td>
<%
If TransportCompany_list.TotalRecs > 0 Then
%>
		<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>
		<td><table border="0" cellspacing="0" cellpadding="0"><tr><td><%= Language.Phrase("RecordsPerPage") %>&nbsp;</td><td>
<input type="hidden" id="t" name="t" value="TransportCompany" />
<select name="RecPerPage" id="RecPerPage" onchange="this.form.submit();" class="aspnetmaker">
<option value="20"<% If TransportCompany_list.DisplayRecs = 20 Then %> selected="selected"<% End If %>>20</option>
<option value="50"<% If TransportCompany_list.DisplayRecs = 50 Then %> selected="selected"<% End If %>>50</option>
<option value="100"<% If TransportCompany_list.DisplayRecs = 100 Then %> selected="selected"<% End If %>>100</option>
</select></td></tr></table>
		</td>
<%
End If
%>
	</tr>
</table>
</form>
<%
End If
%>
<div class="aspnetmaker">
<%
If Security.CanAdd Then
%>
<a class="ewGridLink" href="<%= TransportCompany_list.AddUrl %>"><%= Language.Phrase("AddLink") %></a>&nbsp;&nbsp;
<%
End If
%>
</div>
</div>
<%
End If
%>
<form name="fTransportCompanylist" id="fTransportCompanylist" class="ewForm" method="post">
<input type="hidden" name="t" id="t" value="TransportCompany" />
<div id="gmp_TransportCompany" class="ewGridMiddlePanel">
<%
If TransportCompany_list.TotalRecs > 0 Then
%>
<table cellspacing="0" data-rowhighlightclass="ewTableHighlightRow" data-rowselectclass="ewTableSelectRow" data-roweditclass="ewTableEditRow" class="ewTable ewTableSeparate">
<%= TransportCompany.TableCustomInnerHtml %>
<thead><!-- Table header -->
	<tr class="ewTableHeader">
<% 
TransportCompany_list.RenderListOptions() ' Render list options

' Render list options (header, left)
TransportCompany_list.ListOptions.Render("header", "left")
%>
<% If TransportCompany.TransportCompanyID.Visible Then ' TransportCompanyID %>
<% If TransportCompany.SortUrl(TransportCompany.TransportCompanyID) = "" Then %>
		<td><%= TransportCompany.TransportCompanyID.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.TransportCompanyID) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.TransportCompanyID.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.TransportCompanyID.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.TransportCompanyID.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.TransportCompanyName.Visible Then ' TransportCompanyName %>
<% If TransportCompany.SortUrl(TransportCompany.TransportCompanyName) = "" Then %>
		<td><%= TransportCompany.TransportCompanyName.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.TransportCompanyName) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.TransportCompanyName.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.TransportCompanyName.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.TransportCompanyName.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.Sort.Visible Then ' Sort %>
<% If TransportCompany.SortUrl(TransportCompany.Sort) = "" Then %>
		<td><%= TransportCompany.Sort.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.Sort) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.Sort.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.Sort.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.Sort.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.Show.Visible Then ' Show %>
<% If TransportCompany.SortUrl(TransportCompany.Show) = "" Then %>
		<td><%= TransportCompany.Show.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.Show) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.Show.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.Show.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.Show.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.UserID_Add.Visible Then ' UserID_Add %>
<% If TransportCompany.SortUrl(TransportCompany.UserID_Add) = "" Then %>
		<td><%= TransportCompany.UserID_Add.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.UserID_Add) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.UserID_Add.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.UserID_Add.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.UserID_Add.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.Date_Add.Visible Then ' Date_Add %>
<% If TransportCompany.SortUrl(TransportCompany.Date_Add) = "" Then %>
		<td><%= TransportCompany.Date_Add.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.Date_Add) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.Date_Add.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.Date_Add.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.Date_Add.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.UserID_Edit.Visible Then ' UserID_Edit %>
<% If TransportCompany.SortUrl(TransportCompany.UserID_Edit) = "" Then %>
		<td><%= TransportCompany.UserID_Edit.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.UserID_Edit) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.UserID_Edit.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.UserID_Edit.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.UserID_Edit.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<% If TransportCompany.Date_Edit.Visible Then ' Date_Edit %>
<% If TransportCompany.SortUrl(TransportCompany.Date_Edit) = "" Then %>
		<td><%= TransportCompany.Date_Edit.FldCaption %></td>
	<% Else %>
		<td><div class="ewPointer" onmousedown="ew_Sort(event,'<%= TransportCompany.SortUrl(TransportCompany.Date_Edit) %>',1);">
			<table cellspacing="0" class="ewTableHeaderBtn"><thead><tr><td><%= TransportCompany.Date_Edit.FldCaption %></td><td style="width: 10px;"><% If TransportCompany.Date_Edit.Sort = "ASC" Then %><img src="aspximages/sortup.gif" width="10" height="9" border="0"><% ElseIf TransportCompany.Date_Edit.Sort = "DESC" Then %><img src="aspximages/sortdown.gif" width="10" height="9" border="0"><% End If %></td></tr></thead></table>
		</div></td>
	<% End If %>
<% End If %>
<%
TransportCompany_list.ListOptions.Render("header", "right")
%>
	</tr>
</thead>
<tbody><!-- Table body -->
<%
If TransportCompany.ExportAll AndAlso ew_NotEmpty(TransportCompany.Export) Then
	TransportCompany_list.StopRec = TransportCompany_list.TotalRecs
Else

	' Set the last record to display
	If TransportCompany_list.TotalRecs > TransportCompany_list.StartRec + TransportCompany_list.DisplayRecs - 1 Then
		TransportCompany_list.StopRec = TransportCompany_list.StartRec + TransportCompany_list.DisplayRecs - 1
	Else
		TransportCompany_list.StopRec = TransportCompany_list.TotalRecs
	End If
End If
If TransportCompany_list.Recordset IsNot Nothing AndAlso TransportCompany_list.Recordset.HasRows Then
	' Move to first record directly for performance reason
	For Cnter As Integer = 1 To TransportCompany_list.StartRec - 1
		If TransportCompany_list.Recordset.Read() Then
			TransportCompany_list.RecCnt += 1
		End If
	Next
Else ' Add row
	If Not TransportCompany.AllowAddDeleteRow AndAlso TransportCompany_list.StopRec = 0 Then
		TransportCompany_list.StopRec = TransportCompany.GridAddRowCount
	End If
End If

' Initialize aggregate
TransportCompany.RowType = EW_ROWTYPE_AGGREGATEINIT
TransportCompany.ResetAttrs()
TransportCompany_list.RenderRow()
TransportCompany_list.RowCnt = 0
Dim EOF As Boolean = False
Do While (TransportCompany_list.RecCnt < TransportCompany_list.StopRec)
	If TransportCompany.CurrentAction <> "gridadd" AndAlso Not EOF Then
		EOF = Not TransportCompany_list.Recordset.Read()
	End If
	TransportCompany_list.RecCnt += 1
	If TransportCompany_list.RecCnt >= TransportCompany_list.StartRec Then
		TransportCompany_list.RowCnt += 1
		TransportCompany_list.KeyCount = ew_ConvertToInt(TransportCompany_list.RowIndex)

		' Init row class and style
		TransportCompany.ResetAttrs()
		TransportCompany.CssClass = ""
		If TransportCompany.CurrentAction = "gridadd" Then
		Else
			TransportCompany_list.LoadRowValues(TransportCompany_list.Recordset) ' Load row values
		End If
		TransportCompany.RowType = EW_ROWTYPE_VIEW ' Render view
		ew_SetAttr(TransportCompany.RowAttrs, New String(,) {{"onmouseover","ew_MouseOver(event, this);"},{"onmouseout","ew_MouseOut(event, this);"},{"onclick","ew_Click(event, this);"}})
		TransportCompany_list.RenderRow()
		TransportCompany_list.RenderListOptions()
%>
	<tr<%= TransportCompany.RowAttributes %>>
<%

		' Render list options (body, left)
		TransportCompany_list.ListOptions.Render("body", "left")
%>
	<% If TransportCompany.TransportCompanyID.Visible Then ' TransportCompanyID %>
		<td<%= TransportCompany.TransportCompanyID.CellAttributes %>>
<div<%= TransportCompany.TransportCompanyID.ViewAttributes %>><%= TransportCompany.TransportCompanyID.ListViewValue %></div>
<a name="<%= TransportCompany_list.PageObjName & "_row_" & TransportCompany_list.RowCnt %>" id="<%= TransportCompany_list.PageObjName & "_row_" & TransportCompany_list.RowCnt %>"></a></td>
	<% End If %>
	<% If TransportCompany.TransportCompanyName.Visible Then ' TransportCompanyName %>
		<td<%= TransportCompany.TransportCompanyName.CellAttributes %>>
<div<%= TransportCompany.TransportCompanyName.ViewAttributes %>><%= TransportCompany.TransportCompanyName.ListViewValue %></div>
</td>
	<% End If %>
	<% If TransportCompany.Sort.Visible Then ' Sort %>
		<td<%= TransportCompany.Sort.CellAttributes %>>
<div<%= TransportCompany.Sort.ViewAttributes %>><%= TransportCompany.Sort.ListViewValue %></div>
</td>
	<% End If %>
	<% If TransportCompany.Show.Visible Then ' Show %>
		<td<%= TransportCompany.Show.CellAttributes %>>
<% If Convert.ToString(TransportCompany.Show.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= TransportCompany.Show.ListViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= TransportCompany.Show.ListViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %>
</td>
	<% End If %>
	<% If TransportCompany.UserID_Add.Visible Then ' UserID_Add %>
		<td<%= TransportCompany.UserID_Add.CellAttributes %>>
<div<%= TransportCompany.UserID_Add.ViewAttributes %>><%= TransportCompany.UserID_Add.ListViewValue %></div>
</td>
	<% End If %>
	<% If TransportCompany.Date_Add.Visible Then ' Date_Add %>
		<td<%= TransportCompany.Date_Add.CellAttributes %>>
<div<%= TransportCompany.Date_Add.ViewAttributes %>><%= TransportCompany.Date_Add.ListViewValue %></div>
</td>
	<% End If %>
	<% If TransportCompany.UserID_Edit.Visible Then ' UserID_Edit %>
		<td<%= TransportCompany.UserID_Edit.CellAttributes %>>
<div<%= TransportCompany.UserID_Edit.ViewAttributes %>><%= TransportCompany.UserID_Edit.ListViewValue %></div>
</td>
	<% End If %>
	<% If TransportCompany.Date_Edit.Visible Then ' Date_Edit %>
		<td<%= TransportCompany.Date_Edit.CellAttributes %>>
<div<%= TransportCompany.Date_Edit.ViewAttributes %>><%= TransportCompany.Date_Edit.ListViewValue %></div>
</td>
	<% End If %>
<%
		' Render list options (body, right)
		TransportCompany_list.ListOptions.Render("body", "right")
%>
	</tr>
<%
	End If

Loop
%>
</tbody>
</table>
<% End If %>
</div>
</form>
<%
If TransportCompany_list.Recordset IsNot Nothing Then
    TransportCompany_list.Recordset.Close(): TransportCompany_list.Recordset.Dispose()
End If
%>
<%
If TransportCompany_list.TotalRecs > 0 Then
%>
<%
If ew_Empty(TransportCompany.Export) Then
%>
<div class="ewGridLowerPanel">
<%
If TransportCompany.CurrentAction <> "gridadd" AndAlso TransportCompany.CurrentAction <> "gridedit" Then
%>
<form name="ewpagerform" id="ewpagerform" class="ewForm">
<table border="0" cellspacing="0" cellpadding="0" class="ewPager">
	<tr>
		<td>
<%
If TransportCompany_list.Pager Is Nothing Then
	TransportCompany_list.Pager = New cPrevNextPager(TransportCompany_list.StartRec, TransportCompany_list.DisplayRecs, TransportCompany_list.TotalRecs)
End If
If TransportCompany_list.Pager.RecordCount > 0 Then
%>
	<table border="0" cellspacing="0" cellpadding="0"><tr><td><span class="aspnetmaker"><%= Language.Phrase("Page") %>&nbsp;</span></td>
<!--first page button-->
	<% If TransportCompany_list.Pager.FirstButton.Enabled Then %>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.FirstButton.Start %>"><img src="aspximages/first.gif" alt="<%= Language.Phrase("PagerFirst") %>" width="16" height="16" border="0"></a></td>
	<% Else %>
	<td><img src="aspximages/firstdisab.gif" alt="<%= Language.Phrase("PagerFirst") %>" width="16" height="16" border="0"></td>
	<% End If %>
<!--previous page button-->
	<% If TransportCompany_list.Pager.PrevButton.Enabled Then %>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.PrevButton.Start %>"><img src="aspximages/prev.gif" alt="<%= Language.Phrase("PagerPrevious") %>" width="16" height="16" border="0"></a></td>
	<% Else %>
	<td><img src="aspximages/prevdisab.gif" alt="<%= Language.Phrase("PagerPrevious") %>" width="16" height="16" border="0"></td>
	<% End If %>
<!--current page number-->
	<td><input type="text" name="pageno" id="pageno" value="<%= TransportCompany_list.Pager.CurrentPage %>" size="4" /></td>
<!--next page button-->
	<% If TransportCompany_list.Pager.NextButton.Enabled Then%>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.NextButton.Start %>"><img src="aspximages/next.gif" alt="<%= Language.Phrase("PagerNext") %>" width="16" height="16" border="0"></a></td>
	<% Else %>
	<td><img src="aspximages/nextdisab.gif" alt="<%= Language.Phrase("PagerNext") %>" width="16" height="16" border="0"></td>
	<% End If %>
<!--last page button-->
	<% If TransportCompany_list.Pager.LastButton.Enabled Then%>
	<td><a href="<%= TransportCompany_list.PageUrl %>start=<%= TransportCompany_list.Pager.LastButton.Start %>"><img src="aspximages/last.gif" alt="<%= Language.Phrase("PagerLast") %>" width="16" height="16" border="0"></a></td>	
	<% Else %>
	<td><img src="aspximages/lastdisab.gif" alt="<%= Language.Phrase("PagerLast") %>" width="16" height="16" border="0"></td>
	<% End If %>
	<td><span class="aspnetmaker">&nbsp;<%= Language.Phrase("Of") %>&nbsp;<%= TransportCompany_list.Pager.PageCount %></span></td>
	</tr></table>
	</td>	
	<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>
	<td>
	<span class="aspnetmaker"><%= Language.Phrase("Record") %>&nbsp;<%= TransportCompany_list.Pager.FromIndex %>&nbsp;<%= Language.Phrase("To") %>&nbsp;<%= TransportCompany_list.Pager.ToIndex %>&nbsp;<%= Language.Phrase("Of") %>&nbsp;<%= TransportCompany_list.Pager.RecordCount %></span>
<%
Else
	If Security.CanList Then
%>
	<% If TransportCompany_list.SearchWhere = "0=101" Then%>
	<span class="aspnetmaker"><%= Language.Phrase("EnterSearchCriteria") %></span>
	<% Else %>
	<span class="aspnetmaker"><%= Language.Phrase("NoRecord") %></span>
	<% End If %>
	<% Else %>
	<span class="aspnetmaker"><%= Language.Phrase("NoPermission") %></span>
<%
	End If
End If
%>
		</td>
<%
If TransportCompany_list.TotalRecs > 0 Then
%>
		<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>
		<td><table border="0" cellspacing="0" cellpadding="0"><tr><td><%= Language.Phrase("RecordsPerPage") %>&nbsp;</td><td>
<input type="hidden" id="t" name="t" value="TransportCompany" />
<select name="RecPerPage" id="RecPerPage" onchange="this.form.submit();" class="aspnetmaker">
<option value="20"<% If TransportCompany_list.DisplayRecs = 20 Then %> selected="selected"<% End If %>>20</option>
<option value="50"<% If TransportCompany_list.DisplayRecs = 50 Then %> selected="selected"<% End If %>>50</option>
<option value="100"<% If TransportCompany_list.DisplayRecs = 100 Then %> selected="selected"<% End If %>>100</option>
</select></td></tr></table>
		</td>
<%
End If
%>
	</tr>
</table>
</form>
<%
End If
%>
<div class="aspnetmaker">
<%
If Security.CanAdd Then
%>
<a class="ewGridLink" href="<%= TransportCompany_list.AddUrl %>"><%= Language.Phrase("AddLink") %></a>&nbsp;&nbsp;
<%
End If
%>
</div>
</div>
<%
End If
%>
<%
End If
%>
</td></tr></table>
<%
If TransportCompany.Export = "" AndAlso TransportCompany.CurrentAction = "" Then
%>
<%
End If
%>
<%
	TransportCompany_list.ShowPageFooter()
If ew_Empty(TransportCompany.Export) Then
%>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
<%
End If
%>
</asp:content>
