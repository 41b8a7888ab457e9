' Renders the BookingClients list page as HTML into the master page's content area, as a paged
' grid that shows the ClientMail column. The constructor reads the shared string resource and
' dependency list once per type. FrameworkInitialize then wires the master page and a content
' template whose render delegate is __RenderContent. At render time, __RenderContent asks
' BookingClients_list to load a recordset and fix the start record, writes an upper pager, the
' grid rows and a lower pager, and then closes the recordset. The BookingClients table object
' holds the export mode, the current action and the per-row attributes that each row reads after
' RenderRow.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Web
Imports System.Security
Imports System.Security.Principal
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AspNetMaker9_Travel_System_Centralized

Namespace ASP
''' <summary>
''' Page class that extends the BookingClientslist code-behind type, so the rendering code can reach
''' its BookingClients, BookingClients_list, Language and Security members directly.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class BookingClientslist
    Inherits Global.BookingClientslist

    ''' <summary>
    ''' Shared by every instance of the page type; it guards the one-time load of __stringResource
    ''' and __fileDependencies in the constructor.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the six virtual paths listed in the constructor, attached to each instance
    ''' in FrameworkInitialize so that a change to any of those files invalidates the page.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the page's virtual path, fills the shared resource fields on first construction only,
    ''' and raises the request's script timeout for every instance.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Admin/BookingClientslist.aspx"
        ' Later instances skip this block and reuse the shared values, so FrameworkInitialize
        ' depends on at least one construction having run first.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(5) As String
            dependencies(0) = "~/Admin/BookingClientslist.aspx"
            dependencies(1) = "~/Admin/ewmenu.ascx"
            dependencies(2) = "~/Admin/ewmenu.ascx.vb"
            dependencies(3) = "~/Admin/masterpage.master"
            dependencies(4) = "~/Admin/masterpage.master.vb"
            dependencies(5) = "~/Admin/BookingClientslist.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' HttpServerUtility.ScriptTimeout is measured in seconds and is applied per request, so
        ' this long limit lets slow list loads run without timing out.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Content template builder: it does not add child controls, it only points the placeholder's
    ''' rendering at __RenderContent.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlContent(ByVal __ctrl As Control)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the whole list view in order: title and export options, upper panel, grid form, lower
    ''' panel, footer and script. Paging state is set on BookingClients_list before any row is read,
    ''' and the recordset is closed once the grid has been written.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf)
        ' An empty Export value means normal interactive display. Only in that mode are the stored
        ' script blocks, the pagers, the add link and the startup script written.
        If ew_Empty(BookingClients.Export) Then
            ' Copies two stored markup blocks from the UTF-8 string resource, given by offset and
            ' length (16108/565, then 16673/432). They surround the inline line that turns on
            ' client-side validation.
            Me.WriteUTF8ResourceString(__w, 16108, 565, True)
            __w.Write(vbCrLf & "BookingClients_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 16673, 432, True)
        End If
        ' The recordset must be loaded first, because TotalRecs, which the next lines use, is read
        ' after this call.
        BookingClients_list.Recordset = BookingClients_list.LoadRecordset()
        ' StartRec is reset to 1 before SetUpStartRec may move it to the start of the requested
        ' page.
        BookingClients_list.StartRec = 1
        ' A non-positive page size means every record goes on one page. For example, DisplayRecs 0
        ' with TotalRecs 55 gives 55 rows and a single page.
        If BookingClients_list.DisplayRecs <= 0 Then BookingClients_list.DisplayRecs = BookingClients_list.TotalRecs
        ' The start record is adjusted unless all records are being exported. In that case
        ' StartRec stays at 1 and StopRec is set to TotalRecs further down.
        If Not BookingClients.ExportAll OrElse Not ew_NotEmpty(BookingClients.Export) Then BookingClients_list.SetUpStartRec()
        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        __w.Write(BookingClients.TableCaption)
        __w.Write(vbCrLf & "&nbsp;&nbsp;")
        ' The export links are rendered next to the table caption inside the title paragraph.
        BookingClients_list.ExportOptions.Render("body")
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        ' The page header and any pending message are written above the grid, so they appear in
        ' export output too.
        BookingClients_list.ShowPageHeader()
        BookingClients_list.ShowMessage()
        __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
        If ew_Empty(BookingClients.Export) Then
            __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
            ' The pager form is left out while rows are being grid-added or grid-edited, so
            ' navigation cannot leave a grid that is half edited.
            If BookingClients.CurrentAction <> "gridadd" AndAlso BookingClients.CurrentAction <> "gridedit" Then
                __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                ' The pager is created lazily from StartRec, DisplayRecs and TotalRecs. The lower
                ' panel reuses this same instance, so both pagers show identical state.
                If BookingClients_list.Pager Is Nothing Then BookingClients_list.Pager = New cPrevNextPager(BookingClients_list.StartRec, BookingClients_list.DisplayRecs, BookingClients_list.TotalRecs)
                ' With records present, the full navigator is written. Otherwise one message
                ' explains the empty grid.
                If BookingClients_list.Pager.RecordCount > 0 Then
                    __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                    __w.Write(Language.Phrase("Page"))
                    __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                    ' Each of the four buttons becomes a link carrying its target start record
                    ' when it is enabled. When disabled, it becomes a greyed image with the same
                    ' alt text.
                    If BookingClients_list.Pager.FirstButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        ' The start parameter is concatenated directly onto PageUrl, with no
                        ' separator added here.
                        __w.Write(BookingClients_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(BookingClients_list.Pager.FirstButton.Start)
                        __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerFirst"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerFirst"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                    If BookingClients_list.Pager.PrevButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(BookingClients_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(BookingClients_list.Pager.PrevButton.Start)
                        __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerPrevious"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerPrevious"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    ' The ewpagerform form has no method or action, so a browser submission is a
                    ' GET to the current URL that carries pageno together with t and RecPerPage.
                    __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                    __w.Write("pageno")
                    __w.Write(""" id=""")
                    __w.Write("pageno")
                    __w.Write(""" value=""")
                    __w.Write(BookingClients_list.Pager.CurrentPage)
                    __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                    If BookingClients_list.Pager.NextButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(BookingClients_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(BookingClients_list.Pager.NextButton.Start)
                        __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerNext"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerNext"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                    If BookingClients_list.Pager.LastButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(BookingClients_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(BookingClients_list.Pager.LastButton.Start)
                        __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerLast"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerLast"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                    __w.Write(Language.Phrase("Of"))
                    __w.Write("&nbsp;")
                    ' The summary reads "Of PageCount" and then "Record FromIndex To ToIndex Of
                    ' RecordCount", all taken from the pager.
                    __w.Write(BookingClients_list.Pager.PageCount)
                    __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                    __w.Write(Language.Phrase("Record"))
                    __w.Write("&nbsp;")
                    __w.Write(BookingClients_list.Pager.FromIndex)
                    __w.Write("&nbsp;")
                    __w.Write(Language.Phrase("To"))
                    __w.Write("&nbsp;")
                    __w.Write(BookingClients_list.Pager.ToIndex)
                    __w.Write("&nbsp;")
                    __w.Write(Language.Phrase("Of"))
                    __w.Write("&nbsp;")
                    __w.Write(BookingClients_list.Pager.RecordCount)
                    __w.Write("</span>" & vbCrLf)
                Else
                    ' With no rows, the message depends on rights and search state: NoPermission
                    ' without list rights, EnterSearchCriteria when SearchWhere equals the fixed
                    ' text "0=101", and NoRecord otherwise.
                    If Security.CanList Then
                        If BookingClients_list.SearchWhere = "0=101" Then
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("EnterSearchCriteria"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoRecord"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    Else
                        __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("NoPermission"))
                        __w.Write("</span>" & vbCrLf & vbTab)
                    End If
                End If
                __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                ' The page-size selector is written only when there are records to page through.
                If BookingClients_list.TotalRecs > 0 Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                    __w.Write(Language.Phrase("RecordsPerPage"))
                    ' The hidden t field names the table, so the server can tell which table a
                    ' page-size change refers to.
                    __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""BookingClients"" />" & vbCrLf & "<select name=""")
                    __w.Write("RecPerPage")
                    __w.Write(""" id=""")
                    __w.Write("RecPerPage")
                    ' Changing the selection submits the pager form at once. An option is marked
                    ' selected only when DisplayRecs equals 20, 50 or 100 exactly. For example,
                    ' DisplayRecs 55, set from TotalRecs above, marks none of them.
                    __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                    If BookingClients_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                    __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                    If BookingClients_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                    __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                    If BookingClients_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                    __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                End If
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
            ' The add link appears only when the user has add rights, and only in interactive
            ' mode.
            If Security.CanAdd Then
                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                __w.Write(BookingClients_list.AddUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("AddLink"))
                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
        End If
        ' The grid form posts back to the same page. It is written even when there are no records,
        ' holding only an empty middle panel.
        __w.Write(vbCrLf & "<form name=""fBookingClientslist"" id=""fBookingClientslist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""BookingClients"" />" & vbCrLf & "<div id=""gmp_BookingClients"" class=""ewGridMiddlePanel"">" & vbCrLf)
        ' With no records the table is left out completely, and the empty-state text comes solely
        ' from the upper pager branch.
        If BookingClients_list.TotalRecs > 0 Then
            __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
            ' Custom inner HTML for the table is placed before the header, inside the table
            ' element.
            __w.Write(BookingClients.TableCustomInnerHtml)
            __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
            ' List options are rendered before the header so that the left and right option
            ' columns exist on both sides of the column headers.
            BookingClients_list.RenderListOptions()
            BookingClients_list.ListOptions.Render("header", "left")
            If BookingClients.ClientMail.Visible Then
                ' An empty sort URL means the column cannot be sorted, so only its caption is
                ' shown. Otherwise the caption sits in a clickable block that calls ew_Sort with
                ' that URL.
                If BookingClients.SortUrl(BookingClients.ClientMail) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(BookingClients.ClientMail.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(BookingClients.SortUrl(BookingClients.ClientMail))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(BookingClients.ClientMail.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    ' An arrow image shows the current direction. Any Sort value other than ASC or
                    ' DESC shows no arrow.
                    If BookingClients.ClientMail.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf BookingClients.ClientMail.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            BookingClients_list.ListOptions.Render("header", "right")
            __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
            ' StopRec is the one-based index of the last record to render. Exporting all records
            ' renders through TotalRecs regardless of page size.
            If BookingClients.ExportAll AndAlso ew_NotEmpty(BookingClients.Export) Then
                BookingClients_list.StopRec = BookingClients_list.TotalRecs
            Else
                ' Example: StartRec 21, DisplayRecs 20 and TotalRecs 55 give 21+20-1 = 40, which
                ' is below 55, so StopRec is 40. With TotalRecs 35, StopRec becomes 35.
                If BookingClients_list.TotalRecs > BookingClients_list.StartRec + BookingClients_list.DisplayRecs - 1 Then
                    BookingClients_list.StopRec = BookingClients_list.StartRec + BookingClients_list.DisplayRecs - 1
                Else
                    BookingClients_list.StopRec = BookingClients_list.TotalRecs
                End If
            End If
            Dim eof As Boolean
            Dim i As Integer
            ' The reader is forward-only, so the rows before the page are skipped by reading
            ' StartRec-1 of them, and RecCnt counts each one that was actually read.
            If BookingClients_list.Recordset IsNot Nothing AndAlso BookingClients_list.Recordset.HasRows Then
                For i = 1 To BookingClients_list.StartRec - 1
                    If BookingClients_list.Recordset.Read() Then
                        BookingClients_list.RecCnt += 1
                    End If
                Next
            ElseIf Not BookingClients.AllowAddDeleteRow AndAlso BookingClients_list.StopRec = 0 Then
                BookingClients_list.StopRec = BookingClients.GridAddRowCount
            End If
            ' An aggregate-init render pass runs once before the data rows, resetting row
            ' attributes first.
            BookingClients.RowType = EW_ROWTYPE_AGGREGATEINIT
            BookingClients.ResetAttrs()
            BookingClients_list.RenderRow()
            ' RowCnt numbers only the rendered rows on this page, starting from 1. It feeds the
            ' per-row anchor names.
            BookingClients_list.RowCnt = 0
            eof = False
            ' The loop ends by count rather than by end of data: RecCnt goes up once per pass
            ' until it reaches StopRec.
            While BookingClients_list.RecCnt < BookingClients_list.StopRec
                ' Once Read returns False, eof stays True and no further reads happen. During
                ' gridadd no reads happen at all.
                If BookingClients.CurrentAction <> "gridadd" AndAlso Not eof Then eof = Not BookingClients_list.Recordset.Read()
                BookingClients_list.RecCnt += 1
                ' Rows whose running count is still below StartRec are counted but not written.
                If BookingClients_list.RecCnt >= BookingClients_list.StartRec Then
                    BookingClients_list.RowCnt += 1
                    ' KeyCount is the row index converted to an integer, set for each rendered
                    ' row.
                    BookingClients_list.KeyCount = ew_ConvertToInt(BookingClients_list.RowIndex)
                    BookingClients.ResetAttrs()
                    BookingClients.CssClass = ""
                    ' In gridadd mode no values are loaded from the recordset. In every other mode
                    ' the current reader row fills the field values before rendering.
                    If BookingClients.CurrentAction = "gridadd" Then
                    Else
                        BookingClients_list.LoadRowValues(BookingClients_list.Recordset)
                    End If
                    BookingClients.RowType = EW_ROWTYPE_VIEW
                    ' Every data row gets client handlers for hover highlighting and click
                    ' selection, which match the data-row classes declared on the table.
                    ew_SetAttr(BookingClients.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                    BookingClients_list.RenderRow()
                    ' RenderRow has to run before the list options are rendered, so that the
                    ' options use this row's loaded values and row type.
                    BookingClients_list.RenderListOptions()
                    __w.Write(vbCrLf & vbTab & "<tr")
                    __w.Write(BookingClients.RowAttributes)
                    __w.Write(">" & vbCrLf)
                    BookingClients_list.ListOptions.Render("body", "left")
                    If BookingClients.ClientMail.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(BookingClients.ClientMail.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(BookingClients.ClientMail.ViewAttributes)
                        __w.Write(">" & vbCrLf)
                        ' The value is wrapped in a link only when link attributes are set.
                        ' Otherwise it is written as plain view text.
                        If ew_NotEmpty(BookingClients.ClientMail.LinkAttributes) Then
                            __w.Write(vbCrLf & "<a")
                            __w.Write(BookingClients.ClientMail.LinkAttributes)
                            __w.Write(">")
                            __w.Write(BookingClients.ClientMail.ListViewValue)
                            __w.Write("</a>" & vbCrLf)
                        Else
                            __w.Write(BookingClients.ClientMail.ListViewValue)
                            __w.Write(vbCrLf)
                        End If
                        __w.Write(vbCrLf & "</div>" & vbCrLf & "<a name=""")
                        ' An anchor named PageObjName_row_N, where N is RowCnt, marks each
                        ' rendered row within the cell. For example, the third row on any page
                        ' gets the suffix _row_3.
                        __w.Write(BookingClients_list.PageObjName & "_row_" & BookingClients_list.RowCnt)
                        __w.Write(""" id=""")
                        __w.Write(BookingClients_list.PageObjName & "_row_" & BookingClients_list.RowCnt)
                        __w.Write("""></a></td>" & vbCrLf & vbTab)
                    End If
                    BookingClients_list.ListOptions.Render("body", "right")
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                End If
            End While
            __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
        End If
        __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
        ' The reader is closed and disposed once the grid is written. The lower panel that follows
        ' uses only the pager and counts already computed.
        If BookingClients_list.Recordset IsNot Nothing Then
            BookingClients_list.Recordset.Close()
            BookingClients_list.Recordset.Dispose()
        End If
        ' The lower panel appears only when records exist and the page is in interactive mode. It
        ' repeats the upper pager, the page-size selector and the add link.
        If BookingClients_list.TotalRecs > 0 Then
            If ew_Empty(BookingClients.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                If BookingClients.CurrentAction <> "gridadd" AndAlso BookingClients.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' At this point the pager usually already exists from the upper panel, unless
                    ' that panel was skipped because of gridadd or gridedit.
                    If BookingClients_list.Pager Is Nothing Then BookingClients_list.Pager = New cPrevNextPager(BookingClients_list.StartRec, BookingClients_list.DisplayRecs, BookingClients_list.TotalRecs)
                    If BookingClients_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        If BookingClients_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(BookingClients_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(BookingClients_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If BookingClients_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(BookingClients_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(BookingClients_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(BookingClients_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If BookingClients_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(BookingClients_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(BookingClients_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If BookingClients_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(BookingClients_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(BookingClients_list.Pager.LastButton.Start)
                            __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(BookingClients_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        __w.Write(BookingClients_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(BookingClients_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(BookingClients_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        If Security.CanList Then
                            If BookingClients_list.SearchWhere = "0=101" Then
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("EnterSearchCriteria"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoRecord"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoPermission"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    End If
                    __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    If BookingClients_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""BookingClients"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        If BookingClients_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If BookingClients_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If BookingClients_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                ' The add link below the grid follows the same add-rights check as the one above
                ' it.
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                    __w.Write(BookingClients_list.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("AddLink"))
                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
        End If
        ' The outer ewGrid table opened before the upper panel is closed here, after both panels.
        __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
        ' The page footer is written on every render, in export mode too.
        BookingClients_list.ShowPageFooter()
        ' The placeholder startup script is emitted only in interactive mode.
        If ew_Empty(BookingClients.Export) Then __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Sets the UTF-8 code page and the master page, applies culture, and registers
    ''' __BuildControlContent as the template for the master page's Content placeholder.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As BookingClientslist)
        __ctrl.CodePage = 65001
        __ctrl.MasterPageFile = "masterpage.master"
        Me.InitializeCulture()
        ' The placeholder name "Content" must match a content placeholder in masterpage.master for
        ' this output to appear.
        Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs base initialisation first, then points the page at the shared string resource before
    ''' building the tree, so WriteUTF8ResourceString in __RenderContent has data to read.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Attaching the dependencies taken from the shared list ties this instance's cache
        ' validity to the six listed files.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    ''' <summary>
    ''' Returns a fixed integer as the hash for this page type.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -781297569
    End Function

    ''' <summary>
    ''' Request handling is passed unchanged to the base page.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
