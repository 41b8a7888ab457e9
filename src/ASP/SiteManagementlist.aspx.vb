' Renders the SiteManagement list page. The page uses a master page, and one render method writes
' the HTML for its single content region straight to the response. The first construction reads
' the shared string resource and file dependencies. FrameworkInitialize then attaches them and
' builds the control tree, and the tree's content template installs __RenderContent as the render
' delegate. While rendering, state passes between the SiteManagement table object and the
' SiteManagement_list page object: the recordset is loaded, the start and stop record numbers are
' settled, rows before the start are skipped, and each row on the page is loaded, rendered and
' written. The upper and lower pager panels share one pager object, and scripts and pagers are
' left out whenever an export mode is set.
Namespace ASP
    ''' <summary>
    ''' Page class for the "~/Admin/SiteManagementlist.aspx" virtual path. It derives from the
    ''' SiteManagementlist class, whose members SiteManagement, SiteManagement_list, Language and
    ''' Security it reads while rendering.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class SiteManagementlist
        Inherits Global.SiteManagementlist

        ''' <summary>
        ''' Becomes True once the two shared fields below are filled, so later instances skip that
        ''' setup. Nothing in this class resets it.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' String resource read by the first instance and passed to SetStringResourcePointer in
        ''' FrameworkInitialize. Every WriteUTF8ResourceString call in __RenderContent reads a chunk
        ''' of it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the dependency path list, built once and added to every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the virtual path, fills the shared fields on the first construction only, then sets
        ''' the script timeout. The shared fields must be filled before FrameworkInitialize runs,
        ''' because it reads both of them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Admin/SiteManagementlist.aspx"
            ' The check runs on every construction, but its body runs only until __initialized is
            ' set, because shared fields live for the whole application domain.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Holds six paths, indices 0 to 5: the page, its menu user control and the master
                ' page with their code files, and the page's own code file.
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/SiteManagementlist.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/SiteManagementlist.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after both the resource and the dependencies are stored, so a later
                ' instance never sees one filled without the other.
                __initialized = True
            End If
            ' HttpServerUtility.ScriptTimeout is measured in seconds, so this sets a very long
            ' limit. It is applied on every construction, not only the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Called through the compiled template registered for the "Content" region. It adds no
        ''' child controls; it only routes that control's rendering to __RenderContent.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(__ctrl As System.Web.UI.Control)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the page body into the content region, and the order of steps matters. The
        ''' recordset and start record are fixed before either pager is drawn, and StopRec is fixed
        ''' before rows are read. The reader is closed after the grid and before the lower pager,
        ''' and the footer comes last. Pager panels and script chunks are written only when Export
        ''' is empty, so exported output holds the title, messages and grid.
        ''' </summary>
        Private Sub __RenderContent(__w As System.Web.UI.HtmlTextWriter, parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf)
            ' An empty Export means the normal browser view. Only then are the validation flag and
            ' the surrounding script resource chunks written.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(SiteManagement.Export) Then
                ' Writes a chunk of the shared string resource by offset and length. This chunk,
                ' the literal line after it and the next chunk appear only in the normal view.
                Me.WriteUTF8ResourceString(__w, 23952, 565, True)
                ' The written script line sets ValidateRequired on the client-side
                ' SiteManagement_list object. The trailing remark is part of the output text.
                __w.Write(vbCrLf & "SiteManagement_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 24517, 432, True)
            End If
            If Not AspNetMaker9_Travel_System_Centralized.ew_Empty(SiteManagement.Export) AndAlso SiteManagement.Export = "print" Then
            End If
            ' The recordset is loaded first because TotalRecs is read on the next lines and the
            ' row loop later reads from this same reader.
            SiteManagement_list.Recordset = SiteManagement_list.LoadRecordset()
            ' 1 is the start record that stands whenever SetUpStartRec is not called two lines
            ' below.
            SiteManagement_list.StartRec = 1
            ' A DisplayRecs of zero or less means one page holds every record. For example,
            ' DisplayRecs 0 with TotalRecs 37 gives 37 rows per page.
            If SiteManagement_list.DisplayRecs <= 0 Then SiteManagement_list.DisplayRecs = SiteManagement_list.TotalRecs
            ' SetUpStartRec is skipped only when ExportAll is on and an export is in progress.
            ' That keeps StartRec at 1 for a full export, which matches StopRec = TotalRecs set
            ' before the row loop.
            If Not SiteManagement.ExportAll OrElse Not AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(SiteManagement.Export) Then SiteManagement_list.SetUpStartRec()
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(SiteManagement.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            ' Export links are rendered beside the table caption, inside the title paragraph.
            SiteManagement_list.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            SiteManagement_list.ShowPageHeader()
            SiteManagement_list.ShowMessage()
            ' Opens the outer grid table. Its closing tags are written after the lower pager
            ' panel, near the end of this method.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            ' Upper panel, normal view only. Its divs are always opened and closed, even when the
            ' pager form inside is left out.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(SiteManagement.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' No pager form is drawn while a grid add or grid edit is in progress, in either
                ' panel.
                If SiteManagement.CurrentAction <> "gridadd" AndAlso SiteManagement.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' The pager is created on first use from the current StartRec, DisplayRecs and
                    ' TotalRecs, so it must come after StartRec is final. The lower panel checks
                    ' the same field, so the two panels share one pager.
                    If SiteManagement_list.Pager Is Nothing Then SiteManagement_list.Pager = New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(SiteManagement_list.StartRec, SiteManagement_list.DisplayRecs, SiteManagement_list.TotalRecs)
                    ' With records, the pager shows first, previous, page-number, next and last
                    ' controls plus a "Record x To y Of n" line. With none, a message explains why
                    ' the grid is empty.
                    If SiteManagement_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' An enabled button is a link to PageUrl with a start parameter equal to
                        ' that button's first record, and a disabled one is a plain greyed image.
                        ' PageUrl is written directly before "start=", so it must already end with
                        ' the query-string separator.
                        If SiteManagement_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(SiteManagement_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(SiteManagement_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If SiteManagement_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(SiteManagement_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(SiteManagement_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' The current page number goes into a text box named pageno inside the
                        ' pager form, so it is sent whenever that form is submitted.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(SiteManagement_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If SiteManagement_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(SiteManagement_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(SiteManagement_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If SiteManagement_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(SiteManagement_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(SiteManagement_list.Pager.LastButton.Start)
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
                        ' PageCount comes from the pager that was built from StartRec, DisplayRecs
                        ' and TotalRecs.
                        __w.Write(SiteManagement_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        ' FromIndex and ToIndex are the first and last record numbers of the
                        ' current page as the pager computed them, not the StartRec and StopRec
                        ' fields.
                        __w.Write(SiteManagement_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(SiteManagement_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(SiteManagement_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        ' Without list permission, the NoPermission phrase is shown. With it, a
                        ' SearchWhere of exactly "0=101" selects the EnterSearchCriteria prompt,
                        ' and any other value gives NoRecord.
                        If Security.CanList Then
                            If SiteManagement_list.SearchWhere = "0=101" Then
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
                    ' The records-per-page list is shown only when there are records.
                    If SiteManagement_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        ' The hidden t field carries the table name with the pager form. That form
                        ' has no method attribute, so the browser sends it as a GET request.
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""SiteManagement"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        ' Changing the selection submits the pager form at once, sending
                        ' RecPerPage together with t and pageno.
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        ' An option is marked selected only when DisplayRecs equals its value
                        ' exactly. For example, DisplayRecs 37 from the show-all rule marks none,
                        ' so the browser shows the first option, 20.
                        If SiteManagement_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If SiteManagement_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If SiteManagement_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                ' An empty div follows the pager form, then the panel's div is closed. The lower
                ' panel ends the same way.
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' Main grid form, posted back to the page. It wraps the middle panel whether or not
            ' records exist.
            __w.Write(vbCrLf & "<form name=""fSiteManagementlist"" id=""fSiteManagementlist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""SiteManagement"" />" & vbCrLf & "<div id=""gmp_SiteManagement"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' With no records, the form is written with an empty middle panel and no table, header
            ' or rows.
            If SiteManagement_list.TotalRecs > 0 Then
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                ' TableCustomInnerHtml is written as-is right after the table tag, before the
                ' header.
                __w.Write(SiteManagement.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' List options are rendered before the header row so that ListOptions holds header
                ' cells for its left and right sides. They are rendered again for each row, after
                ' that row's RenderRow.
                SiteManagement_list.RenderListOptions()
                SiteManagement_list.ListOptions.Render("header", "left")
                ' All six field headers follow the same rule. A hidden field gets no cell, an
                ' empty SortUrl gives a plain caption, and otherwise the caption sits in a
                ' clickable block that calls ew_Sort with that URL on mouse-down.
                If SiteManagement.TitleAR.Visible Then
                    If SiteManagement.SortUrl(SiteManagement.TitleAR) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(SiteManagement.TitleAR.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(SiteManagement.SortUrl(SiteManagement.TitleAR))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(SiteManagement.TitleAR.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        ' Only "ASC" and "DESC" show an arrow. Any other Sort value, including
                        ' empty, leaves the 10-pixel cell blank.
                        If SiteManagement.TitleAR.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf SiteManagement.TitleAR.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If SiteManagement.TitleEN.Visible Then
                    If SiteManagement.SortUrl(SiteManagement.TitleEN) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(SiteManagement.TitleEN.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(SiteManagement.SortUrl(SiteManagement.TitleEN))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(SiteManagement.TitleEN.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If SiteManagement.TitleEN.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf SiteManagement.TitleEN.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If SiteManagement.SortAR.Visible Then
                    If SiteManagement.SortUrl(SiteManagement.SortAR) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(SiteManagement.SortAR.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(SiteManagement.SortUrl(SiteManagement.SortAR))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(SiteManagement.SortAR.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If SiteManagement.SortAR.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf SiteManagement.SortAR.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If SiteManagement.SortEN.Visible Then
                    If SiteManagement.SortUrl(SiteManagement.SortEN) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(SiteManagement.SortEN.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(SiteManagement.SortUrl(SiteManagement.SortEN))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(SiteManagement.SortEN.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If SiteManagement.SortEN.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf SiteManagement.SortEN.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If SiteManagement.ViewsAR.Visible Then
                    If SiteManagement.SortUrl(SiteManagement.ViewsAR) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(SiteManagement.ViewsAR.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(SiteManagement.SortUrl(SiteManagement.ViewsAR))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(SiteManagement.ViewsAR.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If SiteManagement.ViewsAR.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf SiteManagement.ViewsAR.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If SiteManagement.ViewsEN.Visible Then
                    If SiteManagement.SortUrl(SiteManagement.ViewsEN) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(SiteManagement.ViewsEN.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(SiteManagement.SortUrl(SiteManagement.ViewsEN))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(SiteManagement.ViewsEN.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If SiteManagement.ViewsEN.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf SiteManagement.ViewsEN.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Right-side list option header cells close the header row, mirroring the
                ' left-side call made before the field headers.
                SiteManagement_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' StopRec is the last record number to render. A full export ends at TotalRecs;
                ' otherwise the page ends at StartRec + DisplayRecs - 1, capped at TotalRecs. For
                ' example, with StartRec 21 and DisplayRecs 20, TotalRecs 45 gives 40 and
                ' TotalRecs 35 gives 35.
                If SiteManagement.ExportAll AndAlso AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(SiteManagement.Export) Then
                    SiteManagement_list.StopRec = SiteManagement_list.TotalRecs
                Else
                    If SiteManagement_list.TotalRecs > SiteManagement_list.StartRec + SiteManagement_list.DisplayRecs - 1 Then
                        SiteManagement_list.StopRec = SiteManagement_list.StartRec + SiteManagement_list.DisplayRecs - 1
                    Else
                        SiteManagement_list.StopRec = SiteManagement_list.TotalRecs
                    End If
                End If
                Dim eof As Boolean
                ' The reader only moves forward, so the rows before StartRec are read and
                ' discarded, each successful read adding one to RecCnt. For example, StartRec 21
                ' reads up to 20 rows. A failed read adds nothing, but the loop still runs its
                ' full count.
                If SiteManagement_list.Recordset IsNot Nothing AndAlso SiteManagement_list.Recordset.HasRows Then
                    For i As Integer = 1 To SiteManagement_list.StartRec - 1
                        If SiteManagement_list.Recordset.Read() Then
                            SiteManagement_list.RecCnt += 1
                        End If
                    Next
                ElseIf Not SiteManagement.AllowAddDeleteRow AndAlso SiteManagement_list.StopRec = 0 Then
                    SiteManagement_list.StopRec = SiteManagement.GridAddRowCount
                End If
                ' After attributes are cleared, RenderRow is called once with the aggregate-init
                ' row type, before any data row is handled.
                SiteManagement.RowType = EW_ROWTYPE_AGGREGATEINIT
                SiteManagement.ResetAttrs()
                SiteManagement_list.RenderRow()
                ' RowCnt counts rows rendered on this page starting from 1 and names each row's
                ' anchor. RecCnt counts records from the start of the recordset.
                SiteManagement_list.RowCnt = 0
                eof = False
                ' Runs until RecCnt reaches StopRec. Continuing the example, RecCnt 20 after
                ' skipping and StopRec 40 render records 21 to 40 as RowCnt 1 to 20.
                While SiteManagement_list.RecCnt < SiteManagement_list.StopRec
                    ' Rows are read only outside grid-add mode. Once Read returns False, eof stays
                    ' True and Read is not called again, while RecCnt still climbs to StopRec.
                    If SiteManagement.CurrentAction <> "gridadd" AndAlso Not eof Then eof = Not SiteManagement_list.Recordset.Read()
                    SiteManagement_list.RecCnt += 1
                    ' Records numbered below StartRec are counted but not rendered. This covers
                    ' any that the skip loop did not read.
                    If SiteManagement_list.RecCnt >= SiteManagement_list.StartRec Then
                        SiteManagement_list.RowCnt += 1
                        SiteManagement_list.KeyCount = AspNetMaker9_Travel_System_Centralized.ew_ConvertToInt(SiteManagement_list.RowIndex)
                        ' Attributes and the CSS class are reset for each row so nothing set for
                        ' the previous row carries over.
                        SiteManagement.ResetAttrs()
                        SiteManagement.CssClass = ""
                        If SiteManagement.CurrentAction = "gridadd" Then
                        Else
                            SiteManagement_list.LoadRowValues(SiteManagement_list.Recordset)
                        End If
                        SiteManagement.RowType = EW_ROWTYPE_VIEW
                        ' Mouse-over, mouse-out and click handlers are added to the row attributes
                        ' before RenderRow. RowAttributes, written into the tr tag below, is read
                        ' after that call.
                        AspNetMaker9_Travel_System_Centralized.ew_SetAttr(SiteManagement.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                        ' RenderRow runs after LoadRowValues and after the row type is set to
                        ' view, so the field values and attributes written below belong to this
                        ' record.
                        SiteManagement_list.RenderRow()
                        SiteManagement_list.RenderListOptions()
                        __w.Write(vbCrLf & vbTab & "<tr")
                        __w.Write(SiteManagement.RowAttributes)
                        __w.Write(">" & vbCrLf)
                        SiteManagement_list.ListOptions.Render("body", "left")
                        If SiteManagement.TitleAR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(SiteManagement.TitleAR.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(SiteManagement.TitleAR.ViewAttributes)
                            __w.Write(">")
                            __w.Write(SiteManagement.TitleAR.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<a name=""")
                            ' The anchor is named from PageObjName, "_row_" and RowCnt; for
                            ' example, the third row on the page gets the suffix "_row_3". It is
                            ' written only inside the TitleAR cell, so a hidden TitleAR means no
                            ' row anchors.
                            __w.Write(SiteManagement_list.PageObjName & "_row_" & SiteManagement_list.RowCnt)
                            __w.Write(""" id=""")
                            __w.Write(SiteManagement_list.PageObjName & "_row_" & SiteManagement_list.RowCnt)
                            __w.Write("""></a></td>" & vbCrLf & vbTab)
                        End If
                        ' The other visible fields are written like TitleAR, with cell and view
                        ' attributes around ListViewValue, but without an anchor.
                        If SiteManagement.TitleEN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(SiteManagement.TitleEN.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(SiteManagement.TitleEN.ViewAttributes)
                            __w.Write(">")
                            __w.Write(SiteManagement.TitleEN.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If SiteManagement.SortAR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(SiteManagement.SortAR.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(SiteManagement.SortAR.ViewAttributes)
                            __w.Write(">")
                            __w.Write(SiteManagement.SortAR.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If SiteManagement.SortEN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(SiteManagement.SortEN.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(SiteManagement.SortEN.ViewAttributes)
                            __w.Write(">")
                            __w.Write(SiteManagement.SortEN.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If SiteManagement.ViewsAR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(SiteManagement.ViewsAR.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(SiteManagement.ViewsAR.ViewAttributes)
                            __w.Write(">")
                            __w.Write(SiteManagement.ViewsAR.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If SiteManagement.ViewsEN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(SiteManagement.ViewsEN.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(SiteManagement.ViewsEN.ViewAttributes)
                            __w.Write(">")
                            __w.Write(SiteManagement.ViewsEN.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        SiteManagement_list.ListOptions.Render("body", "right")
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                    End If
                End While
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The reader is closed and disposed once the grid is written. The lower pager after
            ' this point reads only the pager's counts, never the recordset.
            If SiteManagement_list.Recordset IsNot Nothing Then
                SiteManagement_list.Recordset.Close()
                SiteManagement_list.Recordset.Dispose()
            End If
            ' Unlike the upper panel, the lower pager panel is written only when there are
            ' records, and only in the normal view.
            If SiteManagement_list.TotalRecs > 0 Then
                If AspNetMaker9_Travel_System_Centralized.ew_Empty(SiteManagement.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    If SiteManagement.CurrentAction <> "gridadd" AndAlso SiteManagement.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' Reuses the pager built for the upper panel when one exists, so both
                        ' panels show the same page and record numbers.
                        If SiteManagement_list.Pager Is Nothing Then SiteManagement_list.Pager = New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(SiteManagement_list.StartRec, SiteManagement_list.DisplayRecs, SiteManagement_list.TotalRecs)
                        If SiteManagement_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            If SiteManagement_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(SiteManagement_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(SiteManagement_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            If SiteManagement_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(SiteManagement_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(SiteManagement_list.Pager.PrevButton.Start)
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
                            __w.Write(SiteManagement_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            If SiteManagement_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(SiteManagement_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(SiteManagement_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            If SiteManagement_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(SiteManagement_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(SiteManagement_list.Pager.LastButton.Start)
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
                            __w.Write(SiteManagement_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(SiteManagement_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(SiteManagement_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(SiteManagement_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            If Security.CanList Then
                                If SiteManagement_list.SearchWhere = "0=101" Then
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
                        If SiteManagement_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""SiteManagement"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            If SiteManagement_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If SiteManagement_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If SiteManagement_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' Closes the outer grid table that was opened before the upper panel.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            If SiteManagement.Export = "" AndAlso SiteManagement.CurrentAction = "" Then
            End If
            ' The footer is written after the grid and both pagers.
            SiteManagement_list.ShowPageFooter()
            ' Last resource chunk, written after the footer and only in the normal view, matching
            ' the chunks written at the top.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(SiteManagement.Export) Then Me.WriteUTF8ResourceString(__w, 24949, 475, True)
        End Sub

        ''' <summary>
        ''' Builds the control tree. It sets the code page to 65001 (UTF-8), names the master page,
        ''' and calls InitializeCulture before the content template is registered. The "Content"
        ''' template's build method is __BuildControlContent, which installs the render delegate.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As SiteManagementlist)
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' A line-break literal is the only child parsed directly onto the page. The visible
            ' body comes through the content template.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' Runs the base setup, then points the page at the shared string resource so the chunk
        ''' writes in __RenderContent can find it. It then builds the control tree and adds the
        ''' shared file dependencies. It relies on the constructor having already filled both shared
        ''' fields.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed value for this page type.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -106312927
        End Function

        ''' <summary>
        ''' Hands the request to the base page, whose processing runs FrameworkInitialize and later
        ''' renders the content through the installed delegate.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
