' Renders the admin list page for company terms dictionary entries. The output is a content
' section inside masterpage.master: a pageable, sortable HTML grid of the CompanyTermsID,
' LanguageID and Terms columns that can switch into multi-row add or edit forms. The constructor
' loads a shared string resource and dependency list once, and FrameworkInitialize then attaches
' both to each instance and builds the control tree. __BuildControlTree registers
' __BuildControlContent as the template for the Content placeholder, and that method adds the
' CompanyTermsmaster control and hands all output to __RenderContent. __RenderContent writes
' markup directly from CompanyTermsDictionary and CompanyTermsDictionary_list. It also changes
' their paging and row counters as it goes, so later blocks depend on earlier ones.
Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.UI

Namespace ASP

    ''' <summary>
    ''' Derives from the code-behind class Global.CompanyTermsDictionarylist. All markup is written
    ''' here, while data, paging state, permissions and phrases come from objects the render method
    ''' reads by name, such as CompanyTermsDictionary_list, Security and Language.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CompanyTermsDictionarylist
        Inherits Global.CompanyTermsDictionarylist

        ''' <summary>
        ''' Shared by every instance in the application domain. It is False until a constructor run
        ''' has loaded the resource and dependency list, then True so later instances skip that
        ''' work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Handle to the page's string resource, read once through ReadStringResource.
        ''' FrameworkInitialize passes it to SetStringResourcePointer so that
        ''' WriteUTF8ResourceString can copy static markup slices from it during rendering.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the eight dependency paths. It is built once in the constructor and
        ''' attached to every instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, outside the one-time block, so the page has its app-relative
            ' path even when the shared state was already initialized by an earlier instance.
            Me.AppRelativeVirtualPath = "~/Admin/CompanyTermsDictionarylist.aspx"
            ' One-time setup guarded by the shared flag. The flag is set last, so if
            ' ReadStringResource or GetWrappedFileDependencies throws, it stays False and the next
            ' construction tries the whole block again.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(7) gives upper bound 7, that is eight slots indexed 0 to 7.
                ' They are filled with the page, the menu control, the master page, the
                ' CompanyTermsmaster control and their code files; adding a path means raising the
                ' bound as well.
                Dim dependencies(7) As String
                dependencies(0) = "~/Admin/CompanyTermsDictionarylist.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/CompanyTermsDictionarylist.aspx.vb"
                dependencies(6) = "~/Admin/CompanyTermsmaster.ascx"
                dependencies(7) = "~/Admin/CompanyTermsmaster.ascx.vb"
                ' The plain path array is not kept; only the wrapped result is stored in the
                ' shared field for FrameworkInitialize to use.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Runs on every construction, not only the first. Server.ScriptTimeout counts seconds,
            ' so every request served by an instance of this page gets this value as its execution
            ' limit.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Creates the CompanyTermsmaster user control and stores it in MasterTable_CompanyTerms so
        ''' other page code can reach it. It binds the control to this page with
        ''' InitializeAsUserControl and gives it a fixed ID; the only caller is
        ''' __BuildControlContent.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlMasterTable_CompanyTerms() As CompanyTermsmaster
            Dim masterControl As New CompanyTermsmaster()
            MasterTable_CompanyTerms = masterControl
            masterControl.InitializeAsUserControl(Me.Page)
            ' A fixed ID keeps the control's naming stable across requests, so any posted values
            ' or lookups by ID match from one request to the next.
            masterControl.ID = "MasterTable_CompanyTerms"
            Return masterControl
        End Function

        ''' <summary>
        ''' Builds the Content template. It adds the master control as the container's only parsed
        ''' child, then installs __RenderContent as the container's render delegate, so the
        ''' container's output comes from __RenderContent rather than from rendering its children
        ''' one after another.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(__ctrl As Control)
            Dim masterControl As CompanyTermsmaster = __BuildControlMasterTable_CompanyTerms()
            Dim parser As IParserAccessor = __ctrl
            ' Being the only child added, the master control sits at Controls(0). __RenderContent
            ' relies on that index when it writes the master record block.
            parser.AddParsedSubObject(masterControl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the content area in this order: client script, the optional master record header,
        ''' title and export options, header and messages, the upper pager and links, the grid form
        ''' with header, data rows and (in grid modes) a template row, hidden grid fields, the lower
        ''' pager and links, then the footer. It changes StartRec, StopRec, RecCnt, RowCnt, RowIndex
        ''' and KeyCount while writing, so moving a block changes what later blocks see.
        ''' parameterContainer is the template container whose first child is the master control.
        ''' </summary>
        Private Sub __RenderContent(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf)
            ' Validation script and the static blocks around it are written only when Export is
            ' empty, which is normal display. Any export value, including print, leaves them out.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.Export) Then
                ' Each WriteUTF8ResourceString call copies a slice of static page markup from the
                ' shared string resource, given by offset and length. The LanguageID caption and
                ' the validation line are spliced between slices, so these writes must keep their
                ' order.
                Me.WriteUTF8ResourceString(__w, 3119, 1207, True)
                ' The caption goes through ew_JsEncode2 because it is placed inside script text
                ' rather than HTML, so quotes or line breaks in a caption cannot end the script
                ' string early.
                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyTermsDictionary.LanguageID.FldCaption))
                Me.WriteUTF8ResourceString(__w, 4326, 1446, True)
                __w.Write(vbCrLf & "CompanyTermsDictionary_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 5772, 1312, True)
            End If
            ' The master record header is shown for normal display and for Export equal to print,
            ' and skipped for any other export value.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.Export) OrElse CompanyTermsDictionary.Export = "print" Then
                ' The global return URL is reset to the parent list on every render, before it is
                ' used, so the back link below never uses a value left by earlier code.
                AspNetMaker9_Travel_System_Centralized.gsMasterReturnUrl = "CompanyTermslist.aspx"
                ' The header needs both an active DbMasterFilter and CompanyTerms as the current
                ' master table, and then also MasterRecordExists. If any check fails, the grid is
                ' drawn without a master section.
                If CompanyTermsDictionary_list.DbMasterFilter <> "" AndAlso CompanyTermsDictionary.CurrentMasterTable = "CompanyTerms" Then
                    If CompanyTermsDictionary_list.MasterRecordExists Then
                        ' When the current master table also equals this table's TableVar, the
                        ' return URL gains a showmaster parameter, for example
                        ' CompanyTermslist.aspx becomes CompanyTermslist.aspx?showmaster=.
                        If CompanyTermsDictionary.CurrentMasterTable = CompanyTermsDictionary.TableVar Then AspNetMaker9_Travel_System_Centralized.gsMasterReturnUrl &= "?showmaster="
                        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
                        __w.Write(Language.Phrase("MasterRecord"))
                        __w.Write(CompanyTerms.TableCaption)
                        __w.Write(vbCrLf & "&nbsp;&nbsp;")
                        ' Export options go in the master header when it is shown. The title below
                        ' writes them only when CurrentMasterTable is empty, so they appear at
                        ' most once.
                        CompanyTermsDictionary_list.ExportOptions.Render("body")
                        __w.Write(vbCrLf & "</p>" & vbCrLf)
                        ' The back link is left out of printed output; it is written only for
                        ' normal display.
                        If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.Export) Then
                            __w.Write(vbCrLf & "<p class=""aspnetmaker""><a href=""")
                            __w.Write(AspNetMaker9_Travel_System_Centralized.gsMasterReturnUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("BackToMasterPage"))
                            __w.Write("</a></p>" & vbCrLf)
                        End If
                        ' Renders the CompanyTermsmaster control added in __BuildControlContent.
                        ' Because a render delegate replaces automatic child rendering, this
                        ' explicit call is the only place the control's output appears.
                        parameterContainer.Controls(0).RenderControl(__w)
                        __w.Write(vbCrLf)
                    End If
                End If
            End If
            ' Grid add uses no recordset and shows GridAddRowCount blank rows, so total, display
            ' and stop counts all equal that number. For example, a count of 5 gives StartRec 1,
            ' StopRec 5, and rows indexed 1 to 5.
            If CompanyTermsDictionary.CurrentAction = "gridadd" Then
                CompanyTermsDictionary_list.StartRec = 1
                CompanyTermsDictionary_list.DisplayRecs = CompanyTermsDictionary.GridAddRowCount
                CompanyTermsDictionary_list.TotalRecs = CompanyTermsDictionary_list.DisplayRecs
                CompanyTermsDictionary_list.StopRec = CompanyTermsDictionary_list.DisplayRecs
            Else
                ' Every other action reads rows from LoadRecordset. The recordset stays open
                ' through the row loop and is closed after the grid form is written.
                CompanyTermsDictionary_list.Recordset = CompanyTermsDictionary_list.LoadRecordset()
                CompanyTermsDictionary_list.StartRec = 1
                ' A DisplayRecs of zero or less means show everything on one page. For example, 45
                ' records give DisplayRecs 45, and then none of the 20, 50 or 100 options in the
                ' records-per-page list is marked selected.
                If CompanyTermsDictionary_list.DisplayRecs <= 0 Then CompanyTermsDictionary_list.DisplayRecs = CompanyTermsDictionary_list.TotalRecs
                ' SetUpStartRec may move StartRec off 1 for paging. It is skipped when exporting
                ' all records, so the export begins at the first record.
                If Not (CompanyTermsDictionary.ExportAll AndAlso AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary.Export)) Then CompanyTermsDictionary_list.SetUpStartRec()
            End If
            ' The title combines the TblTypeTABLE phrase with the table caption, and nowrap keeps
            ' the caption and export options on one line.
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyTermsDictionary.TableCaption)
            __w.Write(vbCrLf)
            ' Export options appear here only when no master table is set. The master header shows
            ' them in the other case, so they are never written twice.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.CurrentMasterTable) Then
                __w.Write(vbCrLf & "&nbsp;&nbsp;")
                CompanyTermsDictionary_list.ExportOptions.Render("body")
            End If
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' Page header and message output fall between the title and the grid table. Any text
            ' they produce therefore appears above the pager.
            CompanyTermsDictionary_list.ShowPageHeader()
            CompanyTermsDictionary_list.ShowMessage()
            ' The outer ewGrid table wraps the upper panel, the grid form and the lower panel. It
            ' is closed after the lower panel near the end of this method.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            ' The upper panel, with the pager and action links, is only for normal display;
            ' exports and print get the bare grid.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' The pager form is left out in grid add and grid edit modes, and only the mode's
                ' action links remain.
                If CompanyTermsDictionary.CurrentAction <> "gridadd" AndAlso CompanyTermsDictionary.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' The pager is built lazily from StartRec, DisplayRecs and TotalRecs and kept
                    ' on CompanyTermsDictionary_list, so the lower panel reuses this same object.
                    ' For example, arguments 21, 20 and 45 describe the page starting at record
                    ' 21, with up to 20 per page, out of 45.
                    If CompanyTermsDictionary_list.Pager Is Nothing Then CompanyTermsDictionary_list.Pager = New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(CompanyTermsDictionary_list.StartRec, CompanyTermsDictionary_list.DisplayRecs, CompanyTermsDictionary_list.TotalRecs)
                    ' With a positive RecordCount the navigation table is drawn; otherwise a
                    ' single message explains the empty grid.
                    If CompanyTermsDictionary_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' Each navigation button is a link only when enabled, otherwise a disabled
                        ' image with the same alt text. The link appends start= and the button's
                        ' Start directly to PageUrl, so PageUrl must already end where a query
                        ' parameter can follow.
                        If CompanyTermsDictionary_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CompanyTermsDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CompanyTermsDictionary_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        ' Same link-or-disabled-image rule for the previous-page button, using
                        ' PrevButton.Start.
                        If CompanyTermsDictionary_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CompanyTermsDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CompanyTermsDictionary_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' An editable page number field named pageno, pre-filled with CurrentPage.
                        ' It sits in the ewpagerform form together with the RecPerPage select.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(CompanyTermsDictionary_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        ' Same rule for the next-page button, using NextButton.Start.
                        If CompanyTermsDictionary_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CompanyTermsDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CompanyTermsDictionary_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        ' Same rule for the last-page button, using LastButton.Start.
                        If CompanyTermsDictionary_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CompanyTermsDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CompanyTermsDictionary_list.Pager.LastButton.Start)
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
                        ' The page count closes the navigation cell, giving text such as Page 2 Of
                        ' 3 around the input and buttons.
                        __w.Write(CompanyTermsDictionary_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        ' The record range reads as the Record phrase, FromIndex, the To phrase,
                        ' ToIndex, the Of phrase and RecordCount, for example 21 to 40 of 45.
                        ' Every word comes from Language phrases.
                        __w.Write(CompanyTermsDictionary_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(CompanyTermsDictionary_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(CompanyTermsDictionary_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        ' Message for an empty grid. Without list permission, NoPermission is
                        ' shown. With permission, a SearchWhere of exactly "0=101" selects the
                        ' EnterSearchCriteria prompt, and any other filter gives NoRecord.
                        If Security.CanList Then
                            If CompanyTermsDictionary_list.SearchWhere = "0=101" Then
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
                    ' The records-per-page chooser appears only when there are records. The hidden
                    ' t field names the table in the request that the select submits.
                    If CompanyTermsDictionary_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""CompanyTermsDictionary"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        ' Changing the select submits ewpagerform with RecPerPage. The fixed
                        ' choices are 20, 50 and 100, and an option is marked selected only when
                        ' DisplayRecs equals it exactly.
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        If CompanyTermsDictionary_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If CompanyTermsDictionary_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If CompanyTermsDictionary_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    ' Closes the pager table and the ewpagerform form opened above. The row and
                    ' form are closed even when only the empty-grid message was written.
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' Outside grid modes the links are Add and Grid Add when Security.CanAdd allows.
                ' Grid Edit is added when Security.CanEdit allows and there is at least one record
                ' to edit.
                If CompanyTermsDictionary.CurrentAction <> "gridadd" AndAlso CompanyTermsDictionary.CurrentAction <> "gridedit" Then
                    If Security.CanAdd Then
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(CompanyTermsDictionary_list.AddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("AddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(CompanyTermsDictionary_list.GridAddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("GridAddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    If Security.CanEdit Then
                        If CompanyTermsDictionary_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(CompanyTermsDictionary_list.GridEditUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("GridEditLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                    End If
                Else
                    ' In grid add there is an optional Add Blank Row link when AllowAddDeleteRow
                    ' is set, calling ew_AddGridRow. Insert submits the
                    ' fCompanyTermsDictionarylist form through ew_SubmitForm, and Cancel reloads
                    ' PageUrl with a=cancel.
                    If CompanyTermsDictionary.CurrentAction = "gridadd" Then
                        If CompanyTermsDictionary.AllowAddDeleteRow Then
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                            __w.Write(Language.Phrase("AddBlankRow"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                        ' The empty href plus a returned onclick result leaves it to ew_SubmitForm
                        ' whether the browser follows the link after submitting.
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(CompanyTermsDictionary_list, ew_GetForm('fCompanyTermsDictionarylist'));"">")
                        __w.Write(Language.Phrase("GridInsertLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(CompanyTermsDictionary_list.PageUrl)
                        __w.Write("a=cancel"">")
                        __w.Write(Language.Phrase("GridCancelLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    ' Grid edit mirrors grid add, but the blank-row link also needs
                    ' Security.CanAdd, and the submit link uses the GridSaveLink phrase.
                    If CompanyTermsDictionary.CurrentAction = "gridedit" Then
                        If CompanyTermsDictionary.AllowAddDeleteRow Then
                            If Security.CanAdd Then
                                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                                __w.Write(Language.Phrase("AddBlankRow"))
                                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                            End If
                        End If
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(CompanyTermsDictionary_list, ew_GetForm('fCompanyTermsDictionarylist'));"">")
                        __w.Write(Language.Phrase("GridSaveLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(CompanyTermsDictionary_list.PageUrl)
                        __w.Write("a=cancel"">")
                        __w.Write(Language.Phrase("GridCancelLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                End If
                ' Closes the link div and the ewGridUpperPanel div opened at the start of the
                ' upper panel.
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' The grid form posts back to this page with the hidden t naming the table. The
            ' per-row inputs below are named by RowIndex, x1_Terms for the current value and
            ' o1_Terms for the old value, for example.
            __w.Write(vbCrLf & "<form name=""fCompanyTermsDictionarylist"" id=""fCompanyTermsDictionarylist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""CompanyTermsDictionary"" />" & vbCrLf & "<div id=""gmp_CompanyTermsDictionary"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' The table is written only when TotalRecs is positive. In grid add, TotalRecs was set
            ' to GridAddRowCount, so a count of zero gives no grid at all, template row included.
            If CompanyTermsDictionary_list.TotalRecs > 0 Then
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                ' TableCustomInnerHtml is written unchanged, just inside the table tag and before
                ' the header.
                __w.Write(CompanyTermsDictionary.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' RenderListOptions runs before the header so that ListOptions can write its
                ' header cells. It runs again for each row after RenderRow.
                CompanyTermsDictionary_list.RenderListOptions()
                CompanyTermsDictionary_list.ListOptions.Render("header", "left")
                ' Column header: the plain caption when SortUrl is empty. Otherwise the header is
                ' clickable and calls ew_Sort with the sort URL, showing an up arrow for ASC, a
                ' down arrow for DESC, and nothing for any other Sort value.
                If CompanyTermsDictionary.CompanyTermsID.Visible Then
                    If CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.CompanyTermsID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CompanyTermsDictionary.CompanyTermsID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.CompanyTermsID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CompanyTermsDictionary.CompanyTermsID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CompanyTermsDictionary.CompanyTermsID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CompanyTermsDictionary.CompanyTermsID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern for the LanguageID column.
                If CompanyTermsDictionary.LanguageID.Visible Then
                    If CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.LanguageID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CompanyTermsDictionary.LanguageID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.LanguageID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CompanyTermsDictionary.LanguageID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CompanyTermsDictionary.LanguageID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CompanyTermsDictionary.LanguageID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern for the Terms column.
                If CompanyTermsDictionary.Terms.Visible Then
                    If CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.Terms) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CompanyTermsDictionary.Terms.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.Terms))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CompanyTermsDictionary.Terms.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CompanyTermsDictionary.Terms.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CompanyTermsDictionary.Terms.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Right-hand list option cells close the header row, matching the left and right
                ' calls made for each body row.
                CompanyTermsDictionary_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' StopRec is the last record number shown. For an export of all records it is
                ' TotalRecs; otherwise it is the end of the page, capped at TotalRecs. For
                ' example, StartRec 21, DisplayRecs 20 and TotalRecs 45 give 21+20-1 = 40, and
                ' TotalRecs 35 gives 35.
                If CompanyTermsDictionary.ExportAll AndAlso AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary.Export) Then
                    CompanyTermsDictionary_list.StopRec = CompanyTermsDictionary_list.TotalRecs
                Else
                    If CompanyTermsDictionary_list.TotalRecs > CompanyTermsDictionary_list.StartRec + CompanyTermsDictionary_list.DisplayRecs - 1 Then
                        CompanyTermsDictionary_list.StopRec = CompanyTermsDictionary_list.StartRec + CompanyTermsDictionary_list.DisplayRecs - 1
                    Else
                        CompanyTermsDictionary_list.StopRec = CompanyTermsDictionary_list.TotalRecs
                    End If
                End If
                ' On a postback in a grid mode or action F, the posted key_count replaces StopRec
                ' so the same number of rows is rebuilt as was submitted. For example, a grid add
                ' posted with 7 rows renders 7 even when GridAddRowCount is 5.
                If ObjForm IsNot Nothing Then
                    ' ObjForm.Index is reset to 0 before key_count is read; the row loop later
                    ' moves it to each row's RowIndex.
                    ObjForm.Index = 0
                    If ObjForm.HasValue("key_count") AndAlso (CompanyTermsDictionary.CurrentAction = "gridadd" OrElse CompanyTermsDictionary.CurrentAction = "gridedit" OrElse CompanyTermsDictionary.CurrentAction = "F") Then
                        CompanyTermsDictionary_list.KeyCount = AspNetMaker9_Travel_System_Centralized.ew_ConvertToInt(ObjForm.GetValue("key_count"))
                        CompanyTermsDictionary_list.StopRec = CompanyTermsDictionary_list.KeyCount
                    End If
                End If
                ' With rows available, the recordset is advanced past the records before StartRec,
                ' and each one is counted in RecCnt. For example, StartRec 21 reads 20 rows and
                ' leaves RecCnt at 20, so the loop below starts at record 21.
                If CompanyTermsDictionary_list.Recordset IsNot Nothing AndAlso CompanyTermsDictionary_list.Recordset.HasRows Then
                    For rowNo As Integer = 1 To CompanyTermsDictionary_list.StartRec - 1
                        If CompanyTermsDictionary_list.Recordset.Read() Then
                            CompanyTermsDictionary_list.RecCnt += 1
                        End If
                    Next
                ElseIf Not CompanyTermsDictionary.AllowAddDeleteRow AndAlso CompanyTermsDictionary_list.StopRec = 0 Then
                    CompanyTermsDictionary_list.StopRec = CompanyTermsDictionary.GridAddRowCount
                End If
                ' RenderRow is called once with EW_ROWTYPE_AGGREGATEINIT, after attributes are
                ' reset and before any data row.
                CompanyTermsDictionary.RowType = EW_ROWTYPE_AGGREGATEINIT
                CompanyTermsDictionary.ResetAttrs()
                CompanyTermsDictionary_list.RenderRow()
                ' RowCnt counts the rows shown on this page, starting from 1. Both grid modes
                ' start RowIndex at 0 so that the first row's increment makes it 1.
                CompanyTermsDictionary_list.RowCnt = 0
                If CompanyTermsDictionary.CurrentAction = "gridadd" Then CompanyTermsDictionary_list.RowIndex = 0
                If CompanyTermsDictionary.CurrentAction = "gridedit" Then CompanyTermsDictionary_list.RowIndex = 0
                ' Once Read returns False, the flag stays set and Read is not called again. Grid
                ' add never reads, because its rows come from LoadDefaultValues.
                Dim endOfRecordset As Boolean = False
                ' The loop runs while RecCnt is below StopRec. RecCnt counts every record passed,
                ' while RowCnt counts only those at or after StartRec.
                Do While CompanyTermsDictionary_list.RecCnt < CompanyTermsDictionary_list.StopRec
                    If CompanyTermsDictionary.CurrentAction <> "gridadd" AndAlso Not endOfRecordset Then endOfRecordset = Not CompanyTermsDictionary_list.Recordset.Read()
                    CompanyTermsDictionary_list.RecCnt += 1
                    ' After the skip loop above this is normally true at once; it still guards the
                    ' case where the skip loop read fewer rows than StartRec - 1.
                    If CompanyTermsDictionary_list.RecCnt >= CompanyTermsDictionary_list.StartRec Then
                        CompanyTermsDictionary_list.RowCnt += 1
                        ' In grid modes and action F, each row takes the next RowIndex and ObjForm
                        ' is pointed at that index. The row's posted k_action then sets RowAction;
                        ' without one, grid add rows default to insert and all other rows to an
                        ' empty action.
                        If CompanyTermsDictionary.CurrentAction = "gridadd" OrElse CompanyTermsDictionary.CurrentAction = "gridedit" OrElse CompanyTermsDictionary.CurrentAction = "F" Then
                            CompanyTermsDictionary_list.RowIndex = AspNetMaker9_Travel_System_Centralized.ew_ConvertToInt(CompanyTermsDictionary_list.RowIndex) + 1
                            ObjForm.Index = AspNetMaker9_Travel_System_Centralized.ew_ConvertToInt(CompanyTermsDictionary_list.RowIndex)
                            If ObjForm.HasValue("k_action") Then
                                CompanyTermsDictionary_list.RowAction = CStr(ObjForm.GetValue("k_action"))
                            ElseIf CompanyTermsDictionary.CurrentAction = "gridadd" Then
                                CompanyTermsDictionary_list.RowAction = "insert"
                            Else
                                CompanyTermsDictionary_list.RowAction = ""
                            End If
                        End If
                        ' ew_ConvertToInt gives a numeric copy of RowIndex. KeyCount therefore
                        ' ends as the last index used, which is the number of grid rows, and is
                        ' written into the hidden key_count field.
                        CompanyTermsDictionary_list.KeyCount = AspNetMaker9_Travel_System_Centralized.ew_ConvertToInt(CompanyTermsDictionary_list.RowIndex)
                        ' Attributes and CssClass are cleared per row, so settings from the
                        ' previous row do not carry into this one.
                        CompanyTermsDictionary.ResetAttrs()
                        CompanyTermsDictionary.CssClass = ""
                        ' Grid add rows take default values; every other row loads its field
                        ' values from the recordset's current record.
                        If CompanyTermsDictionary.CurrentAction = "gridadd" Then
                            CompanyTermsDictionary_list.LoadDefaultValues()
                        Else
                            CompanyTermsDictionary_list.LoadRowValues(CompanyTermsDictionary_list.Recordset)
                        End If
                        ' The row type starts as view and becomes add in grid add. Grid edit then
                        ' chooses add or edit for each row from RowAction.
                        CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW
                        If CompanyTermsDictionary.CurrentAction = "gridadd" Then CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD
                        ' After a cancelled grid add, each row gets its posted values back through
                        ' RestoreCurrentRowFormValues, except rows flagged with k_blankrow.
                        If CompanyTermsDictionary.CurrentAction = "gridadd" AndAlso CompanyTermsDictionary.EventCancelled AndAlso Not ObjForm.HasValue("k_blankrow") Then CompanyTermsDictionary_list.RestoreCurrentRowFormValues(CompanyTermsDictionary_list.RowIndex)
                        If CompanyTermsDictionary.CurrentAction = "gridedit" Then
                            ' After a cancelled grid edit, the posted values are restored before
                            ' the row type is chosen, so the user's entries reappear rather than
                            ' the stored ones.
                            If CompanyTermsDictionary.EventCancelled Then CompanyTermsDictionary_list.RestoreCurrentRowFormValues(CompanyTermsDictionary_list.RowIndex)
                            ' A grid edit row posted with action insert, such as a blank row added
                            ' on the client, is rendered as an add row with o hidden fields; every
                            ' other grid edit row is an edit row.
                            If CompanyTermsDictionary_list.RowAction = "insert" Then
                                CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD
                            Else
                                CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT
                            End If
                        End If
                        If CompanyTermsDictionary.CurrentAction = "gridedit" Then
                            If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT OrElse CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then
                                If CompanyTermsDictionary.EventCancelled Then CompanyTermsDictionary_list.RestoreCurrentRowFormValues(CompanyTermsDictionary_list.RowIndex)
                            End If
                        End If
                        ' EditRowCnt counts edit rows across the page.
                        If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
                            CompanyTermsDictionary_list.EditRowCnt += 1
                        End If
                        ' Add and edit rows get mouse and click handlers. Only when CurrentAction
                        ' is edit do they also set this.edit and take the ewTableEditRow class.
                        ' View rows get the same handlers without the edit markers.
                        If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD OrElse CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
                            If CompanyTermsDictionary.CurrentAction = "edit" Then
                                AspNetMaker9_Travel_System_Centralized.ew_SetAttr(CompanyTermsDictionary.RowAttrs, New String(,) {{"onmouseover", "this.edit=true;ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                                CompanyTermsDictionary.CssClass = "ewTableEditRow"
                            Else
                                AspNetMaker9_Travel_System_Centralized.ew_SetAttr(CompanyTermsDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                            End If
                            ' A non-empty RowIndex becomes data-rowindex and the row id. For
                            ' example, RowIndex 3 gives id r3_CompanyTermsDictionary.
                            If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary_list.RowIndex) Then
                                CompanyTermsDictionary.RowAttrs("data-rowindex") = CompanyTermsDictionary_list.RowIndex
                                CompanyTermsDictionary.RowAttrs("id") = "r" & CompanyTermsDictionary_list.RowIndex & "_CompanyTermsDictionary"
                            End If
                        Else
                            AspNetMaker9_Travel_System_Centralized.ew_SetAttr(CompanyTermsDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                        End If
                        ' RenderRow and RenderListOptions run after the row type and values are
                        ' fixed and before any cell is written. The cells below then read this
                        ' row's field and option properties.
                        CompanyTermsDictionary_list.RenderRow()
                        CompanyTermsDictionary_list.RenderListOptions()
                        ' Rows whose action is delete or insertdelete are not written. In action
                        ' F, an insert row that EmptyRow reports as empty is also skipped, after
                        ' the counters for it have already advanced.
                        If CompanyTermsDictionary_list.RowAction <> "delete" AndAlso CompanyTermsDictionary_list.RowAction <> "insertdelete" Then
                            If CompanyTermsDictionary_list.RowAction = "insert" AndAlso CompanyTermsDictionary.CurrentAction = "F" AndAlso CompanyTermsDictionary_list.EmptyRow() Then
                                Continue Do
                            End If
                            __w.Write(vbCrLf & vbTab & "<tr")
                            ' RowAttributes carries the handlers, data-rowindex, id and class set
                            ' above into the opening tr tag.
                            __w.Write(CompanyTermsDictionary.RowAttributes)
                            __w.Write(">" & vbCrLf)
                            CompanyTermsDictionary_list.ListOptions.Render("body", "left")
                            ' CompanyTermsID cell. Add and edit rows get a select, or a read-only
                            ' view with a hidden x field holding CurrentValue when SessionValue is
                            ' set. View rows show ListViewValue.
                            If CompanyTermsDictionary.CompanyTermsID.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(CompanyTermsDictionary.CompanyTermsID.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then
                                    ' A non-empty SessionValue fixes this key, so no select is
                                    ' offered and the value is posted through the hidden x field.
                                    If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary.CompanyTermsID.SessionValue) Then
                                        __w.Write(vbCrLf & "<div")
                                        __w.Write(CompanyTermsDictionary.CompanyTermsID.ViewAttributes)
                                        __w.Write(">")
                                        __w.Write(CompanyTermsDictionary.CompanyTermsID.ListViewValue)
                                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID"" name=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID"" value=""")
                                        ' CurrentValue is HTML-encoded so it cannot break out of
                                        ' the value attribute.
                                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue))
                                        __w.Write(""">" & vbCrLf)
                                    Else
                                        __w.Write(vbCrLf & "<select id=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID"" name=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID""")
                                        __w.Write(CompanyTermsDictionary.CompanyTermsID.EditAttributes)
                                        __w.Write(">" & vbCrLf)
                                        ' emptywrk stays True unless some option's value matches
                                        ' CurrentValue under ew_SameStr. Option values are
                                        ' HTML-encoded, while the label odwrk(1) is written as
                                        ' stored.
                                        emptywrk = True
                                        ' EditValue is read as an ArrayList of OrderedDictionary
                                        ' entries, where index 0 is the value and index 1 the
                                        ' label. Any other EditValue leaves the select with no
                                        ' options.
                                        If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyTermsDictionary.CompanyTermsID.EditValue) Then
                                            alwrk = CType(CompanyTermsDictionary.CompanyTermsID.EditValue, ArrayList)
                                            For optIdx As Integer = 0 To alwrk.Count - 1
                                                odwrk = CType(alwrk(optIdx), OrderedDictionary)
                                                If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyTermsDictionary.CompanyTermsID.CurrentValue) Then
                                                    selwrk = " selected=""selected"""
                                                    emptywrk = False
                                                Else
                                                    selwrk = ""
                                                End If
                                                __w.Write(vbCrLf & "<option value=""")
                                                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                                                __w.Write("""")
                                                __w.Write(selwrk)
                                                __w.Write(">" & vbCrLf)
                                                __w.Write(odwrk(1))
                                                __w.Write(vbCrLf & "</option>" & vbCrLf)
                                            Next
                                        End If
                                        ' With no matching option, OldValue is cleared so the
                                        ' hidden o field posts an empty old value. For example, a
                                        ' CurrentValue absent from the list gives an empty
                                        ' o1_CompanyTermsID.
                                        If emptywrk Then CompanyTermsDictionary.CompanyTermsID.OldValue = ""
                                        __w.Write(vbCrLf & "</select>" & vbCrLf)
                                    End If
                                    ' Add rows carry the old value in o<RowIndex>_CompanyTermsID
                                    ' next to the new value in x<RowIndex>_CompanyTermsID, whether
                                    ' the select or the fixed SessionValue view was written.
                                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_CompanyTermsID"" id=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_CompanyTermsID"" value=""")
                                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                ' Edit rows repeat the add-row markup, SessionValue branch
                                ' included, but get no o hidden field for this column.
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
                                    If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary.CompanyTermsID.SessionValue) Then
                                        __w.Write(vbCrLf & "<div")
                                        __w.Write(CompanyTermsDictionary.CompanyTermsID.ViewAttributes)
                                        __w.Write(">")
                                        __w.Write(CompanyTermsDictionary.CompanyTermsID.ListViewValue)
                                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID"" name=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID"" value=""")
                                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue))
                                        __w.Write(""">" & vbCrLf)
                                    Else
                                        __w.Write(vbCrLf & "<select id=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID"" name=""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_CompanyTermsID""")
                                        __w.Write(CompanyTermsDictionary.CompanyTermsID.EditAttributes)
                                        __w.Write(">" & vbCrLf)
                                        emptywrk = True
                                        If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyTermsDictionary.CompanyTermsID.EditValue) Then
                                            alwrk = CType(CompanyTermsDictionary.CompanyTermsID.EditValue, ArrayList)
                                            For optIdx As Integer = 0 To alwrk.Count - 1
                                                odwrk = CType(alwrk(optIdx), OrderedDictionary)
                                                If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyTermsDictionary.CompanyTermsID.CurrentValue) Then
                                                    selwrk = " selected=""selected"""
                                                    emptywrk = False
                                                Else
                                                    selwrk = ""
                                                End If
                                                __w.Write(vbCrLf & "<option value=""")
                                                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                                                __w.Write("""")
                                                __w.Write(selwrk)
                                                __w.Write(">" & vbCrLf)
                                                __w.Write(odwrk(1))
                                                __w.Write(vbCrLf & "</option>" & vbCrLf)
                                            Next
                                        End If
                                        If emptywrk Then CompanyTermsDictionary.CompanyTermsID.OldValue = ""
                                        __w.Write(vbCrLf & "</select>" & vbCrLf)
                                    End If
                                End If
                                ' View rows show ListViewValue inside a div carrying
                                ' ViewAttributes.
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(CompanyTermsDictionary.CompanyTermsID.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(CompanyTermsDictionary.CompanyTermsID.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                ' Each displayed row gets an anchor named PageObjName_row_RowCnt.
                                ' For example, the third row on a page ends in _row_3, and
                                ' numbering restarts at 1 on every page.
                                __w.Write(vbCrLf & "<a name=""")
                                __w.Write(CompanyTermsDictionary_list.PageObjName & "_row_" & CompanyTermsDictionary_list.RowCnt)
                                __w.Write(""" id=""")
                                __w.Write(CompanyTermsDictionary_list.PageObjName & "_row_" & CompanyTermsDictionary_list.RowCnt)
                                __w.Write("""></a>" & vbCrLf)
                                ' DictionaryID is not a visible column. Add rows carry its old
                                ' value in o<RowIndex>_DictionaryID and edit rows its current
                                ' value in x<RowIndex>_DictionaryID, both inside the
                                ' CompanyTermsID cell, so hiding CompanyTermsID also drops these
                                ' hidden fields.
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then
                                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" id=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" value=""")
                                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.DictionaryID.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
                                    __w.Write(vbCrLf & "<input type=""hidden"" name=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" id=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" value=""")
                                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.DictionaryID.CurrentValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            ' LanguageID cell: always a select in add and edit rows, with no
                            ' SessionValue branch. Only add rows get the o hidden field.
                            If CompanyTermsDictionary.LanguageID.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(CompanyTermsDictionary.LanguageID.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then
                                    __w.Write(vbCrLf & "<select id=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" name=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_LanguageID""")
                                    __w.Write(CompanyTermsDictionary.LanguageID.EditAttributes)
                                    __w.Write(">" & vbCrLf)
                                    emptywrk = True
                                    If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyTermsDictionary.LanguageID.EditValue) Then
                                        alwrk = CType(CompanyTermsDictionary.LanguageID.EditValue, ArrayList)
                                        For optIdx As Integer = 0 To alwrk.Count - 1
                                            odwrk = CType(alwrk(optIdx), OrderedDictionary)
                                            If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyTermsDictionary.LanguageID.CurrentValue) Then
                                                selwrk = " selected=""selected"""
                                                emptywrk = False
                                            Else
                                                selwrk = ""
                                            End If
                                            __w.Write(vbCrLf & "<option value=""")
                                            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                                            __w.Write("""")
                                            __w.Write(selwrk)
                                            __w.Write(">" & vbCrLf)
                                            __w.Write(odwrk(1))
                                            __w.Write(vbCrLf & "</option>" & vbCrLf)
                                        Next
                                    End If
                                    ' Same rule as for CompanyTermsID: an unmatched CurrentValue
                                    ' clears OldValue, so o<RowIndex>_LanguageID posts empty.
                                    If emptywrk Then CompanyTermsDictionary.LanguageID.OldValue = ""
                                    __w.Write(vbCrLf & "</select>" & vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" id=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" value=""")
                                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.LanguageID.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
                                    __w.Write(vbCrLf & "<select id=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" name=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_LanguageID""")
                                    __w.Write(CompanyTermsDictionary.LanguageID.EditAttributes)
                                    __w.Write(">" & vbCrLf)
                                    emptywrk = True
                                    If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyTermsDictionary.LanguageID.EditValue) Then
                                        alwrk = CType(CompanyTermsDictionary.LanguageID.EditValue, ArrayList)
                                        For optIdx As Integer = 0 To alwrk.Count - 1
                                            odwrk = CType(alwrk(optIdx), OrderedDictionary)
                                            If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyTermsDictionary.LanguageID.CurrentValue) Then
                                                selwrk = " selected=""selected"""
                                                emptywrk = False
                                            Else
                                                selwrk = ""
                                            End If
                                            __w.Write(vbCrLf & "<option value=""")
                                            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                                            __w.Write("""")
                                            __w.Write(selwrk)
                                            __w.Write(">" & vbCrLf)
                                            __w.Write(odwrk(1))
                                            __w.Write(vbCrLf & "</option>" & vbCrLf)
                                        Next
                                    End If
                                    If emptywrk Then CompanyTermsDictionary.LanguageID.OldValue = ""
                                    __w.Write(vbCrLf & "</select>" & vbCrLf)
                                End If
                                ' View rows show the LanguageID ListViewValue with its
                                ' ViewAttributes.
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(CompanyTermsDictionary.LanguageID.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(CompanyTermsDictionary.LanguageID.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            ' Terms cell: a 35 by 4 textarea in add and edit rows, holding
                            ' EditValue. It is followed by script that either makes it read-only
                            ' or pushes a CKEditor setup for the id x<RowIndex>_Terms.
                            If CompanyTermsDictionary.Terms.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(CompanyTermsDictionary.Terms.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then
                                    __w.Write(vbCrLf & "<textarea name=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_Terms"" id=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_Terms"" cols=""35"" rows=""4""")
                                    __w.Write(CompanyTermsDictionary.Terms.EditAttributes)
                                    __w.Write(">")
                                    __w.Write(CompanyTermsDictionary.Terms.EditValue)
                                    __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                                    ' ReadOnly selects ew_ReadOnlyTextArea, sized 35 and 4 times
                                    ' the client's width and height multipliers. Otherwise an
                                    ' ew_DHTMLEditor entry is pushed onto ew_DHTMLEditors, and its
                                    ' callback replaces the textarea with CKEditor and marks the
                                    ' entry active.
                                    If CompanyTermsDictionary.Terms.ReadOnly Then
                                        __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_Terms', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                                    Else
                                        __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_Terms"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        ' With autoUpdateElement false, CKEditor does not copy its
                                        ' content back into the textarea when the form submits.
                                        ' ew_UpdateEditors in ew.js does that before posting, or the
                                        ' old textarea text would be sent.
                                        __w.Write("_Terms', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                                    End If
                                    ' Add rows keep the old Terms value in o<RowIndex>_Terms,
                                    ' HTML-encoded.
                                    __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_Terms"" id=""o")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_Terms"" value=""")
                                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.Terms.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                ' Edit rows use the same textarea and script as add rows, without
                                ' the o hidden field.
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
                                    __w.Write(vbCrLf & "<textarea name=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_Terms"" id=""x")
                                    __w.Write(CompanyTermsDictionary_list.RowIndex)
                                    __w.Write("_Terms"" cols=""35"" rows=""4""")
                                    __w.Write(CompanyTermsDictionary.Terms.EditAttributes)
                                    __w.Write(">")
                                    __w.Write(CompanyTermsDictionary.Terms.EditValue)
                                    __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                                    If CompanyTermsDictionary.Terms.ReadOnly Then
                                        __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_Terms', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                                    Else
                                        __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_Terms"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x")
                                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                                        __w.Write("_Terms', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                                    End If
                                    __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf)
                                End If
                                ' View rows show ListViewValue for Terms.
                                If CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(CompanyTermsDictionary.Terms.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(CompanyTermsDictionary.Terms.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            ' Right-hand list option cells end each body row, matching the header.
                            CompanyTermsDictionary_list.ListOptions.Render("body", "right")
                            __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                        End If
                    End If
                Loop
                ' In grid modes a template row follows the data rows. It is built from default
                ' values with RowIndex set to the literal $rowindex$, so its inputs are named like
                ' x$rowindex$_Terms, and it is always an add row.
                If CompanyTermsDictionary.CurrentAction = "gridadd" OrElse CompanyTermsDictionary.CurrentAction = "gridedit" Then
                    CompanyTermsDictionary_list.RowIndex = "$rowindex$"
                    ' LoadDefaultValues replaces whatever the last data row loaded, so the
                    ' template never carries record values.
                    CompanyTermsDictionary_list.LoadDefaultValues()
                    CompanyTermsDictionary.ResetAttrs()
                    AspNetMaker9_Travel_System_Centralized.ew_SetAttr(CompanyTermsDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                    ' The second ew_SetAttr call sets the same three attributes again, this time
                    ' with this.edit=true in onmouseover.
                    CompanyTermsDictionary.CssStyle = ""
                    AspNetMaker9_Travel_System_Centralized.ew_SetAttr(CompanyTermsDictionary.RowAttrs, New String(,) {{"onmouseover", "this.edit=true;ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                    ' $rowindex$ is non-empty, so data-rowindex and the id take the placeholder,
                    ' for example r$rowindex$_CompanyTermsDictionary, until the id is overwritten
                    ' below.
                    If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary_list.RowIndex) Then
                        CompanyTermsDictionary.RowAttrs("data-rowindex") = CompanyTermsDictionary_list.RowIndex
                        CompanyTermsDictionary.RowAttrs("id") = "r" & CompanyTermsDictionary_list.RowIndex & "_CompanyTermsDictionary"
                    End If
                    CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD
                    CompanyTermsDictionary_list.RenderRow()
                    CompanyTermsDictionary_list.RenderListOptions()
                    ' After RenderRow, the id is replaced with r0_CompanyTermsDictionary and
                    ' ewTemplate is appended to whatever class RenderRow left. The row can be told
                    ' apart by that class while its inputs keep the placeholder.
                    CompanyTermsDictionary.RowAttrs("id") = "r0_CompanyTermsDictionary"
                    CompanyTermsDictionary.RowAttrs("class") = AspNetMaker9_Travel_System_Centralized.ew_AppendClass(Convert.ToString(CompanyTermsDictionary.RowAttrs("class")), "ewTemplate")
                    __w.Write(vbCrLf & vbTab & "<tr")
                    __w.Write(CompanyTermsDictionary.RowAttributes)
                    __w.Write(">" & vbCrLf)
                    CompanyTermsDictionary_list.ListOptions.Render("body", "left")
                    If CompanyTermsDictionary.CompanyTermsID.Visible Then
                        ' Template cells are written without CellAttributes. Otherwise they follow
                        ' the add-row markup, including the SessionValue branch for
                        ' CompanyTermsID.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyTermsDictionary.CompanyTermsID.SessionValue) Then
                            __w.Write(vbCrLf & "<div")
                            __w.Write(CompanyTermsDictionary.CompanyTermsID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CompanyTermsDictionary.CompanyTermsID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_CompanyTermsID"" name=""x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_CompanyTermsID"" value=""")
                            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue))
                            __w.Write(""">" & vbCrLf)
                        Else
                            __w.Write(vbCrLf & "<select id=""x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_CompanyTermsID"" name=""x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_CompanyTermsID""")
                            __w.Write(CompanyTermsDictionary.CompanyTermsID.EditAttributes)
                            __w.Write(">" & vbCrLf)
                            emptywrk = True
                            If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyTermsDictionary.CompanyTermsID.EditValue) Then
                                alwrk = CType(CompanyTermsDictionary.CompanyTermsID.EditValue, ArrayList)
                                For optIdx As Integer = 0 To alwrk.Count - 1
                                    odwrk = CType(alwrk(optIdx), OrderedDictionary)
                                    If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyTermsDictionary.CompanyTermsID.CurrentValue) Then
                                        selwrk = " selected=""selected"""
                                        emptywrk = False
                                    Else
                                        selwrk = ""
                                    End If
                                    __w.Write(vbCrLf & "<option value=""")
                                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                                    __w.Write("""")
                                    __w.Write(selwrk)
                                    __w.Write(">" & vbCrLf)
                                    __w.Write(odwrk(1))
                                    __w.Write(vbCrLf & "</option>" & vbCrLf)
                                Next
                            End If
                            ' Unmatched CurrentValue clears OldValue here too, so the template's o
                            ' field starts empty unless a default matches an option.
                            If emptywrk Then CompanyTermsDictionary.CompanyTermsID.OldValue = ""
                            __w.Write(vbCrLf & "</select>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_CompanyTermsID"" id=""o")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_CompanyTermsID"" value=""")
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If CompanyTermsDictionary.LanguageID.Visible Then
                        ' The template LanguageID cell is always a select followed by its o hidden
                        ' field.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf & "<select id=""x")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_LanguageID"" name=""x")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_LanguageID""")
                        __w.Write(CompanyTermsDictionary.LanguageID.EditAttributes)
                        __w.Write(">" & vbCrLf)
                        emptywrk = True
                        If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyTermsDictionary.LanguageID.EditValue) Then
                            alwrk = CType(CompanyTermsDictionary.LanguageID.EditValue, ArrayList)
                            For optIdx As Integer = 0 To alwrk.Count - 1
                                odwrk = CType(alwrk(optIdx), OrderedDictionary)
                                If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyTermsDictionary.LanguageID.CurrentValue) Then
                                    selwrk = " selected=""selected"""
                                    emptywrk = False
                                Else
                                    selwrk = ""
                                End If
                                __w.Write(vbCrLf & "<option value=""")
                                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                                __w.Write("""")
                                __w.Write(selwrk)
                                __w.Write(">" & vbCrLf)
                                __w.Write(odwrk(1))
                                __w.Write(vbCrLf & "</option>" & vbCrLf)
                            Next
                        End If
                        If emptywrk Then CompanyTermsDictionary.LanguageID.OldValue = ""
                        __w.Write(vbCrLf & "</select>" & vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_LanguageID"" id=""o")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_LanguageID"" value=""")
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.LanguageID.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If CompanyTermsDictionary.Terms.Visible Then
                        ' The template Terms cell repeats the add-row textarea and script with the
                        ' placeholder index in every id.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf & "<textarea name=""x")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_Terms"" id=""x")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_Terms"" cols=""35"" rows=""4""")
                        __w.Write(CompanyTermsDictionary.Terms.EditAttributes)
                        __w.Write(">")
                        __w.Write(CompanyTermsDictionary.Terms.EditValue)
                        __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                        If CompanyTermsDictionary.Terms.ReadOnly Then
                            __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_Terms', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                        Else
                            __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_Terms"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x")
                            __w.Write(CompanyTermsDictionary_list.RowIndex)
                            __w.Write("_Terms', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_Terms"" id=""o")
                        __w.Write(CompanyTermsDictionary_list.RowIndex)
                        __w.Write("_Terms"" value=""")
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTermsDictionary.Terms.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    CompanyTermsDictionary_list.ListOptions.Render("body", "right")
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                End If
                ' Closes the body and the grid table; the form stays open for the hidden fields
                ' below.
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            ' Grid add posts a_list=gridinsert and grid edit posts a_list=gridupdate. Both send
            ' key_count, the final KeyCount from the row loop, which the next request reads back
            ' to rebuild the same rows, plus MultiSelectKey written unchanged.
            If CompanyTermsDictionary.CurrentAction = "gridadd" Then
                __w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridinsert"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
                __w.Write(CompanyTermsDictionary_list.KeyCount)
                __w.Write(""" />" & vbCrLf)
                __w.Write(CompanyTermsDictionary_list.MultiSelectKey)
                __w.Write(vbCrLf)
            End If
            If CompanyTermsDictionary.CurrentAction = "gridedit" Then
                __w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridupdate"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
                __w.Write(CompanyTermsDictionary_list.KeyCount)
                __w.Write(""" />" & vbCrLf)
                __w.Write(CompanyTermsDictionary_list.MultiSelectKey)
                __w.Write(vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The recordset is closed and disposed only after every row is written, because the
            ' row loop read from it. The Nothing check covers grid add, where this method never
            ' loads it.
            If CompanyTermsDictionary_list.Recordset IsNot Nothing Then
                CompanyTermsDictionary_list.Recordset.Close()
                CompanyTermsDictionary_list.Recordset.Dispose()
            End If
            ' The lower panel repeats the upper pager and links, but only with records and normal
            ' display. It reuses the Pager built for the upper panel when that panel ran.
            If CompanyTermsDictionary_list.TotalRecs > 0 Then
                If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    If CompanyTermsDictionary.CurrentAction <> "gridadd" AndAlso CompanyTermsDictionary.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' Built here only when the upper panel did not already create it.
                        If CompanyTermsDictionary_list.Pager Is Nothing Then CompanyTermsDictionary_list.Pager = New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(CompanyTermsDictionary_list.StartRec, CompanyTermsDictionary_list.DisplayRecs, CompanyTermsDictionary_list.TotalRecs)
                        If CompanyTermsDictionary_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            ' The lower navigation buttons follow the same link-or-disabled-image
                            ' rule as the upper ones.
                            If CompanyTermsDictionary_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CompanyTermsDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CompanyTermsDictionary_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            If CompanyTermsDictionary_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CompanyTermsDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CompanyTermsDictionary_list.Pager.PrevButton.Start)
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
                            __w.Write(CompanyTermsDictionary_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            If CompanyTermsDictionary_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CompanyTermsDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CompanyTermsDictionary_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            If CompanyTermsDictionary_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CompanyTermsDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CompanyTermsDictionary_list.Pager.LastButton.Start)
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
                            __w.Write(CompanyTermsDictionary_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(CompanyTermsDictionary_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(CompanyTermsDictionary_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(CompanyTermsDictionary_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            ' Same empty-grid message choice as the upper panel.
                            If Security.CanList Then
                                If CompanyTermsDictionary_list.SearchWhere = "0=101" Then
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
                        ' Same records-per-page chooser as the upper panel, with the same 20, 50
                        ' and 100 choices and exact-match selection.
                        If CompanyTermsDictionary_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""CompanyTermsDictionary"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            If CompanyTermsDictionary_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If CompanyTermsDictionary_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If CompanyTermsDictionary_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                    ' Same action links as the upper panel, chosen by mode and permission.
                    If CompanyTermsDictionary.CurrentAction <> "gridadd" AndAlso CompanyTermsDictionary.CurrentAction <> "gridedit" Then
                        If Security.CanAdd Then
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(CompanyTermsDictionary_list.AddUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("AddLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(CompanyTermsDictionary_list.GridAddUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("GridAddLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                        If Security.CanEdit Then
                            If CompanyTermsDictionary_list.TotalRecs > 0 Then
                                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                                __w.Write(CompanyTermsDictionary_list.GridEditUrl)
                                __w.Write(""">")
                                __w.Write(Language.Phrase("GridEditLink"))
                                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                            End If
                        End If
                    Else
                        If CompanyTermsDictionary.CurrentAction = "gridadd" Then
                            If CompanyTermsDictionary.AllowAddDeleteRow Then
                                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                                __w.Write(Language.Phrase("AddBlankRow"))
                                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(CompanyTermsDictionary_list, ew_GetForm('fCompanyTermsDictionarylist'));"">")
                            __w.Write(Language.Phrase("GridInsertLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(CompanyTermsDictionary_list.PageUrl)
                            __w.Write("a=cancel"">")
                            __w.Write(Language.Phrase("GridCancelLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                        If CompanyTermsDictionary.CurrentAction = "gridedit" Then
                            If CompanyTermsDictionary.AllowAddDeleteRow Then
                                If Security.CanAdd Then
                                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                                    __w.Write(Language.Phrase("AddBlankRow"))
                                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                                End If
                            End If
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(CompanyTermsDictionary_list, ew_GetForm('fCompanyTermsDictionarylist'));"">")
                            __w.Write(Language.Phrase("GridSaveLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(CompanyTermsDictionary_list.PageUrl)
                            __w.Write("a=cancel"">")
                            __w.Write(Language.Phrase("GridCancelLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                    End If
                    ' Closes the link div and the ewGridLowerPanel div.
                    __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' Closes the outer ewGrid table opened before the upper panel.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            CompanyTermsDictionary_list.ShowPageFooter()
            ' Closing static markup from the resource, again only for normal display, mirroring
            ' the opening slices.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CompanyTermsDictionary.Export) Then Me.WriteUTF8ResourceString(__w, 7084, 270, True)
        End Sub

        ''' <summary>
        ''' Sets the response code page to 65001 (UTF-8) and the master page file, then initializes
        ''' culture. It registers __BuildControlContent as the builder for the master page's Content
        ''' placeholder and adds a newline literal as a direct child.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As CompanyTermsDictionarylist)
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' Points the page at the shared string resource that WriteUTF8ResourceString reads, builds
        ''' the control tree, then attaches the shared dependency list. It relies on the constructor
        ''' having filled both shared fields first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed number for this page type, not derived from any input.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1383671622
        End Function

        ''' <summary>
        ''' Passes the request straight to the base page, whose life cycle leads to the Content
        ''' template and __RenderContent.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
