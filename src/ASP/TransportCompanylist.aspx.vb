Option Explicit On

Namespace ASP

    ''' <summary>
    ''' Serves the admin list page for the TransportCompany table. It pages through a recordset and
    ''' writes an HTML grid with column headers that can sort, pager bars above and below the grid,
    ''' and add and export links.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class TransportCompanylist
        Inherits Global.TransportCompanylist

        ''' <summary>
        ''' Shared by every instance in the application domain. It is set once the first constructor
        ''' has read the string resource and wrapped the file dependencies, so later instances reuse
        ''' both objects.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the page's string resource. Each instance attaches it in FrameworkInitialize, and
        ''' WriteUTF8ResourceString in __RenderContent reads text from it.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped file dependencies built in the constructor from the six paths.
        ''' FrameworkInitialize attaches them to each instance so the page depends on every one of
        ''' those files.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The base constructor must run first, because the calls below use page members set up
            ' by Page and the code-behind class.
            MyBase.New()
            ' Fixes the application-relative path this instance answers for, whatever URL
            ' rewriting happens before the request arrives.
            Me.AppRelativeVirtualPath = "~/Admin/TransportCompanylist.aspx"
            ' The resource and dependency objects are built only for the first instance. Later
            ' instances skip this block and use the shared fields as they are.
            If Not __initialized Then
                ' Must run before any render, since __RenderContent writes text blocks from this
                ' resource.
                __stringResource = Me.ReadStringResource()
                ' Dim with upper bound 5 gives six elements, indices 0 through 5, matching the six
                ' paths assigned below.
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/TransportCompanylist.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/TransportCompanylist.aspx.vb"
                ' Wraps the path array into the object form that AddWrappedFileDependencies in
                ' FrameworkInitialize expects.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after both shared fields are filled, so a later instance never finds
                ' the flag true while a field is still Nothing.
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds. It is set on every construction, not just
            ' inside the one-time block, so each request gets this limit.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Registered in __BuildControlTree as the builder of the "Content" template. Instead of
        ''' adding child controls, it gives the container a render delegate, so all of the content's
        ''' markup comes from __RenderContent at render time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' After this call the container runs no normal child rendering. It calls
            ' __RenderContent with its HtmlTextWriter.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the whole content area in a fixed order. First the validation script and title,
        ''' then the upper pager and add link, then the grid form with a header row and one body row
        ''' per record, then the lower pager, footer and startup script. Recordset, StartRec,
        ''' StopRec, RecCnt and RowCnt on TransportCompany_list are shared by the setup steps and
        ''' the row loop below.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf)
            ' An empty Export value means a normal browser view. Only then are the client-side
            ' validation script blocks written, since export output needs no script.
            If ew_Empty(TransportCompany.Export) Then
                ' Writes a block of text taken from the page's string resource. It goes before the
                ' inline statement below, and the resource block at 45 goes after it.
                Me.WriteUTF8ResourceString(__w, 9981, 579, True)
                ' Emitted as script text between the two resource blocks. It sets ValidateRequired
                ' on the client-side list object to true.
                __w.Write(vbCrLf & "TransportCompany_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 10560, 436, True)
            End If
            If Not ew_Empty(TransportCompany.Export) AndAlso TransportCompany.Export = "print" Then
            End If
            ' Loads the recordset before any count is used. Paging math below reads TotalRecs, and
            ' the row loop reads this same recordset forward only.
            TransportCompany_list.Recordset = TransportCompany_list.LoadRecordset()
            ' StartRec starts at 1. SetUpStartRec below may move it to the requested page.
            TransportCompany_list.StartRec = 1
            ' A DisplayRecs of zero or less means no page size. It is replaced by TotalRecs so one
            ' page holds every record: with 45 records, DisplayRecs becomes 45 and StopRec later
            ' works out to 45.
            If TransportCompany_list.DisplayRecs <= 0 Then
                TransportCompany_list.DisplayRecs = TransportCompany_list.TotalRecs
            End If
            ' When every record is being exported, SetUpStartRec is skipped so StartRec stays 1
            ' and the export starts at the first record.
            If Not (TransportCompany.ExportAll AndAlso ew_NotEmpty(TransportCompany.Export)) Then
                TransportCompany_list.SetUpStartRec() ' Set up start record position
            End If
            ' The title paragraph joins the "TblTypeTABLE" phrase with the table caption, followed
            ' by the export options.
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(TransportCompany.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            ' ExportOptions.Render gets the "body" location and no writer argument.
            TransportCompany_list.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            TransportCompany_list.ShowPageHeader()
            TransportCompany_list.ShowMessage()
            ' Opens the outer ewGrid table. It stays open through both pager panels and the grid
            ' form, and closes near the end of this method.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            ' The upper panel (pager, records-per-page selector and add link) appears only in
            ' normal view, never in export output.
            If ew_Empty(TransportCompany.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' In gridadd or gridedit mode the pager form is left out, since moving to another
                ' page would abandon the rows being edited. The add link below is still written.
                If TransportCompany.CurrentAction <> "gridadd" AndAlso TransportCompany.CurrentAction <> "gridedit" Then
                    ' This pager form has no action or method. Submitting it (for example when
                    ' RecPerPage changes) sends a GET back to the current URL with pageno, t and
                    ' RecPerPage as query values.
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' The pager is created only if it does not exist yet. The lower panel checks
                    ' the same field, so both panels show the same pager built from one StartRec,
                    ' DisplayRecs and TotalRecs.
                    If TransportCompany_list.Pager Is Nothing Then
                        TransportCompany_list.Pager = New cPrevNextPager(TransportCompany_list.StartRec, TransportCompany_list.DisplayRecs, TransportCompany_list.TotalRecs)
                    End If
                    ' With records present, the full pager is written: first, previous, page box,
                    ' next, last, page count and the record range. Otherwise one message explains
                    ' why the grid is empty.
                    If TransportCompany_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' An enabled button becomes a link whose href is PageUrl followed by
                        ' "start=" and the button's Start record. A disabled one shows the grey
                        ' image with no link. The previous, next and last buttons below work the
                        ' same way.
                        If TransportCompany_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            ' PageUrl is written as is, and "start=" is appended straight after
                            ' it.
                            __w.Write(TransportCompany_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(TransportCompany_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If TransportCompany_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(TransportCompany_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(TransportCompany_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' The page box shows CurrentPage in a field named and identified as
                        ' "pageno", so a typed number is sent when the pager form is submitted.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(TransportCompany_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If TransportCompany_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(TransportCompany_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(TransportCompany_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If TransportCompany_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(TransportCompany_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(TransportCompany_list.Pager.LastButton.Start)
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
                        ' PageCount comes from the pager. It fills the "of N" part after the page
                        ' box.
                        __w.Write(TransportCompany_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        ' FromIndex, ToIndex and RecordCount give the "Record X To Y Of Z" text,
                        ' for example Record 21 To 40 Of 45 on the second page of 20.
                        __w.Write(TransportCompany_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(TransportCompany_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(TransportCompany_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        ' When there are no records to show, a user without list permission sees
                        ' NoPermission. Users with permission see one of the two messages below.
                        If Security.CanList Then
                            ' SearchWhere is compared with the exact string "0=101". When it
                            ' matches, the user is asked to enter search criteria. Any other value
                            ' means the list is simply empty.
                            If TransportCompany_list.SearchWhere = "0=101" Then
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
                    ' The records-per-page selector is written only when at least one record
                    ' exists.
                    If TransportCompany_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        ' The hidden field "t" tells the server which table the pager form belongs
                        ' to when it is submitted along with RecPerPage.
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""TransportCompany"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        ' Changing the selection submits the pager form at once, with no button.
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        ' Only the option equal to DisplayRecs is marked selected. If DisplayRecs
                        ' is none of 20, 50 or 100, for example 45 after the all-records rule
                        ' above, nothing is marked and the browser shows the first option, 20.
                        If TransportCompany_list.DisplayRecs = 20 Then
                            __w.Write(" selected=""selected""")
                        End If
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If TransportCompany_list.DisplayRecs = 50 Then
                            __w.Write(" selected=""selected""")
                        End If
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If TransportCompany_list.DisplayRecs = 100 Then
                            __w.Write(" selected=""selected""")
                        End If
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' The add link is written only when Security.CanAdd allows it. Its href comes from
                ' AddUrl.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                    __w.Write(TransportCompany_list.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("AddLink"))
                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' The grid's own form posts back with method post. It carries its own hidden "t" field
            ' and wraps the middle panel. It is written even when there are no records, so the
            ' closing tags later always have a match.
            __w.Write(vbCrLf & "<form name=""fTransportCompanylist"" id=""fTransportCompanylist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""TransportCompany"" />" & vbCrLf & "<div id=""gmp_TransportCompany"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' With no records, the table, header and row loop are all skipped, and the form closes
            ' empty.
            If TransportCompany_list.TotalRecs > 0 Then
                ' The data-row*class attributes name the CSS classes client script uses to
                ' highlight, select and edit rows. TableCustomInnerHtml is inserted right after
                ' the opening tag.
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                __w.Write(TransportCompany.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' Runs once before the header row, so the list options are ready for the header
                ' renders on either side of the field columns.
                TransportCompany_list.RenderListOptions() ' Render list options

                ' Render list options (header, left)
                TransportCompany_list.ListOptions.Render("header", "left")
                ' Each visible field gets one header cell. An empty SortUrl gives a plain caption.
                ' Otherwise a clickable div calls ew_Sort with the sort URL and 1 on mousedown,
                ' and an arrow shows the field's current Sort: sortup for "ASC", sortdown for
                ' "DESC", none for any other value.
                If TransportCompany.TransportCompanyID.Visible Then ' TransportCompanyID
                    ' SortUrl is called twice for sortable fields, once here to test and once to
                    ' write, so it must return the same value both times within one render.
                    If TransportCompany.SortUrl(TransportCompany.TransportCompanyID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.TransportCompanyID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.TransportCompanyID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.TransportCompanyID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.TransportCompanyID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.TransportCompanyID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern as the first column, for TransportCompanyName.
                If TransportCompany.TransportCompanyName.Visible Then ' TransportCompanyName
                    If TransportCompany.SortUrl(TransportCompany.TransportCompanyName) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.TransportCompanyName.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.TransportCompanyName))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.TransportCompanyName.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.TransportCompanyName.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.TransportCompanyName.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern. Here the field is named Sort, so TransportCompany.Sort.Sort
                ' is that field's own sort direction.
                If TransportCompany.Sort.Visible Then ' Sort
                    If TransportCompany.SortUrl(TransportCompany.Sort) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.Sort.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.Sort))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.Sort.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.Sort.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.Sort.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern for the Show field. Its body cell is written as a checkbox,
                ' not as text.
                If TransportCompany.Show.Visible Then ' Show
                    If TransportCompany.SortUrl(TransportCompany.Show) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.Show.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.Show))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.Show.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.Show.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.Show.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Same header pattern for UserID_Add. The three audit columns that follow repeat
                ' it unchanged.
                If TransportCompany.UserID_Add.Visible Then ' UserID_Add
                    If TransportCompany.SortUrl(TransportCompany.UserID_Add) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.UserID_Add.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.UserID_Add))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.UserID_Add.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.UserID_Add.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.UserID_Add.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If TransportCompany.Date_Add.Visible Then ' Date_Add
                    If TransportCompany.SortUrl(TransportCompany.Date_Add) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.Date_Add.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.Date_Add))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.Date_Add.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.Date_Add.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.Date_Add.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If TransportCompany.UserID_Edit.Visible Then ' UserID_Edit
                    If TransportCompany.SortUrl(TransportCompany.UserID_Edit) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.UserID_Edit.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.UserID_Edit))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.UserID_Edit.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.UserID_Edit.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.UserID_Edit.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If TransportCompany.Date_Edit.Visible Then ' Date_Edit
                    If TransportCompany.SortUrl(TransportCompany.Date_Edit) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(TransportCompany.Date_Edit.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(TransportCompany.SortUrl(TransportCompany.Date_Edit))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(TransportCompany.Date_Edit.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If TransportCompany.Date_Edit.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf TransportCompany.Date_Edit.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Right-side list options close the header row, mirroring the left-side render
                ' before the field columns.
                TransportCompany_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' StopRec is the number of the last record to write. When every record is
                ' exported, it is TotalRecs regardless of page size.
                If TransportCompany.ExportAll AndAlso ew_NotEmpty(TransportCompany.Export) Then
                    TransportCompany_list.StopRec = TransportCompany_list.TotalRecs
                Else

                    ' Set the last record to display
                    If TransportCompany_list.TotalRecs > TransportCompany_list.StartRec + TransportCompany_list.DisplayRecs - 1 Then
                        ' Worked example: StartRec 21 and DisplayRecs 20 give 21 + 20 - 1 = 40.
                        ' With TotalRecs 45 that is less than 45, so StopRec is 40. With TotalRecs
                        ' 30 the other branch sets StopRec to 30, and only records 21 to 30 are
                        ' shown.
                        TransportCompany_list.StopRec = TransportCompany_list.StartRec + TransportCompany_list.DisplayRecs - 1
                    Else
                        TransportCompany_list.StopRec = TransportCompany_list.TotalRecs
                    End If
                End If
                ' RecCnt counts records consumed so far. The loop reads and throws away StartRec -
                ' 1 records, and RecCnt goes up only when Read succeeds. For StartRec 21, twenty
                ' reads leave RecCnt at 20, right before the first record of the page.
                If TransportCompany_list.Recordset IsNot Nothing AndAlso TransportCompany_list.Recordset.HasRows Then
                    ' Move to first record directly for performance reason
                    For Cnter As Integer = 1 To TransportCompany_list.StartRec - 1
                        If TransportCompany_list.Recordset.Read() Then
                            TransportCompany_list.RecCnt += 1
                        End If
                    Next
                Else ' Add row
                    ' With no rows to read, StopRec may still be 0. If AllowAddDeleteRow is false,
                    ' it becomes GridAddRowCount, so the loop below still writes that many rows.
                    If Not TransportCompany.AllowAddDeleteRow AndAlso TransportCompany_list.StopRec = 0 Then
                        TransportCompany_list.StopRec = TransportCompany.GridAddRowCount
                    End If
                End If

                ' Initialize aggregate
                TransportCompany.RowType = EW_ROWTYPE_AGGREGATEINIT
                ' Clears row attributes left over from before. The RenderRow call that follows
                ' then runs with the aggregate-init row type set on the line above, before any
                ' data row.
                TransportCompany.ResetAttrs()
                TransportCompany_list.RenderRow()
                ' RowCnt counts only rows actually written in the body. It feeds each row's anchor
                ' name below, so it must start at 0 here.
                TransportCompany_list.RowCnt = 0
                Dim EOF As Boolean = False
                ' Runs until RecCnt reaches StopRec. For the 21 to 40 example it runs twenty times
                ' after the skip, writing rows with RowCnt 1 to 20.
                Do While TransportCompany_list.RecCnt < TransportCompany_list.StopRec
                    ' In gridadd mode the recordset is never read. Once Read returns False, EOF
                    ' stays true and no more reads are made, but RecCnt still goes up each time
                    ' until it reaches StopRec.
                    If TransportCompany.CurrentAction <> "gridadd" AndAlso Not EOF Then
                        EOF = Not TransportCompany_list.Recordset.Read()
                    End If
                    TransportCompany_list.RecCnt += 1
                    ' Records before StartRec are counted but not written. After the skip above
                    ' this holds for every pass; it matters if the skip read fewer records than
                    ' asked.
                    If TransportCompany_list.RecCnt >= TransportCompany_list.StartRec Then
                        TransportCompany_list.RowCnt += 1
                        ' KeyCount takes RowIndex, converted by ew_ConvertToInt, for each written
                        ' row.
                        TransportCompany_list.KeyCount = ew_ConvertToInt(TransportCompany_list.RowIndex)

                        ' Init row class and style
                        TransportCompany.ResetAttrs()
                        ' Each row starts with no CSS class, so a class set while rendering one
                        ' row does not carry over to the next.
                        TransportCompany.CssClass = ""
                        If TransportCompany.CurrentAction = "gridadd" Then
                        Else
                            ' Copies the current record's values into the TransportCompany fields
                            ' before RenderRow formats them. It runs on the recordset's current
                            ' position, just advanced by Read above.
                            TransportCompany_list.LoadRowValues(TransportCompany_list.Recordset) ' Load row values
                        End If
                        ' The view row type makes RenderRow build the display values
                        ' (ListViewValue, CellAttributes, ViewAttributes) that the cells below
                        ' write.
                        TransportCompany.RowType = EW_ROWTYPE_VIEW ' Render view
                        ' Adds client handlers for mouseover, mouseout and click to the row
                        ' attributes. This must come before RenderRow and before RowAttributes is
                        ' written, or the row would have no highlight or select behaviour.
                        ew_SetAttr(TransportCompany.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                        ' RenderRow must come before the cells are written, since every cell reads
                        ' values and attributes it has just computed for this record.
                        ' RenderListOptions then refreshes the per-row options used by the two
                        ' ListOptions renders.
                        TransportCompany_list.RenderRow()
                        TransportCompany_list.RenderListOptions()
                        __w.Write(vbCrLf & vbTab & "<tr")
                        ' RowAttributes is written inside the opening tr, so it includes the event
                        ' handlers set above.
                        __w.Write(TransportCompany.RowAttributes)
                        __w.Write(">" & vbCrLf)

                        ' Render list options (body, left)
                        TransportCompany_list.ListOptions.Render("body", "left")
                        ' Each visible field writes a td with its CellAttributes and a div with
                        ' its ViewAttributes holding ListViewValue. The same pattern follows for
                        ' the other text columns.
                        If TransportCompany.TransportCompanyID.Visible Then ' TransportCompanyID
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.TransportCompanyID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.TransportCompanyID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.TransportCompanyID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<a name=""")
                            ' The anchor is named from PageObjName, "_row_" and RowCnt, so the
                            ' third row on the page gets a name ending in "_row_3". Only the
                            ' TransportCompanyID cell writes it, so hiding that column removes the
                            ' anchors.
                            __w.Write(TransportCompany_list.PageObjName & "_row_" & CStr(TransportCompany_list.RowCnt))
                            __w.Write(""" id=""")
                            __w.Write(TransportCompany_list.PageObjName & "_row_" & CStr(TransportCompany_list.RowCnt))
                            __w.Write("""></a></td>" & vbCrLf & vbTab)
                        End If
                        ' Same cell pattern, writing the formatted TransportCompanyName.
                        If TransportCompany.TransportCompanyName.Visible Then ' TransportCompanyName
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.TransportCompanyName.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.TransportCompanyName.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.TransportCompanyName.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Same cell pattern for the field named Sort.
                        If TransportCompany.Sort.Visible Then ' Sort
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.Sort.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.Sort.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.Sort.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Show is written as a disabled checkbox, not as text.
                        If TransportCompany.Show.Visible Then ' Show
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.Show.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            ' The checkbox is checked only when the raw CurrentValue, turned into
                            ' a string, is exactly "1". Any other value, including empty, leaves
                            ' it unchecked.
                            If Convert.ToString(TransportCompany.Show.CurrentValue) = "1" Then
                                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                                __w.Write(TransportCompany.Show.ListViewValue)
                                ' The checkbox is disabled so the value cannot be changed from the
                                ' list. Its onclick resets the form as well.
                                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                            Else
                                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                                __w.Write(TransportCompany.Show.ListViewValue)
                                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Same text cell pattern as the earlier fields, for UserID_Add.
                        If TransportCompany.UserID_Add.Visible Then ' UserID_Add
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.UserID_Add.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.UserID_Add.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.UserID_Add.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Same cell pattern for Date_Add. Any date formatting is already in
                        ' ListViewValue.
                        If TransportCompany.Date_Add.Visible Then ' Date_Add
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.Date_Add.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.Date_Add.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.Date_Add.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Same cell pattern for UserID_Edit.
                        If TransportCompany.UserID_Edit.Visible Then ' UserID_Edit
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.UserID_Edit.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.UserID_Edit.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.UserID_Edit.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Same cell pattern for Date_Edit, the last field column before the
                        ' right-side list options.
                        If TransportCompany.Date_Edit.Visible Then ' Date_Edit
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(TransportCompany.Date_Edit.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(TransportCompany.Date_Edit.ViewAttributes)
                            __w.Write(">")
                            __w.Write(TransportCompany.Date_Edit.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If

                        ' Render list options (body, right)
                        TransportCompany_list.ListOptions.Render("body", "right")
                        ' Closes this record's row. The next pass reads the next record, or only
                        ' counts if EOF or gridadd applies.
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                    End If
                Loop
                ' Closes the tbody and the data table opened before the header row. This runs only
                ' when there were records.
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            ' Closes the middle-panel div and the grid form opened before the record check, so
            ' both are closed whether or not a table was written.
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The recordset is closed and disposed once the rows are written. Nothing after this
            ' point reads it; the lower pager uses only the pager object and the counts.
            If TransportCompany_list.Recordset IsNot Nothing Then
                TransportCompany_list.Recordset.Close()
                TransportCompany_list.Recordset.Dispose()
            End If
            ' The lower panel needs records as well as normal view. The upper panel has no record
            ' check, so an empty list shows its message only at the top.
            If TransportCompany_list.TotalRecs > 0 Then
                If ew_Empty(TransportCompany.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    ' Same rule as the upper panel: no pager form while rows are being added or
                    ' edited in the grid.
                    If TransportCompany.CurrentAction <> "gridadd" AndAlso TransportCompany.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' Normally the pager already exists from the upper panel and is reused. It
                        ' is created here only if that panel did not build it.
                        If TransportCompany_list.Pager Is Nothing Then
                            TransportCompany_list.Pager = New cPrevNextPager(TransportCompany_list.StartRec, TransportCompany_list.DisplayRecs, TransportCompany_list.TotalRecs)
                        End If
                        ' The lower pager repeats the upper one button for button, linking each
                        ' enabled button to PageUrl with its Start record.
                        If TransportCompany_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            ' First-page button, linked only when enabled.
                            If TransportCompany_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(TransportCompany_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(TransportCompany_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            ' Previous-page button, written the same way as the first-page button.
                            If TransportCompany_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(TransportCompany_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(TransportCompany_list.Pager.PrevButton.Start)
                                __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            ' Second pageno field, filled from the same CurrentPage as the upper
                            ' pager.
                            __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                            __w.Write("pageno")
                            __w.Write(""" id=""")
                            __w.Write("pageno")
                            __w.Write(""" value=""")
                            __w.Write(TransportCompany_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            ' Next-page button. Its Start is the first record of the following
                            ' page.
                            If TransportCompany_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(TransportCompany_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(TransportCompany_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            ' Last-page button, linked to the Start of the final page when
                            ' enabled.
                            If TransportCompany_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(TransportCompany_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(TransportCompany_list.Pager.LastButton.Start)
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
                            __w.Write(TransportCompany_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            ' Writes the same record range as the upper panel, from the same
                            ' FromIndex, ToIndex and RecordCount.
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(TransportCompany_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(TransportCompany_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(TransportCompany_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            ' Same permission and search messages as the upper panel, used when
                            ' the pager reports no records.
                            If Security.CanList Then
                                If TransportCompany_list.SearchWhere = "0=101" Then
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
                        If TransportCompany_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            ' Hidden "t" field and RecPerPage selector, as in the upper panel.
                            ' Submitting either pager form sends the same values.
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""TransportCompany"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            ' Marks the option matching DisplayRecs. A value other than 20, 50 or
                            ' 100 leaves none marked.
                            If TransportCompany_list.DisplayRecs = 20 Then
                                __w.Write(" selected=""selected""")
                            End If
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If TransportCompany_list.DisplayRecs = 50 Then
                                __w.Write(" selected=""selected""")
                            End If
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If TransportCompany_list.DisplayRecs = 100 Then
                                __w.Write(" selected=""selected""")
                            End If
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                    ' Repeats the add link below the grid, again only when Security.CanAdd allows
                    ' it.
                    If Security.CanAdd Then
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(TransportCompany_list.AddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("AddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' Closes the outer ewGrid table opened before the upper panel.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            If TransportCompany.Export = "" AndAlso TransportCompany.CurrentAction = "" Then
            End If
            ' ShowPageFooter runs after the grid table closes, in both normal and export views.
            TransportCompany_list.ShowPageFooter()
            ' The startup script block is written only in normal view, so export output contains
            ' no script.
            If ew_Empty(TransportCompany.Export) Then
                __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
            End If
        End Sub

        ''' <summary>
        ''' Sets up the page: encoding, master page, culture, and the one content template whose
        ''' markup comes from __RenderContent.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As TransportCompanylist)
            ' Code page 65001 is the Windows identifier for UTF-8. It matches the UTF-8 resource
            ' text written during render.
            __ctrl.CodePage = 65001
            ' The content below is placed into the named placeholder of masterpage.master, one of
            ' the listed file dependencies.
            __ctrl.MasterPageFile = "masterpage.master"
            ' The culture is set up before the content template is added, so later phrase and
            ' format lookups use it.
            Me.InitializeCulture()
            ' Registers the "Content" template. Its builder is __BuildControlContent, which
            ' attaches the render delegate.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Adds a literal line break as the page's only direct parsed child.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' Runs while the framework sets up the page, before the request's lifecycle events. The
        ''' order matters: the string resource must be attached before the tree is built and
        ''' rendered, and dependencies are added last.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Points the page at the shared string resource from offset 0. Without this,
            ' WriteUTF8ResourceString in __RenderContent would have no resource to read.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed integer as this page type's hash code. The method always returns the
        ''' same value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1133043307
        End Function

        ''' <summary>
        ''' Passes the request straight to the base implementation, which runs the normal page
        ''' lifecycle, including FrameworkInitialize and rendering.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
