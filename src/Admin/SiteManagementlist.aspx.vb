Partial Public Class SiteManagementlist
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Holds the page object that Page_Load builds. Page_Unload disposes it only when it is not
    ''' Nothing, so if Page_Load fails before construction, the cleanup is skipped.
    ''' </summary>
    Public SiteManagement_list As cSiteManagement_list

    '
    ' Page Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page init
        SiteManagement_list = New cSiteManagement_list(Me)

        ' Page main processing
        CurrentPage = SiteManagement_list
        ' Page_Init must run before Page_Main. It creates Security, checks login and list
        ' permission, sets the export mode and builds the list and export options that Page_Main
        ' may later hide.
        SiteManagement_list.Page_Init()
        ' Buffering is switched on after Page_Init and before the header and main processing, so
        ' the output they write stays in the buffer until the response is flushed.
        Response.Buffer = True
        ew_Header(False)
        ' Page_Main only settles paging, sort and filter state in the table object and session. It
        ' does not call LoadRecordset, SetUpStartRec or RenderRow.
        SiteManagement_list.Page_Main()
    End Sub

    '
    ' Page Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispose calls Page_Terminate with an empty url. The unload events fire and the
        ' connection and table object are released, but no redirect happens.
        If SiteManagement_list IsNot Nothing Then SiteManagement_list.Dispose()
    End Sub

    '
    ' Page class
    '
    Public Class cSiteManagement_list
        Inherits AspNetMakerPage
        Implements System.IDisposable

        '
        Public ViewUrl As String = ""
        ''' <summary>
        ''' Built in the constructor from PageUrl plus export=print. SetupExportOptions uses it as
        ''' the href of the printer-friendly link.
        ''' </summary>
        Public ExportPrintUrl As String = ""
        ''' <summary>
        ''' PageHeader and PageFooter pass ByRef through Page_DataRendering and Page_DataRendered,
        ''' which may change them. Each is written in a paragraph only when it is non-empty.
        ''' </summary>
        Public PageHeader As String = ""
        Public PageFooter As String = ""
        ''' <summary>
        ''' Rows per page. A value of -1 means all rows (from RecPerPage=all) and 20 is the default.
        ''' SetUpStartRec exits at 0 because this value is used as a divisor there.
        ''' </summary>
        Public DisplayRecs As Integer
        ''' <summary>
        ''' One-based index of the first row on the current page. SetUpStartRec keeps it on a page
        ''' boundary, a multiple of DisplayRecs plus one, and mirrors it in
        ''' SiteManagement.StartRecordNumber.
        ''' </summary>
        Public StartRec As Integer
        Public StopRec As Integer
        ''' <summary>
        ''' Set by LoadRecordset from a count query, or by counting the reader's rows when that
        ''' query fails. A value of -1 means the count is unknown.
        ''' </summary>
        Public TotalRecs As Integer
        ''' <summary>
        ''' Page_Main appends this to the list filter through ew_AddFilter. Nothing in this class
        ''' assigns it.
        ''' </summary>
        Public SearchWhere As String

        ''' <summary>
        ''' The setter appends rather than replaces. It reads the current session text, merges the
        ''' new value into it with ew_AddMessage and stores the result, so messages set during one
        ''' request build up until ShowMessage clears them.
        ''' </summary>
        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                ' Convert.ToString turns a missing session entry (Nothing) into an empty string
                ' before the merge.
                Dim ss As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(ss, v)
                ew_Session("Travel_System_Centralized_Message") = ss
            End Set
        End Property

        ''' <summary>
        ''' Works like Message but uses its own session key. ShowMessage writes it with the
        ''' ewErrorMessage class.
        ''' </summary>
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                Dim ss As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(ss, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = ss
            End Set
        End Property

        ''' <summary>
        ''' Works like Message but uses its own session key. ShowMessage writes it with the
        ''' ewSuccessMessage class.
        ''' </summary>
        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                Dim ss As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(ss, v)
                ew_Session("Travel_System_Centralized_Success_Message") = ss
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            ' Each of the three messages goes through Message_Showing, which can change it ByRef,
            ' and is written with its own CSS class. Its session key is emptied only when it was
            ' displayed, so each stored message appears once and then is gone.
            Dim sMessage, sSuccessMessage, sErrorMessage As String
            sMessage = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ' Clearing right after writing keeps a later request from showing the same message
                ' again.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If
            sSuccessMessage = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If
            sErrorMessage = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ' Validate page request
        Public Function IsPageRequest() As Boolean
            ' With tokens in URLs, the request belongs to this page only if "t" names this table.
            ' A query-string "t" overrides the posted form's value, so a posted match followed by
            ' a different ?t= gives False. Without tokens, every request is accepted.
            If SiteManagement.UseTokenInUrl Then
                Dim bPageRequest As Boolean = False
                If Not ObjForm Is Nothing Then
                    bPageRequest = (SiteManagement.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    bPageRequest = (SiteManagement.TableVar = ew_Get("t"))
                End If
                Return bPageRequest
            Else
                Return True
            End If
        End Function

        ' Paging url
        Public ReadOnly Property PageUrl() As String
            Get
                ' The URL always ends with "?" or "&", so callers can append a parameter directly,
                ' as the constructor does with export=print.
                Dim sUrl As String = ew_CurrentPage() & "?"
                If SiteManagement.UseTokenInUrl Then sUrl &= "t=" & SiteManagement.TableVar & "&"
                Return sUrl
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes go to the parent page's field. The constructor's Nothing check
        ''' therefore creates the table object only when the parent page has none yet.
        ''' </summary>
        Public Property SiteManagement() As cSiteManagement
            Get
                Return ParentPage.SiteManagement
            End Get
            Set(ByVal v As cSiteManagement)
                ParentPage.SiteManagement = v
            End Set
        End Property

        '
        ' Page ID
        '
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent page must be set first, because the SiteManagement property used a few
            ' lines below reads ParentPage.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "list"

            ' Page object name
            m_PageObjName = "SiteManagement_list"

            ' Page object type name
            m_PageObjTypeName = "cSiteManagement_list"

            ' Initialize language object
            If Me.Language Is Nothing Then Me.Language = New cLanguage(Me)

            ' Initialize table object
            If SiteManagement Is Nothing Then SiteManagement = New cSiteManagement(Me)

            ' Table object (SiteManagement)
            m_TableName = "SiteManagement"
            ' The same table object becomes both this page's table and CurrentTable.
            m_Table = SiteManagement
            CurrentTable = SiteManagement
            ' Computed in the constructor, so the link comes from PageUrl alone and does not
            ' depend on the export parameter that Page_Init reads later.
            ExportPrintUrl = PageUrl & "export=print"

            ' Initialize connection
            If Me.Conn Is Nothing Then Me.Conn = New cConnection()
            ' List options
            ListOptions = New cListOptions

            ' Export options
            ExportOptions = New cListOptions
            ' Export links are wrapped in span tags and separated by two non-breaking spaces.
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
        End Sub

        '
        '  Page_Init
        '
        Public Sub Page_Init()
            Dim iInlineAddCnt As Integer
            Security = New cAdvancedSecurity(Me)
            ' An automatic login is tried first. If the user is still not logged in, the URL is
            ' saved and Page_Terminate redirects to login.aspx. Response.Redirect with one
            ' argument ends the request, so later steps do not run.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' The user level is loaded between the two TablePermission hooks. The login check is
            ' then repeated, and the list-permission check follows.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A user without list permission is also sent to the login page after the current URL
            ' is saved.
            If Not Security.CanList() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.UserID_Loading()
            ' A user ID is loaded only for a logged-in user, between the UserID_Loading and
            ' UserID_Loaded hooks.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()
            ' The export mode comes from the query "export" first, then from the posted
            ' "exporttype". When neither is given, the current URL is kept as ExportReturnUrl
            ' instead.
            If ew_Get("export") <> "" Then
                SiteManagement.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                SiteManagement.Export = ew_Post("exporttype")
            Else
                SiteManagement.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = SiteManagement.Export ' Get export parameter, used in header
            gsExportFile = SiteManagement.TableVar ' Get export file, used in header
            iInlineAddCnt = ew_ConvertToInt(ew_Get("gridaddcnt"))
            ' Only a count above zero sets GridAddRowCount. Any other value leaves it unchanged.
            If iInlineAddCnt > 0 Then  ' Grid add
                SiteManagement.GridAddRowCount = iInlineAddCnt
            End If

            ' Setup list options
            SetupListOptions()

            ' Setup export options
            SetupExportOptions()
            ' The parent's loading hook and this page's Page_Load event run after the options are
            ' set up, so the event can still adjust them.
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        '
        '  Page_Terminate
        '
        ' Page Class Destructor
        Public Sub Dispose() Implements System.IDisposable.Dispose
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' The order is: the unload events run, then Page_Redirecting (which can change url ByRef),
        ''' then the connection and table object are disposed, then a redirect happens if url is
        ''' still non-empty. A handler that empties url cancels the redirect.
        ''' </summary>
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global page unloaded event
            ParentPage.Page_Unloaded()

            ' Page Redirecting event
            Page_Redirecting(url)

            ' Close connection
            Conn.Dispose()

            ' Clean up table object
            SiteManagement.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                ' Clear discards any buffered output so that only the redirect response is sent.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        '
        '  Page_Main
        '
        Public Recordset As System.Data.SqlClient.SqlDataReader
        Public Pager As Object
        Public RecCnt As Integer
        Public RowCnt As Integer
        Public RowIndex As Object
        Public KeyCount As Integer = 0
        Public ListOptions As cListOptions ' Row list options
        Public ExportOptions As cListOptions ' Export options

        Public Sub Page_Main()

            ' Initialize
            DisplayRecs = 20
            ' The default of 20 applies until SetUpDisplayRecs or the session value replaces it
            ' below.
            RecCnt = 0
            Dim sFilter As String = ""

            If IsPageRequest() Then ' Validate request

                ' Load Table Record Settings
                SetUpDisplayRecs()

                ' Reset command
                ResetCmd()
                ' In export mode or grid add/edit mode, both the row options and the export links
                ' are hidden.
                If ew_NotEmpty(SiteManagement.Export) OrElse SiteManagement.CurrentAction = "gridadd" OrElse SiteManagement.CurrentAction = "gridedit" Then
                    ' Hide List options
                    ListOptions.HideAllOptions()
                    ExportOptions.HideAllOptions()
                End If

                ' Set up sorting order
                SetUpSortOrder()
            End If
            ' The session value wins. A value of -1 or any positive number is kept; 0 or any other
            ' negative number falls back to 20. For example, RecPerPage=50 is saved by
            ' SetUpDisplayRecs and read back here as 50.
            If SiteManagement.RecordsPerPage = -1 OrElse SiteManagement.RecordsPerPage > 0 Then
                DisplayRecs = SiteManagement.RecordsPerPage ' Restore from Session
            Else
                DisplayRecs = 20
            End If

            ' Load sorting order
            LoadSortOrder()

            ' Build filter
            sFilter = ""
            ' "(0=1)" matches no row, so a user without list permission gets an empty list.
            If Not Security.CanList() Then sFilter = "(0=1)" ' Filter all records
            ew_AddFilter(sFilter, SearchWhere)
            ' The built filter is stored as SessionWhere and CurrentFilter is emptied.
            ' LoadRecordset later passes CurrentFilter to Recordset_Selecting.
            SiteManagement.SessionWhere = sFilter
            SiteManagement.CurrentFilter = ""
        End Sub

        ' Set up number of records displayed per page
        Sub SetUpDisplayRecs()
            ' A numeric value is used as given, "all" in any case gives -1, and any other text
            ' gives 20. Any non-empty value moves paging back to row 1, so the page does not start
            ' past the end after the size changes.
            Dim sWrk As String = ew_Get("RecPerPage")
            If sWrk <> "" Then
                If IsNumeric(sWrk) Then
                    DisplayRecs = ew_ConvertToInt(sWrk)
                Else
                    If ew_SameText(sWrk, "all") Then ' Display all records
                        DisplayRecs = -1
                    Else
                        DisplayRecs = 20 ' Non-numeric, load default
                    End If
                End If
                SiteManagement.RecordsPerPage = DisplayRecs ' Save to Session
                StartRec = 1
                SiteManagement.StartRecordNumber = StartRec
            End If
        End Sub

        ' Set up sorting order
        Sub SetUpSortOrder()

            ' Check for an order parameter
            If ew_Get("order") <> "" Then
                ' The requested order is stored and then offered to each sortable field through
                ' UpdateSort. Paging returns to the first row so the new order is viewed from its
                ' start.
                SiteManagement.CurrentOrder = ew_Get("order")
                SiteManagement.CurrentOrderType = ew_Get("ordertype")

                ' Field TitleAR
                SiteManagement.UpdateSort(SiteManagement.TitleAR)

                ' Field TitleEN
                SiteManagement.UpdateSort(SiteManagement.TitleEN)

                ' Field SortAR
                SiteManagement.UpdateSort(SiteManagement.SortAR)

                ' Field SortEN
                SiteManagement.UpdateSort(SiteManagement.SortEN)

                ' Field ViewsAR
                SiteManagement.UpdateSort(SiteManagement.ViewsAR)

                ' Field ViewsEN
                SiteManagement.UpdateSort(SiteManagement.ViewsEN)
                SiteManagement.StartRecordNumber = 1 ' Reset start position
            End If
        End Sub

        ' Load sorting order
        Sub LoadSortOrder()
            ' An order already in the session is kept. Only when it is empty is the table's
            ' default SqlOrderBy used and saved into the session.
            Dim sOrderBy As String = SiteManagement.SessionOrderBy
            If sOrderBy = "" Then
                If SiteManagement.SqlOrderBy <> "" Then
                    sOrderBy = SiteManagement.SqlOrderBy
                    SiteManagement.SessionOrderBy = sOrderBy
                End If
            End If
        End Sub

        ' Reset command
        ' cmd=resetsort (Reset sort parameters)
        Sub ResetCmd()
            ' Check if reset command
            If ew_Get("cmd") <> "" Then

                ' Get reset cmd
                Dim sCmd As String = ew_Get("cmd")

                ' Reset sort
                If ew_SameText(sCmd, "resetsort") Then
                    ' resetsort clears the session order and the Sort of every sortable field.
                    Dim sOrderBy As String = ""
                    SiteManagement.SessionOrderBy = sOrderBy
                    SiteManagement.TitleAR.Sort = ""
                    SiteManagement.TitleEN.Sort = ""
                    SiteManagement.SortAR.Sort = ""
                    SiteManagement.SortEN.Sort = ""
                    SiteManagement.ViewsAR.Sort = ""
                    SiteManagement.ViewsEN.Sort = ""
                End If

                ' Reset start position
                StartRec = 1
                ' Any non-empty cmd, not only resetsort, sends paging back to the first row.
                SiteManagement.StartRecordNumber = StartRec
            End If
        End Sub

        ' Set up list options
        Public Sub SetupListOptions()
            Dim item As cListOption

            ' "view"
            item = ListOptions.Add("view")
            item.CssStyle = "white-space: nowrap;"
            ' The view option is visible only for users with view permission.
            item.Visible = Security.CanView()
            item.OnLeft = False
            ListOptions_Load()
        End Sub

        'Render list options
        Public Sub RenderListOptions()
            ' Defaults are loaded first. The view link is built from ViewUrl, which RenderRow sets
            ' from the current row, so RenderRow must run for that row before this.
            ListOptions.LoadDefault()

            ' "view"
            If Security.CanView() AndAlso ListOptions.GetItem("view").Visible Then
                Dim oListOpt As cListOption
                oListOpt = ListOptions.GetItem("view")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & ViewUrl & """>" & Language.Phrase("ViewLink") & "</a>"
            End If

            ' Call ListOptions_Rendered event
            ListOptions_Rendered()
        End Sub

        ' Set up starting record parameters
        Sub SetUpStartRec()
            ' Needs TotalRecs, so LoadRecordset must run first. A "start" row number takes
            ' precedence over "pageno", and both are read only when IsPageRequest holds.
            Dim sWrk As String

            ' Check for a START parameter
            If DisplayRecs = 0 Then Exit Sub
            If IsPageRequest() Then
                sWrk = ew_Get("start")
                If sWrk <> "" AndAlso IsNumeric(sWrk) Then
                    StartRec = ew_ConvertToInt(sWrk)
                    SiteManagement.StartRecordNumber = StartRec
                Else
                    sWrk = ew_Get("pageno")
                    If sWrk <> "" AndAlso IsNumeric(sWrk) Then
                        Dim nPageNo As Integer = ew_ConvertToInt(sWrk)
                        ' Page number to first row, clamped to the range of real pages. With
                        ' DisplayRecs 20 and TotalRecs 45: pageno=3 gives 41; pageno=5 gives 81,
                        ' which is clamped to (44\20)*20+1 = 41; pageno=0 gives -19, which becomes
                        ' 1.
                        StartRec = (nPageNo - 1) * DisplayRecs + 1
                        If StartRec <= 0 Then
                            StartRec = 1
                        ElseIf StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 Then
                            StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                        End If
                        SiteManagement.StartRecordNumber = StartRec
                    End If
                End If
            End If
            ' The session value is read back, so a start position saved by an earlier request
            ' applies when no parameter is given.
            StartRec = SiteManagement.StartRecordNumber

            ' Check if correct start record counter
            If StartRec <= 0 Then ' Avoid invalid start record counter
                ' A value of zero or below is reset to the first row.
                StartRec = 1 ' Reset start record counter
                SiteManagement.StartRecordNumber = StartRec
            ElseIf StartRec > TotalRecs Then ' Avoid starting record > total records
                ' Moves to the first row of the last page. With TotalRecs 0, (-1)\20 truncates to
                ' 0, giving 1.
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to last page first record
                SiteManagement.StartRecordNumber = StartRec
            ElseIf (StartRec - 1) Mod DisplayRecs <> 0 Then
                ' Rounds down to a page boundary. With DisplayRecs 20, a start of 30 becomes
                ' (29\20)*20+1 = 21.
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to page boundary
                SiteManagement.StartRecordNumber = StartRec
            End If
        End Sub

        ' Load recordset
        Public Function LoadRecordset() As System.Data.SqlClient.SqlDataReader

            ' Call Recordset Selecting event
            Dim sFilter As String = SiteManagement.CurrentFilter
            ' Recordset_Selecting can change the filter ByRef. The result is stored back in
            ' CurrentFilter before ListSQL and SelectCountSQL are read.
            SiteManagement.Recordset_Selecting(sFilter)
            SiteManagement.CurrentFilter = sFilter

            ' Load List page SQL
            Dim ssql As String = SiteManagement.ListSQL

            ' Get total number of records
            TotalRecs = -1
            Try
                Dim ssqlwrk As String = SiteManagement.SelectCountSQL
                ' Any exception from the count query leaves TotalRecs at -1, which triggers the
                ' row-counting fallback below.
                TotalRecs = Conn.ExecuteScalar(ssqlwrk)
            Catch
                TotalRecs = -1
            End Try
            Dim rs As System.Data.SqlClient.SqlDataReader = Conn.GetDataReader(ssql)
            ' The fallback reads the whole reader to count rows, closes it and reopens a fresh
            ' reader with the same SQL, because a SqlDataReader is forward-only. A reader with no
            ' rows leaves TotalRecs at -1.
            If TotalRecs < 0 AndAlso rs IsNot Nothing AndAlso rs.HasRows Then
                TotalRecs = 0
                Do While rs.Read
                    TotalRecs += 1
                Loop
                rs.Close()
                rs = Conn.GetDataReader(ssql)
            End If
            ' The reader goes through Recordset_Selected and is then returned open to the caller.
            SiteManagement.Recordset_Selected(rs)
            Return rs
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As System.Data.SqlClient.SqlDataReader)

            ' Check if recordset is valid
            If dr Is Nothing Then Exit Sub

            ' Get the field contents
            Dim oData As System.Collections.Specialized.OrderedDictionary = Conn.GetRow(dr)

            ' Call Row_Selected event
            SiteManagement.Row_Selected(oData)
            ' Values are copied by column name after Row_Selected, which receives the dictionary
            ' and can change it first. A Nothing reader changes nothing, so the fields keep the
            ' previous row's values.
            SiteManagement.SiteManagementID.DbValue = oData("SiteManagementID")
            SiteManagement.TitleAR.DbValue = oData("TitleAR")
            SiteManagement.TitleEN.DbValue = oData("TitleEN")
            SiteManagement.SortAR.DbValue = oData("SortAR")
            SiteManagement.SortEN.DbValue = oData("SortEN")
            SiteManagement.ViewsAR.DbValue = oData("ViewsAR")
            SiteManagement.ViewsEN.DbValue = oData("ViewsEN")
        End Sub

        ' Render row values based on field settings
        Public Sub RenderRow()
            ' ViewUrl is captured before rendering so that RenderListOptions links the view option
            ' to this row.
            ViewUrl = SiteManagement.ViewUrl

            'Call Row_Rendering event
            SiteManagement.Row_Rendering()

            ' Render row for view
            If SiteManagement.RowType = enumRowType.rtView Then

                ' TitleAR
                SiteManagement.TitleAR.ViewValue = SiteManagement.TitleAR.CurrentValue
                ' For view rows, each field shows its CurrentValue without formatting, and its
                ' custom attributes are cleared.
                SiteManagement.TitleAR.ViewCustomAttributes = ""

                ' TitleEN
                SiteManagement.TitleEN.ViewValue = SiteManagement.TitleEN.CurrentValue
                SiteManagement.TitleEN.ViewCustomAttributes = ""

                ' SortAR
                SiteManagement.SortAR.ViewValue = SiteManagement.SortAR.CurrentValue
                SiteManagement.SortAR.ViewCustomAttributes = ""

                ' SortEN
                SiteManagement.SortEN.ViewValue = SiteManagement.SortEN.CurrentValue
                SiteManagement.SortEN.ViewCustomAttributes = ""

                ' ViewsAR
                SiteManagement.ViewsAR.ViewValue = SiteManagement.ViewsAR.CurrentValue
                SiteManagement.ViewsAR.ViewCustomAttributes = ""

                ' ViewsEN
                SiteManagement.ViewsEN.ViewValue = SiteManagement.ViewsEN.CurrentValue
                SiteManagement.ViewsEN.ViewCustomAttributes = ""
            End If

            ' Call Row_Rendered event
            If SiteManagement.RowType <> enumRowType.rtAggregateInit Then
                ' Row_Rendered runs for every row type except aggregate-init rows.
                SiteManagement.Row_Rendered()
            End If
        End Sub

        ' Set up export options
        Public Sub SetupExportOptions()
            Dim item As cListOption

            ' Printer friendly
            item = ExportOptions.Add("print")
            ' The print link points to ExportPrintUrl and is visible by default.
            item.Body = "<a href=""" & ExportPrintUrl & """>" & Language.Phrase("PrinterFriendly") & "</a>"
            item.Visible = True

            ' Hide options for export
            If ew_NotEmpty(SiteManagement.Export) OrElse ew_NotEmpty(SiteManagement.CurrentAction) Then
                ' The export links are hidden during an export or whenever any CurrentAction is
                ' set.
                ExportOptions.HideAllOptions()
            End If
        End Sub

        '
        ' Page Load event
        '
        Public Sub Page_Load()
        End Sub

        '
        ' Page Unload event
        '
        Public Sub Page_Unload()
        End Sub

        '
        ' Page Redirecting event
        '
        Public Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        ' type = ''|'success'|'failure'
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        '
        ' Page Data Rendering event
        '
        Public Sub Page_DataRendering(ByRef header As String)
        End Sub

        '
        ' Page Data Rendered event
        '
        Public Sub Page_DataRendered(ByRef footer As String)
        End Sub

        '
        '  ListOptions Load event
        '
        Public Sub ListOptions_Load()
        End Sub

        '
        '  ListOptions Rendered event
        '
        Public Sub ListOptions_Rendered()
        End Sub

    End Class

End Class
