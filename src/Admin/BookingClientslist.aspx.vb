' Serves a list page for booking-client records: the outer page's Page_Load builds the nested
' cBookingClients_list, registers it as CurrentPage, runs Page_Init and then Page_Main, and
' Page_Unload disposes it. Page_Init handles login and permission checks, export parameters and
' option setup, and Page_Main settles page size, reset and sort commands, and the record filter.
' The table objects are held on the parent page, and paging size, start record, sort order, filter
' and messages are kept in session, so they carry over between requests. SetUpStartRec depends on
' TotalRecs, and LoadRecordset is the only shown code that sets it, so LoadRecordset must run
' first.
#Region "Imports"

Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl

#End Region

''' <summary>
''' ASP.NET page class whose event handlers pass all list work to the nested page object below.
''' </summary>
Public Class BookingClientslist
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    ''' <summary>
    ''' Lives for one request: created in Page_Load and disposed in Page_Unload.
    ''' </summary>
    Public BookingClients_list As cBookingClients_list

#Region "Page_Load"

    ''' <summary>
    ''' The order matters: the constructor prepares the table objects, URLs and connection;
    ''' Page_Init may redirect to login.aspx before any output; only then is the header written and
    ''' Page_Main run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        BookingClients_list = New cBookingClients_list(Me)
        CurrentPage = BookingClients_list
        BookingClients_list.Page_Init()
        ' Buffering holds output on the server, so Page_Terminate can still clear it and redirect
        ' after writing has begun.
        Response.Buffer = True
        ew_Header(False)
        BookingClients_list.Page_Main()
    End Sub

#End Region

#Region "Page_Unload"

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The guard covers a request where Page_Load never assigned the page object.
        If Not BookingClients_list Is Nothing Then
            BookingClients_list.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Page class
    ''' </summary>
    Public Class cBookingClients_list
        Inherits AspNetMakerPage
        Implements IDisposable

#Region "Private variable"

        Dim RsWrk As ArrayList ' ADO Recordset
        Dim drWrk As DbDataReader
        Dim sSqlWrk As String
        Dim sWhereWrk As String
        Dim sFilterWrk As String
        Dim arwrk As String()
        Dim alwrk As ArrayList ' ArrayList object
        Dim odwrk As OrderedDictionary
        Dim armultiwrk As String()

#End Region

#Region "Common page routines"

        ' Paging variables
        Public RecCnt As Integer ' Record count
        Public EditRowCnt As Integer
        Public RowCnt As Integer
        Public RowIndex As Object
        Public KeyCount As Integer = 0 ' Key count
        Public RowAction As String = ""
        Public RowOldKey As String = ""
        Public RecPerRow As Integer
        Public ColCnt As Integer
        Public DbMasterFilter As String
        Public DbDetailFilter As String
        Public MasterRecordExists As Boolean
        Public x__Priv As Integer

        ' Default table filter
        Public ListOptions As cListOptions ' List options
        Public ExportOptions As cListOptions ' Export options
        Public MultiSelectKey As String
        Public RestoreSearch As Boolean

        ' Default URLs
        Public AddUrl As String = ""
        Public EditUrl As String = ""
        Public CopyUrl As String = ""
        Public DeleteUrl As String = ""
        Public ViewUrl As String = ""
        Public ListUrl As String = ""
        Public ExportPrintUrl As String = ""
        Public ExportHtmlUrl As String = ""
        Public ExportExcelUrl As String = ""
        Public ExportWordUrl As String = ""
        Public ExportXmlUrl As String = ""
        Public ExportCsvUrl As String = ""
        Public ExportPdfUrl As String = ""
        Public InlineAddUrl As String = ""
        Public InlineCopyUrl As String = ""
        Public InlineEditUrl As String = ""
        Public GridAddUrl As String = ""
        Public GridEditUrl As String = ""
        Public MultiDeleteUrl As String = ""
        Public MultiUpdateUrl As String = ""

        ' Message
        Public Shadows Property Message() As String
            Get
                ' CStr of a missing session entry gives Nothing, not an empty string.
                Return CStr(ew_Session(EW_SESSION_MESSAGE))
            End Get
            Set(ByVal v As String)
                ' Setting appends to the text already in session through ew_AddMessage instead of
                ' replacing it, so several messages pile up until ShowMessage clears them;
                ' Convert.ToString turns a missing entry into an empty string first.
                Dim sMsg As String = Convert.ToString(ew_Session(EW_SESSION_MESSAGE))
                ew_AddMessage(sMsg, v)
                ew_Session(EW_SESSION_MESSAGE) = sMsg
            End Set
        End Property

        ' Failure message
        Public Shadows Property FailureMessage() As String
            Get
                Return CStr(ew_Session(EW_SESSION_FAILURE_MESSAGE))
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session(EW_SESSION_FAILURE_MESSAGE))
                ew_AddMessage(sMsg, v)
                ew_Session(EW_SESSION_FAILURE_MESSAGE) = sMsg
            End Set
        End Property

        ' Success message
        Public Shadows Property SuccessMessage() As String
            Get
                Return CStr(ew_Session(EW_SESSION_SUCCESS_MESSAGE))
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session(EW_SESSION_SUCCESS_MESSAGE))
                ew_AddMessage(sMsg, v)
                ew_Session(EW_SESSION_SUCCESS_MESSAGE) = sMsg
            End Set
        End Property

        ' Show message
        Public Shadows Sub ShowMessage()
            ' Shows the general, success and failure messages in that order; each passes through
            ' Message_Showing, which may rewrite it by reference before it is written.
            Dim sErrorMessage As [String]
            Dim sMessage As [String] = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ' Clearing only after display makes each message appear once; if the hook empties
                ' the text, the session entry is left as it was.
                ew_Session(EW_SESSION_MESSAGE) = "" ' Clear message in Session
            End If
            Dim sSuccessMessage As [String] = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session(EW_SESSION_SUCCESS_MESSAGE) = "" ' Clear message in Session
            End If
            sErrorMessage = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session(EW_SESSION_FAILURE_MESSAGE) = "" ' Clear message in Session
            End If
        End Sub

        ' Page URL
        Public Shadows ReadOnly Property PageUrl() As String
            Get
                ' The URL always ends in "?" or "&", so callers can append "key=value" directly,
                ' e.g. "<current page>?t=<TableVar>&" plus "export=csv".
                Dim sUrl As String = ew_CurrentPage() & "?"
                If BookingClients.UseTokenInUrl Then sUrl = sUrl & "t=" & BookingClients.TableVar & "&"
                Return sUrl
            End Get
        End Property

        ' Show Page Header
        Public Shadows PageHeader As String = ""

        Public Shadows Sub ShowPageHeader()
            ' Page_DataRendering gets the header by reference and may change or blank it; nothing
            ' is written when it ends up empty.
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Shadows PageFooter As String = ""

        Public Shadows Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ''' <summary>
        ''' DisplayRecs of -1 means all records; StartRec is 1-based; TotalRecs is -1 until a count
        ''' succeeds.
        ''' </summary>
        Public DisplayRecs As Integer
        Public StartRec As Integer
        Public StopRec As Integer
        Public TotalRecs As Integer
        Public RecRange As Integer
        Public SearchWhere As String

        ' Is page request
        Public Shadows Function IsPageRequest() As Boolean
            ' Without a URL token every request counts as this page's; with one, the "t" value
            ' must equal TableVar, and a missing "t" gives False.
            If BookingClients.UseTokenInUrl Then ' Use token in URL
                Dim bResult As [Boolean] = False
                If ObjForm IsNot Nothing Then
                    bResult = (BookingClients.TableVar = ObjForm.GetValue("t"))
                End If
                ' A query-string "t" overrides the posted form value when both are present.
                If ew_Get("t") <> "" Then
                    bResult = (BookingClients.TableVar = ew_Get("t"))
                End If
                Return bResult
            Else
                Return True
            End If
        End Function

#End Region

#Region "Page properties"

        Public ReadOnly Property AspNetPage() As BookingClientslist
            Get
                ' CType throws if the parent page is a different subclass of the base page type.
                Return CType(m_ParentPage, BookingClientslist)
            End Get
        End Property

        Public Shadows Property BookingClients() As cBookingClients
            Get
                ' The table object is stored on the parent page, so every page object sharing that
                ' parent sees the same instance and its state.
                Return ParentPage.BookingClients
            End Get
            Set(ByVal v As cBookingClients)
                ParentPage.BookingClients = v
            End Set
        End Property

        Public Shadows Property Users() As cUsers
            Get
                Return ParentPage.Users
            End Get
            Set(ByVal v As cUsers)
                ParentPage.Users = v
            End Set
        End Property

#End Region

#Region "Page Class constructor"

        ''' <summary>
        ''' Page class constructor
        ''' </summary>
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' Language, table and connection objects are created only when missing, so objects
            ' already on the parent are reused.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "list"
            m_PageObjName = "BookingClients_list"
            m_PageObjTypeName = "cBookingClients_list"

            ' Language object

            If (Me.Language Is Nothing) Then Me.Language = New cLanguage(Me)

            ' Initialize table object

            If (BookingClients Is Nothing) Then BookingClients = New cBookingClients(Me)

            ' Initialize users table object

            If (Users Is Nothing) Then Users = New cUsers(Me)

            ' Table object (BookingClients)
            m_TableName = "BookingClients"
            ' Set after the table object is sure to exist, so m_Table and CurrentTable never hold
            ' Nothing here.
            m_Table = BookingClients
            CurrentTable = BookingClients

            ' Export options
            ExportPrintUrl = PageUrl & "export=print"
            ' PageUrl reads UseTokenInUrl from the table object, so these URLs can only be built
            ' after BookingClients exists; each comes out as "<page>?export=xml" or
            ' "<page>?t=<TableVar>&export=xml".
            ExportExcelUrl = PageUrl & "export=excel"
            ExportWordUrl = PageUrl & "export=word"
            ExportHtmlUrl = PageUrl & "export=html"
            ExportXmlUrl = PageUrl & "export=xml"
            ExportCsvUrl = PageUrl & "export=csv"
            ExportPdfUrl = PageUrl & "export=pdf"

            ' Add page URL
            AddUrl = "BookingClientsadd.aspx"

            ' Inline Add/Copy page URL
            InlineAddUrl = PageUrl & "a=add"

            ' Grid Add/Edit page Url
            GridAddUrl = PageUrl & "a=gridadd"
            GridEditUrl = PageUrl & "a=gridedit"

            ' Multi delete URL
            MultiDeleteUrl = "BookingClientsdelete.aspx"

            ' Multi update URL
            MultiUpdateUrl = "BookingClientsupdate.aspx"

            ' Connection
            If (Me.Conn Is Nothing) Then Me.Conn = New cConnection()

            ' List options

            ListOptions = New cListOptions()

            ' Export options

            ExportOptions = New cListOptions()
            ' Export links render inside span tags, joined by two non-breaking spaces.
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
        End Sub

#End Region

#Region "Page_Init"

        ''' <summary>
        ''' An auto-login is tried first; a user still not logged in, or one without list permission
        ''' once the user level for this table is loaded, is sent to login.aspx with the current URL
        ''' saved.
        ''' </summary>
        Public Shadows Sub Page_Init()
            ' Security
            Security = New cAdvancedSecurity(Me)
            If (Not Security.IsLoggedIn()) Then Security.AutoLogin()
            If (Not Security.IsLoggedIn()) Then
                Security.SaveLastUrl()
                ' Page_Terminate closes the connection and table objects and then calls
                ' Response.Redirect, which ends the response, so the steps after it do not run.
                Page_Terminate("login.aspx")
            End If
            ' The user level is loaded between the Loading and Loaded hooks, so both hooks bracket
            ' the permission load.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            If (Not Security.IsLoggedIn()) Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            If (Not Security.CanList) Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.UserID_Loading()
            ' User ID loading is skipped for a request that is not logged in, though both hooks
            ' still fire.
            If (Security.IsLoggedIn()) Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Get export parameters

            If (ew_Get("export") <> "") Then
                ' The query-string "export" wins over the posted "exporttype"; ExportReturnUrl is
                ' saved only when neither is present.
                BookingClients.Export = ew_Get("export")
            ElseIf (ew_Post("exporttype") <> "") Then
                BookingClients.Export = ew_Post("exporttype")
            Else
                BookingClients.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = BookingClients.Export ' Get export parameter, used in header
            gsExportFile = BookingClients.TableVar ' Get export file, used in header
            Dim sCharset As String = CStr(IIf(ew_NotEmpty(EW_CHARSET), ";charset=" & EW_CHARSET, ""))

            ' Get grid add count

            Dim gridaddcnt As Integer = ew_ConvertToInt(ew_Get("gridaddcnt"))
            ' Only a positive count overrides the grid-add row count; zero or a negative value
            ' keeps the existing one.
            If (gridaddcnt > 0) Then BookingClients.GridAddRowCount = gridaddcnt

            ' Set up list options
            SetupListOptions()

            ' Setup export options
            SetupExportOptions()

            ' Call Page Load event
            ParentPage.Page_Loading()

            ' The parent's Page_Loading runs before this page's own Page_Load hook, and both run
            ' after security, export and option setup.
            Page_Load()
        End Sub

#End Region

#Region "Dispose"

        ''' <summary>
        ''' Disposing passes an empty URL to Page_Terminate, so resources are released without a
        ''' redirect.
        ''' </summary>
        Public Shadows Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

#End Region

#Region "Page_Terminate"

        ''' <summary>
        ''' Page_Terminate
        ''' </summary>
        ''' <param name="url">URL to exit</param>
        Public Shadows Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Call Page Unloaded Event
            ParentPage.Page_Unloaded()

            ' Page_Redirecting may replace the target by reference; an empty result means no
            ' redirect.
            Dim sUrl As [String] = url
            Page_Redirecting(sUrl)

            ' Close connection
            Conn.Dispose()

            ' Close table objects

            BookingClients.Dispose()
            Users.Dispose()

            ' Go to URL if specified
            If (Not ew_NotEmpty(sUrl)) Then Exit Sub
            ' Clearing drops the buffered output so only the redirect reaches the client.
            HttpContext.Current.Response.Clear()
            HttpContext.Current.Response.Redirect(sUrl)
        End Sub

#End Region

#Region "Page_Main"

        ''' <summary>
        ''' Readers returned by the load methods; a SqlDataReader is forward-only and holds its
        ''' connection open until closed.
        ''' </summary>
        Public [Recordset] As SqlDataReader

        Public OldRecordset As SqlDataReader
        Public Pager As [Object]

        ''' <summary>
        ''' The defaults are 20 rows per page and a pager range of 10, before the session and query
        ''' string are applied.
        ''' </summary>
        Public Sub Page_Main()
            ' Initialize
            DisplayRecs = 20 ' Load default
            RecRange = 10
            RecCnt = 0
            Dim sFilter As String
            Dim sSrchBasic As [String] = ""
            Dim sSrchAdvanced As [String] = ""
            sFilter = ""
            DbMasterFilter = ""
            DbDetailFilter = ""

            ' Page-size, reset and sort commands are read only when IsPageRequest accepts the
            ' request's token.
            If (IsPageRequest()) Then ' Validate request
                ' Set up records per page
                SetUpDisplayRecs()

                ' Handle reset command
                ResetCmd()

                ' Hide list options and export options
                If ew_NotEmpty(BookingClients.Export) OrElse BookingClients.CurrentAction = "gridadd" OrElse BookingClients.CurrentAction = "gridedit" Then
                    ' List and export options are hidden while exporting or in grid add/edit mode.
                    ListOptions.HideAllOptions()
                    ExportOptions.HideAllOptions()
                End If

                ' Set up sorting order
                SetUpSortOrder()
            End If

            ' Restore display records
            If (BookingClients.RecordsPerPage = -1 OrElse BookingClients.RecordsPerPage > 0) Then
                ' A session value of -1 (all) or any positive value is kept; 0 or another negative
                ' falls back to 20, e.g. a stored 0 gives 20 rows.
                DisplayRecs = BookingClients.RecordsPerPage ' Restore from Session
            Else
                DisplayRecs = 20 ' Load default
            End If

            ' Load Sorting Order
            LoadSortOrder()

            ' Build filter
            sFilter = ""
            ' "(0=1)" matches no rows, so a user without list permission gets an empty list even
            ' if the redirect in Page_Init did not happen.
            If Not Security.CanList Then
                sFilter = "(0=1)" ' Filter all records
            End If
            ew_AddFilter(sFilter, DbDetailFilter)
            ew_AddFilter(sFilter, SearchWhere)

            ' Set up filter in Session
            BookingClients.SessionWhere = sFilter
            ' The built filter is saved in session for later requests, and the current filter
            ' starts empty for this request.
            BookingClients.CurrentFilter = ""
        End Sub

#End Region

#Region "SetUpDisplayRecs"

        ' Set up number of records displayed per page
        Public Shadows Sub SetUpDisplayRecs()
            ' Numeric input is used as the page size; "all" (checked with ew_SameText) gives -1;
            ' anything else gives 20, e.g. "abc" gives 20.
            Dim sWrk As String = ew_Get(EW_TABLE_REC_PER_PAGE)
            If (sWrk <> "") Then
                If (IsNumeric(sWrk)) Then
                    DisplayRecs = ew_ConvertToInt(sWrk)
                Else
                    If (ew_SameText(sWrk, "all")) Then ' Display all records
                        DisplayRecs = -1
                    Else
                        DisplayRecs = 20 ' Non-numeric, load default
                    End If
                End If

                ' A changed page size moves page boundaries, so the size is saved and paging
                ' restarts at record 1.
                BookingClients.RecordsPerPage = DisplayRecs ' Save to Session

                ' Reset start position
                StartRec = 1
                BookingClients.StartRecordNumber = StartRec
            End If
        End Sub

#End Region

#Region "SetUpSortOrder"

        ' Set up sort parameters based on Sort links clicked
        Public Shadows Sub SetUpSortOrder()
            ' The order and ordertype values are stored first, and UpdateSort then applies them to
            ' ClientMail, the one sortable field set up here.
            If ew_Get("order") <> "" Then
                BookingClients.CurrentOrder = ew_Get("order")
                ' A new sort restarts paging at the first record.
                BookingClients.CurrentOrderType = ew_Get("ordertype")
                ' Field ClientMail
                BookingClients.UpdateSort(BookingClients.ClientMail)

                ' Reset start position
                BookingClients.StartRecordNumber = 1
            End If
        End Sub

#End Region

#Region "LoadSortOrder"

        ' Load Sort Order
        Public Shadows Sub LoadSortOrder()
            ' A session sort order takes priority; when it is empty, the table's SQL order is used
            ' and saved to session for later requests.
            Dim sOrderBy As String = BookingClients.SessionOrderBy
            If sOrderBy = "" Then
                If BookingClients.SqlOrderBy <> "" Then ' Use SQL
                    sOrderBy = BookingClients.SqlOrderBy
                    BookingClients.SessionOrderBy = sOrderBy
                End If
            End If
        End Sub

#End Region

#Region "ResetCmd"

        ' Reset command
        ' - cmd=resetsort (Reset sort parameters)
        Sub ResetCmd()
            ' Check if reset command
            If ew_Get("cmd") <> "" Then
                ' Any non-empty cmd resets the start record to 1; only "resetsort" also clears the
                ' session order and ClientMail's sort state.
                Dim sCmd As String = ew_Get("cmd")
                If ew_SameText(sCmd, "resetsort") Then
                    Dim sOrderBy As String = ""
                    BookingClients.SessionOrderBy = sOrderBy
                    BookingClients.ClientMail.Sort = ""
                End If

                ' Reset start position
                StartRec = 1
                BookingClients.StartRecordNumber = StartRec
            End If
        End Sub

#End Region

#Region "SetupListOptions"

        ' Set up list options
        Public Shadows Sub SetupListOptions()
            ' "view"
            Dim oListOpt As cListOption = ListOptions.Add("view")
            ' Each row action sits on the right of the row and is shown only when the user holds
            ' the matching permission; ListOptions_Load runs afterwards and can change them.
            oListOpt.CssStyle = "white-space: nowrap;"
            oListOpt.Visible = Security.CanView
            oListOpt.OnLeft = False

            ' "edit"
            oListOpt = ListOptions.Add("edit")
            oListOpt.CssStyle = "white-space: nowrap;"
            oListOpt.Visible = Security.CanEdit
            oListOpt.OnLeft = False

            ' "delete"
            oListOpt = ListOptions.Add("delete")
            oListOpt.CssStyle = "white-space: nowrap;"
            oListOpt.Visible = Security.CanDelete
            oListOpt.OnLeft = False

            ' Set up list options (extend)
            ListOptions_Load()
        End Sub

#End Region

#Region "RenderListOptions"

        ' Render list options
        Public Shadows Sub RenderListOptions()
            ' Defaults are loaded before each render, so bodies from the previous row do not carry
            ' over.
            ListOptions.LoadDefault()

            ' "view"
            Dim oListOpt As cListOption
            ' Links use ViewUrl, EditUrl and DeleteUrl, which RenderRow sets from the current
            ' record, so RenderRow must run first for each row.
            If (Security.CanView AndAlso ListOptions.GetItem("view").Visible) Then
                oListOpt = ListOptions.GetItem("view")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & ViewUrl & """>" & Language.Phrase("ViewLink") & "</a>"
            End If

            ' "edit"
            If (Security.CanEdit AndAlso ListOptions.GetItem("edit").Visible) Then
                oListOpt = ListOptions.GetItem("edit")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & EditUrl & """>" & Language.Phrase("EditLink") & "</a>"
            End If

            ' "delete"
            If (Security.CanDelete AndAlso ListOptions.GetItem("delete").Visible) Then
                oListOpt = ListOptions.GetItem("delete")
                oListOpt.Body = "<a class=""ewRowLink"" href=""" & DeleteUrl & """>" & Language.Phrase("DeleteLink") & "</a>"
            End If

            ' Extra options are rendered before ListOptions_Rendered, so that hook sees the
            ' finished set.
            RenderListOptionsExt()

            ' Call ListOptions_Rendered event
            ListOptions_Rendered()
        End Sub


        ' Render other list options
        Public Shadows Sub RenderListOptionsExt()
        End Sub

#End Region

#Region "SetUpStartRec"

        ' Set Up Starting Record parameters Based on Page Command
        Public Shadows Sub SetUpStartRec()
            ' Check for a START parameter
            If DisplayRecs = 0 Then Exit Sub
            ' The early exit when DisplayRecs is 0 avoids division by zero in the integer
            ' divisions below; an explicit start record takes priority over a page number.
            If (IsPageRequest()) Then
                If (ew_Get(EW_TABLE_START_REC) <> "") AndAlso IsNumeric(ew_Get(EW_TABLE_START_REC)) Then
                    StartRec = ew_ConvertToInt(ew_Get(EW_TABLE_START_REC))
                    BookingClients.StartRecordNumber = StartRec
                ElseIf (ew_Get(EW_TABLE_PAGE_NO) <> "") AndAlso IsNumeric(ew_Get(EW_TABLE_PAGE_NO)) Then
                    Dim PageNo As Integer = ew_ConvertToInt(ew_Get(EW_TABLE_PAGE_NO))
                    ' Page numbers map to 1-based starts: with 20 per page, page 3 gives 41 and
                    ' page 0 gives -19, which becomes 1.
                    StartRec = (PageNo - 1) * DisplayRecs + 1
                    If (StartRec <= 0) Then
                        StartRec = 1
                    ElseIf (StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1) Then
                        StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                    End If
                    BookingClients.StartRecordNumber = StartRec
                End If
            End If
            ' The session value is used from here on, so a start saved on an earlier request
            ' applies when no paging parameter is given.
            StartRec = BookingClients.StartRecordNumber

            ' Check if correct start record counter
            If (StartRec <= 0) Then ' Avoid invalid start record counter
                StartRec = 1 ' Reset start record counter
                BookingClients.StartRecordNumber = StartRec
            ElseIf (StartRec > TotalRecs) Then ' Avoid starting record > total records
                ' A start beyond the total points to the last page; with TotalRecs 0, -1 \ 20
                ' truncates to 0, giving 1.
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to last page first record
                BookingClients.StartRecordNumber = StartRec
            ElseIf ((StartRec - 1) Mod DisplayRecs <> 0) Then
                ' Misaligned starts snap down to a page boundary, e.g. start 25 with 20 per page
                ' gives ((24) \ 20) * 20 + 1 = 21.
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to page boundary
                BookingClients.StartRecordNumber = StartRec
            End If
        End Sub

#End Region

#Region "LoadRecordset"

        ' Load recordset
        Public Shadows Function LoadRecordset() As SqlDataReader
            ' Call Recordset Selecting event
            Dim sFilter As String = BookingClients.CurrentFilter
            ' Recordset_Selecting may rewrite the filter by reference, and the result is stored
            ' back before the SQL is built.
            BookingClients.Recordset_Selecting(sFilter)
            BookingClients.CurrentFilter = sFilter

            ' Load list page SQL
            Dim sSql As String = BookingClients.ListSQL

            ' Get record count
            TotalRecs = -1
            Try
                ' If the count query fails for any reason, TotalRecs stays -1 and the rows are
                ' counted below instead.
                Dim sCnt As String = BookingClients.SelectCountSQL
                If (EW_DEBUG_ENABLED) Then ew_SetDebugMsg(sCnt)
                TotalRecs = CInt(Conn.ExecuteScalar(sCnt))
            Catch
                TotalRecs = -1
            End Try

            ' Load recordset
            Dim rs As SqlDataReader
            rs = Conn.GetDataReader(sSql)
            ' A SqlDataReader cannot rewind, so counting by reading consumes it; it is closed and
            ' the query run again to return a fresh reader. With no rows, TotalRecs stays -1.
            If (TotalRecs < 0 AndAlso (rs IsNot Nothing AndAlso rs.HasRows)) Then
                TotalRecs = 0
                Do While rs.Read()
                    TotalRecs += 1
                Loop
                rs.Close()
                rs = Conn.GetDataReader(sSql)
            End If

            ' Call Recordset Selected event
            BookingClients.Recordset_Selected(DirectCast(rs, DbDataReader))
            ' The caller owns the returned reader and must close it.
            Return rs
        End Function

#End Region

#Region "LoadRow"

        ' Load row based on key values
        Public Shadows Function LoadRow() As Boolean
            ' The key fields must already be set on the table object, because KeyFilter is built
            ' from them; Row_Selecting may then rewrite the filter.
            Dim rs As SqlDataReader = Nothing
            Dim filter As String = BookingClients.KeyFilter

            ' Call Row Selecting event
            BookingClients.Row_Selecting(filter)

            ' Load SQL based on filter
            BookingClients.CurrentFilter = filter
            Dim sSql As String = BookingClients.SQL
            Try
                rs = Conn.GetTempDataReader(sSql)
                ' No matching row gives False and leaves the field values as they were.
                If Not rs.Read() Then
                    Return False
                End If
                LoadRowValues(rs) ' Load row values
                Return True
            Catch
                ' With debugging on, exceptions propagate to show the cause; otherwise any failure
                ' reads as row not found.
                If (EW_DEBUG_ENABLED) Then
                    Throw
                Else
                    Return False
                End If
            Finally
                ' The temporary reader is closed on every path, including after a successful load.
                Conn.CloseTempDataReader()
            End Try

        End Function

        ' Load row values from record
        Public Shadows Sub LoadRowValues(ByRef dr As SqlDataReader)
            ' A missing reader leaves all field values unchanged.
            If dr Is Nothing Then Exit Sub

            ' Row_Selected gets the row dictionary before its values are copied, so changes it
            ' makes to the entries reach the fields.
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' Call Row Selected event
            BookingClients.Row_Selected(row)

            BookingClients.BookingClientID.DbValue = row("BookingClientID")

            BookingClients.ClientMail.DbValue = row("ClientMail")
        End Sub

#End Region

#Region "LoadOldRecord"

        ' Load old record
        Function LoadOldRecord() As Boolean
            ' Load key values from Session
            Dim bValidKey As Boolean = True
            ' The key comes from the table object's stored key; an empty key skips the query and
            ' returns False with OldRecordset set to Nothing.
            If (ew_NotEmpty(BookingClients.GetKey("BookingClientID"))) Then
                BookingClients.BookingClientID.CurrentValue = BookingClients.GetKey("BookingClientID")
            Else
                bValidKey = False
            End If

            ' Load row based on key values
            If (bValidKey) Then
                BookingClients.CurrentFilter = BookingClients.KeyFilter
                Dim sSql As String = BookingClients.SQL
                ' The previous row is read through a temporary reader; if no row matches, the
                ' result is False.
                OldRecordset = Conn.GetTempDataReader(sSql)
                If OldRecordset IsNot Nothing AndAlso OldRecordset.Read() Then
                    LoadRowValues(OldRecordset) ' Load row values
                    Return True
                End If
                bValidKey = False
            Else
                OldRecordset = Nothing
            End If

            Return bValidKey
        End Function

#End Region

#Region "RenderRow"

        ' Render row values based on field settings
        Public Shadows Sub RenderRow()

            ' Initialize URLs
            ViewUrl = BookingClients.ViewUrl
            ' URLs are taken from the table object for the current record before Row_Rendering, so
            ' the hook and RenderListOptions see this row's links.
            EditUrl = BookingClients.EditUrl
            InlineEditUrl = BookingClients.InlineEditUrl
            CopyUrl = BookingClients.CopyUrl
            InlineCopyUrl = BookingClients.InlineCopyUrl
            DeleteUrl = BookingClients.DeleteUrl

            ' Call Row_Rendering event
            BookingClients.Row_Rendering()

            ' Only view rows get display values here; other row types just pass through the hooks.
            If (BookingClients.RowType = EW_ROWTYPE_VIEW) Then ' View row

                ' ClientMail
                BookingClients.ClientMail.ViewValue = BookingClients.ClientMail.CurrentValue
                BookingClients.ClientMail.ViewCustomAttributes = ""

                BookingClients.ClientMail.LinkCustomAttributes = ""
                If Not IsDBNull(BookingClients.ClientMail.CurrentValue) Then
                    ' The mailto link uses the display value when it is non-empty and otherwise
                    ' the raw value; IIf evaluates both conversions either way. A DBNull value
                    ' gives an empty link.
                    BookingClients.ClientMail.HrefValue = "mailto:" & IIf(ew_NotEmpty(BookingClients.ClientMail.ViewValue), Convert.ToString(BookingClients.ClientMail.ViewValue), Convert.ToString(BookingClients.ClientMail.CurrentValue))
                    BookingClients.ClientMail.LinkAttrs("target") = "_blank" ' Add target

                    ' In export output the link is passed through ew_ConvertFullUrl.
                    If BookingClients.Export <> "" Then BookingClients.ClientMail.HrefValue = ew_ConvertFullUrl(Convert.ToString(BookingClients.ClientMail.HrefValue))
                Else
                    BookingClients.ClientMail.HrefValue = ""
                End If
                BookingClients.ClientMail.TooltipValue = ""

            End If
            ' Call Row Rendered event
            If (BookingClients.RowType <> EW_ROWTYPE_AGGREGATEINIT) Then
                ' Row_Rendered is skipped for aggregate-initialisation rows.
                BookingClients.Row_Rendered()
            End If

        End Sub

#End Region

#Region "SetupExportOptions"

        ' Set up export options
        Public Shadows Sub SetupExportOptions()

            ' Printer-friendly is the only export link added as visible; the others are created
            ' hidden so they can be switched on later.
            Dim oListOpt As cListOption = ExportOptions.Add("print")
            oListOpt.Body = "<a href=""" & ExportPrintUrl & """>" & Language.Phrase("PrinterFriendly") & "</a>"
            oListOpt.Visible = True

            oListOpt = ExportOptions.Add("excel")
            oListOpt.Body = "<a href=""" & ExportExcelUrl & """>" & Language.Phrase("ExportToExcel") & "</a>"
            oListOpt.Visible = False


            oListOpt = ExportOptions.Add("word")
            oListOpt.Body = "<a href=""" & ExportWordUrl & """>" & Language.Phrase("ExportToWord") & "</a>"
            oListOpt.Visible = False

            oListOpt = ExportOptions.Add("html")
            oListOpt.Body = "<a href=""" & ExportHtmlUrl & """>" & Language.Phrase("ExportToHtml") & "</a>"
            oListOpt.Visible = False


            oListOpt = ExportOptions.Add("xml")
            oListOpt.Body = "<a href=""" & ExportXmlUrl & """>" & Language.Phrase("ExportToXml") & "</a>"
            oListOpt.Visible = False

            oListOpt = ExportOptions.Add("csv")
            oListOpt.Body = "<a href=""" & ExportCsvUrl & """>" & Language.Phrase("ExportToCsv") & "</a>"
            oListOpt.Visible = False

            oListOpt = ExportOptions.Add("pdf")
            oListOpt.Body = "<a href=""" & ExportPdfUrl & """>" & Language.Phrase("ExportToPDF") & "</a>"
            oListOpt.Visible = False

            oListOpt = ExportOptions.Add("email")
            ' The email option opens a client-side dialog bound to the form fBookingClientslist
            ' instead of going to an export URL.
            oListOpt.Body = "<a name=""emf_BookingClients"" id=""emf_BookingClients"" href=""javascript:void(0)"" onclick=""ew_EmailDialogShow({lnk:'emf_BookingClients',hdr:ewLanguage.Phrase('ExportToEmail'),f:ew_GetForm('fBookingClientslist'),sel:false})"">" & Language.Phrase("ExportToEmail") & "</a>"
            oListOpt.Visible = False

            ' Hide export options if export/dual out/search
            If ew_NotEmpty(BookingClients.Export) OrElse ew_NotEmpty(BookingClients.CurrentAction) Then
                ' All export links are hidden while exporting or whenever any current action is
                ' set.
                ExportOptions.HideAllOptions()
            End If
        End Sub

        ' Export PDF
        Public Shadows Sub ExportPDF(ByVal html As String)
            ' Temporary images are removed, and a fixed notice is written in place of a PDF
            ' document before the response ends.
            ew_DeleteTmpImages() ' Remove temp images
            ew_Write("Missing PDF Export extension.")
            ew_End()
        End Sub
#End Region

#Region "Page_Load event"

        ' Page Load event
        Sub Page_Load()
        End Sub

#End Region

#Region "Page_Unload event"

        ' Page Unload event
        Sub Page_Unload()
        End Sub

#End Region

#Region "Page_Redirecting event"

        ' Page Redirecting event
        Sub Page_Redirecting(ByRef url As String)
        End Sub

#End Region

        ' Message Showing event
        Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        ' Page Data Rendering event
        Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Sub Page_DataRendered(ByRef footer As String)
        End Sub

        ' Form Custom Validate event
        Function Form_CustomValidate(ByRef CustomError As String) As Boolean
            ' Return error message in CustomError
            Return True
        End Function

        ' ListOptions Load event
        Sub ListOptions_Load()
        End Sub

        ' ListOptions Rendered event
        Sub ListOptions_Rendered()
        End Sub

    End Class

#End Region

End Class
