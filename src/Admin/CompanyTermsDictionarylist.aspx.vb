Partial Public Class CompanyTermsDictionarylist
    Inherits AspNetMaker9_Travel_System_Centralized

    Public CompanyTermsDictionary_list As cCompanyTermsDictionary_list

    ' Header of the master CompanyTerms record, built by the compiled page
    Public MasterTable_CompanyTerms As CompanyTermsmaster

    '
    ' Page Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page init
        CompanyTermsDictionary_list = New cCompanyTermsDictionary_list(Me)

        ' Page main processing
        CurrentPage = CompanyTermsDictionary_list
        CompanyTermsDictionary_list.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        CompanyTermsDictionary_list.Page_Main()
    End Sub

    '
    ' Page Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If CompanyTermsDictionary_list IsNot Nothing Then CompanyTermsDictionary_list.Dispose()
    End Sub

    '
    ' Page class
    '
    Public Class cCompanyTermsDictionary_list
        Inherits AspNetMakerPage
        Implements System.IDisposable

        '
        Public AddUrl As String = ""
        Public ViewUrl As String = ""
        Public ExportPrintUrl As String = ""
        Public GridAddUrl As String = ""
        Public GridEditUrl As String = ""
        Public PageHeader As String = ""
        Public PageFooter As String = ""
        Public DisplayRecs As Integer
        Public StartRec As Integer
        Public StopRec As Integer
        Public TotalRecs As Integer
        Public RecRange As Integer
        Public SearchWhere As String

        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                Dim ss As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(ss, v)
                ew_Session("Travel_System_Centralized_Message") = ss
            End Set
        End Property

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
            Dim sMessage, sSuccessMessage, sErrorMessage As String
            sMessage = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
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
            If CompanyTermsDictionary.UseTokenInUrl Then
                Dim bPageRequest As Boolean = False
                If Not ObjForm Is Nothing Then
                    bPageRequest = (CompanyTermsDictionary.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    bPageRequest = (CompanyTermsDictionary.TableVar = ew_Get("t"))
                End If
                Return bPageRequest
            Else
                Return True
            End If
        End Function

        ' Paging url
        Public ReadOnly Property PageUrl() As String
            Get
                Dim sUrl As String = ew_CurrentPage() & "?"
                If CompanyTermsDictionary.UseTokenInUrl Then sUrl &= "t=" & CompanyTermsDictionary.TableVar & "&"
                Return sUrl
            End Get
        End Property

        Public Property CompanyTermsDictionary() As cCompanyTermsDictionary
            Get
                Return ParentPage.CompanyTermsDictionary
            End Get
            Set(ByVal v As cCompanyTermsDictionary)
                ParentPage.CompanyTermsDictionary = v
            End Set
        End Property

        Public Property CompanyTerms() As cCompanyTerms
            Get
                Return ParentPage.CompanyTerms
            End Get
            Set(ByVal v As cCompanyTerms)
                ParentPage.CompanyTerms = v
            End Set
        End Property

        '
        ' Page ID
        '
        Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "list"

            ' Page object name
            m_PageObjName = "CompanyTermsDictionary_list"

            ' Page object type name
            m_PageObjTypeName = "cCompanyTermsDictionary_list"

            ' Initialize language object
            If Me.Language Is Nothing Then Me.Language = New cLanguage(Me)

            ' Initialize table object
            If CompanyTermsDictionary Is Nothing Then CompanyTermsDictionary = New cCompanyTermsDictionary(Me)
            If CompanyTerms Is Nothing Then CompanyTerms = New cCompanyTerms(Me)

            ' Table object (CompanyTermsDictionary)
            m_TableName = "CompanyTermsDictionary"
            m_Table = CompanyTermsDictionary
            CurrentTable = CompanyTermsDictionary
            ExportPrintUrl = PageUrl & "export=print"
            AddUrl = "CompanyTermsDictionaryadd.aspx"
            GridAddUrl = PageUrl & "a=gridadd"
            GridEditUrl = PageUrl & "a=gridedit"

            ' Initialize connection
            If Me.Conn Is Nothing Then Me.Conn = New cConnection()
            ' List options
            ListOptions = New cListOptions

            ' Export options
            ExportOptions = New cListOptions
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
        End Sub

        '
        '  Page_Init
        '
        Public Sub Page_Init()
            Dim iInlineAddCnt As Integer
            Security = New cAdvancedSecurity(Me)
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            If Not Security.CanList() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.UserID_Loading()
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object (grid posts)
            ObjForm = New cFormObj
            If ew_Get("export") <> "" Then
                CompanyTermsDictionary.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                CompanyTermsDictionary.Export = ew_Post("exporttype")
            Else
                CompanyTermsDictionary.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = CompanyTermsDictionary.Export ' Get export parameter, used in header
            gsExportFile = CompanyTermsDictionary.TableVar ' Get export file, used in header
            iInlineAddCnt = ew_ConvertToInt(ew_Get("gridaddcnt"))
            If iInlineAddCnt > 0 Then  ' Grid add
                CompanyTermsDictionary.GridAddRowCount = iInlineAddCnt
            End If

            ' Setup list options
            SetupListOptions()

            ' Setup export options
            SetupExportOptions()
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

        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global page unloaded event (in userfn*.aspx)
            ParentPage.Page_Unloaded()

            ' Page Redirecting event
            Page_Redirecting(url)

            ' Close connection
            Conn.Dispose()

            ' Clean up table objects
            CompanyTermsDictionary.Dispose()
            CompanyTerms.Dispose()

            ' Go to url if specified
            If ew_NotEmpty(url) Then
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        '
        '  Page_Main
        '
        Private sSqlWrk As String
        Private alwrk As ArrayList
        Public Recordset As System.Data.SqlClient.SqlDataReader
        Public Pager As Object
        Public RecCnt As Integer
        Public EditRowCnt As Integer
        Public RowCnt As Integer
        Public RowIndex As Object
        Public KeyCount As Integer = 0
        Public RowAction As String = ""
        Public DbMasterFilter As String
        Public DbDetailFilter As String
        Public MasterRecordExists As Boolean
        Public ListOptions As cListOptions ' Row list options
        Public ExportOptions As cListOptions ' Export options
        Public MultiSelectKey As String

        Public Sub Page_Main()

            ' Initialize
            DisplayRecs = 20
            RecRange = 10
            RecCnt = 0
            Dim sFilter As String = ""
            DbMasterFilter = ""
            DbDetailFilter = ""

            If IsPageRequest() Then ' Validate request

                ' Set up master/detail parameters
                SetUpMasterParms()

                ' Load Table Record Settings
                SetUpDisplayRecs()

                ' Reset command
                ResetCmd()

                ' A posted grid (a_list = gridinsert or gridupdate) comes first: its form posts to the
                ' page's own URL, which may still hold a=gridadd or a=gridedit
                If ObjForm.GetValue("a_list") <> "" Then

                    Dim bInsert As Boolean = (ObjForm.GetValue("a_list") = "gridinsert")
                    CompanyTermsDictionary.CurrentAction = ObjForm.GetValue("a_list")
                    If If(bInsert, Security.CanAdd, Security.CanEdit) Then
                        If GridSave() Then
                            SuccessMessage = Language.Phrase(If(bInsert, "InsertSuccess", "UpdateSuccess"))
                            Page_Terminate(ew_CurrentPage()) ' Back to the list
                        End If

                        ' A refused grid is drawn again with the posted values
                        ObjForm.Index = 0
                        CompanyTermsDictionary.EventCancelled = True
                        CompanyTermsDictionary.CurrentAction = If(bInsert, "gridadd", "gridedit")
                    Else
                        CompanyTermsDictionary.CurrentAction = ""
                    End If
                ElseIf ew_Get("a") <> "" Then
                    ' Grid mode from the query string: a=gridadd, a=gridedit; a=cancel leaves it
                    CompanyTermsDictionary.CurrentAction = ew_Get("a")
                    If CompanyTermsDictionary.CurrentAction = "gridadd" AndAlso Not Security.CanAdd Then CompanyTermsDictionary.CurrentAction = ""
                    If CompanyTermsDictionary.CurrentAction = "gridedit" AndAlso Not Security.CanEdit Then CompanyTermsDictionary.CurrentAction = ""
                    If CompanyTermsDictionary.CurrentAction = "cancel" Then CompanyTermsDictionary.CurrentAction = ""
                End If
                If ew_NotEmpty(CompanyTermsDictionary.Export) OrElse CompanyTermsDictionary.CurrentAction = "gridadd" OrElse CompanyTermsDictionary.CurrentAction = "gridedit" Then
                    ' Hide List options
                    ListOptions.HideAllOptions()
                    ExportOptions.HideAllOptions()
                End If

                ' Set up sorting order
                SetUpSortOrder()
            End If
            If CompanyTermsDictionary.RecordsPerPage = -1 OrElse CompanyTermsDictionary.RecordsPerPage > 0 Then
                DisplayRecs = CompanyTermsDictionary.RecordsPerPage ' Restore from Session
            Else
                DisplayRecs = 20
            End If

            ' Load sorting order
            LoadSortOrder()

            ' Build filter
            sFilter = ""
            If Not Security.CanList() Then sFilter = "(0=1)" ' Filter all records

            ' Master record and the filter of its rows
            If CompanyTermsDictionary.CurrentMasterTable = "CompanyTerms" Then
                DbMasterFilter = CompanyTermsDictionary.MasterFilter
                DbDetailFilter = CompanyTermsDictionary.MasterFilter
                MasterRecordExists = LoadMasterRecord()
            End If

            ' Restore master/detail filter
            ew_AddFilter(sFilter, DbDetailFilter)
            ew_AddFilter(sFilter, SearchWhere)
            CompanyTermsDictionary.SessionWhere = sFilter
            CompanyTermsDictionary.CurrentFilter = ""
        End Sub

        ' Set up master/detail: showmaster=CompanyTerms&CompanyTermsID=n lists the rows of that
        ' record; showmaster with another value or without a key leaves the master record
        Sub SetUpMasterParms()
            If ew_Get("showmaster") <> "" Then
                If ew_Get("showmaster") = "CompanyTerms" AndAlso ew_Get("CompanyTermsID") <> "" Then
                    CompanyTermsDictionary.CurrentMasterTable = "CompanyTerms"
                    CompanyTermsDictionary.CompanyTermsID.SessionValue = ew_Get("CompanyTermsID")
                Else
                    CompanyTermsDictionary.CurrentMasterTable = ""
                    CompanyTermsDictionary.CompanyTermsID.SessionValue = ""
                End If
                CompanyTermsDictionary.StartRecordNumber = 1
            End If
        End Sub

        ' Load the master CompanyTerms record
        Function LoadMasterRecord() As Boolean
            CompanyTerms.CurrentFilter = DbMasterFilter
            Try
                Dim rs As System.Data.SqlClient.SqlDataReader = Conn.GetTempDataReader(CompanyTerms.SQL)
                If Not rs.Read Then Return False
                CompanyTerms.CompanyTermsID.DbValue = rs("CompanyTermsID")
                CompanyTerms.CompanyID.DbValue = rs("CompanyID")
                CompanyTerms.Title.DbValue = rs("Title")
                Return True
            Finally
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Set up number of records displayed per page
        Sub SetUpDisplayRecs()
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
                CompanyTermsDictionary.RecordsPerPage = DisplayRecs ' Save to Session
                StartRec = 1
                CompanyTermsDictionary.StartRecordNumber = StartRec
            End If
        End Sub

        ' Set up sorting order
        Sub SetUpSortOrder()

            ' Check for an order parameter
            If ew_Get("order") <> "" Then
                CompanyTermsDictionary.CurrentOrder = ew_Get("order")
                CompanyTermsDictionary.CurrentOrderType = ew_Get("ordertype")

                ' Field CompanyTermsID
                CompanyTermsDictionary.UpdateSort(CompanyTermsDictionary.CompanyTermsID)

                ' Field LanguageID
                CompanyTermsDictionary.UpdateSort(CompanyTermsDictionary.LanguageID)

                ' Field Terms
                CompanyTermsDictionary.UpdateSort(CompanyTermsDictionary.Terms)
                CompanyTermsDictionary.StartRecordNumber = 1 ' Reset start position
            End If
        End Sub

        ' Load sorting order
        Sub LoadSortOrder()
            Dim sOrderBy As String = CompanyTermsDictionary.SessionOrderBy
            If sOrderBy = "" Then
                If CompanyTermsDictionary.SqlOrderBy <> "" Then
                    sOrderBy = CompanyTermsDictionary.SqlOrderBy
                    CompanyTermsDictionary.SessionOrderBy = sOrderBy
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
                    Dim sOrderBy As String = ""
                    CompanyTermsDictionary.SessionOrderBy = sOrderBy
                    CompanyTermsDictionary.CompanyTermsID.Sort = ""
                    CompanyTermsDictionary.LanguageID.Sort = ""
                    CompanyTermsDictionary.Terms.Sort = ""
                End If

                ' Reset start position
                StartRec = 1
                CompanyTermsDictionary.StartRecordNumber = StartRec
            End If
        End Sub

        ' Set up list options
        Public Sub SetupListOptions()
            Dim item As cListOption

            ' "view"
            item = ListOptions.Add("view")
            item.CssStyle = "white-space: nowrap;"
            item.Visible = Security.CanView()
            item.OnLeft = False
            ListOptions_Load()
        End Sub

        'Render list options
        Public Sub RenderListOptions()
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
            Dim sWrk As String

            ' Check for a START parameter
            If DisplayRecs = 0 Then Exit Sub
            If IsPageRequest() Then
                sWrk = ew_Get("start")
                If sWrk <> "" AndAlso IsNumeric(sWrk) Then
                    StartRec = ew_ConvertToInt(sWrk)
                    CompanyTermsDictionary.StartRecordNumber = StartRec
                Else
                    sWrk = ew_Get("pageno")
                    If sWrk <> "" AndAlso IsNumeric(sWrk) Then
                        Dim nPageNo As Integer = ew_ConvertToInt(sWrk)
                        StartRec = (nPageNo - 1) * DisplayRecs + 1
                        If StartRec <= 0 Then
                            StartRec = 1
                        ElseIf StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 Then
                            StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                        End If
                        CompanyTermsDictionary.StartRecordNumber = StartRec
                    End If
                End If
            End If
            StartRec = CompanyTermsDictionary.StartRecordNumber

            ' Check if correct start record counter
            If StartRec <= 0 Then ' Avoid invalid start record counter
                StartRec = 1 ' Reset start record counter
                CompanyTermsDictionary.StartRecordNumber = StartRec
            ElseIf StartRec > TotalRecs Then ' Avoid starting record > total records
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to last page first record
                CompanyTermsDictionary.StartRecordNumber = StartRec
            ElseIf (StartRec - 1) Mod DisplayRecs <> 0 Then
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to page boundary
                CompanyTermsDictionary.StartRecordNumber = StartRec
            End If
        End Sub

        ' Load recordset
        Public Function LoadRecordset() As System.Data.SqlClient.SqlDataReader

            ' Call Recordset Selecting event
            Dim sFilter As String = CompanyTermsDictionary.CurrentFilter
            CompanyTermsDictionary.Recordset_Selecting(sFilter)
            CompanyTermsDictionary.CurrentFilter = sFilter

            ' Load List page SQL
            Dim ssql As String = CompanyTermsDictionary.ListSQL

            ' Get total number of records
            TotalRecs = -1
            Try
                Dim ssqlwrk As String = CompanyTermsDictionary.SelectCountSQL
                If EW_DEBUG_ENABLED Then ew_SetDebugMsg(ssqlwrk)
                TotalRecs = Conn.ExecuteScalar(ssqlwrk)
            Catch
                TotalRecs = -1
            End Try
            Dim rs As System.Data.SqlClient.SqlDataReader = Conn.GetDataReader(ssql)
            If TotalRecs < 0 AndAlso rs IsNot Nothing AndAlso rs.HasRows Then
                TotalRecs = 0
                Do While rs.Read
                    TotalRecs += 1
                Loop
                rs.Close()
                rs = Conn.GetDataReader(ssql)
            End If
            CompanyTermsDictionary.Recordset_Selected(rs)
            Return rs
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As System.Data.SqlClient.SqlDataReader)

            ' Check if recordset is valid
            If dr Is Nothing Then Exit Sub

            ' Get the field contents; past the last record (rows added in the browser) there are none
            Dim oData As System.Collections.Specialized.OrderedDictionary
            Try
                oData = Conn.GetRow(dr)
            Catch ex As InvalidOperationException
                Exit Sub
            End Try

            ' Call Row_Selected event
            CompanyTermsDictionary.Row_Selected(oData)
            CompanyTermsDictionary.DictionaryID.DbValue = oData("DictionaryID")
            CompanyTermsDictionary.CompanyTermsID.DbValue = oData("CompanyTermsID")
            CompanyTermsDictionary.LanguageID.DbValue = oData("LanguageID")
            CompanyTermsDictionary.Terms.DbValue = oData("Terms")
        End Sub

        ' Default values of a new grid row; under a master record it takes the master's key
        Public Sub LoadDefaultValues()
            CompanyTermsDictionary.DictionaryID.CurrentValue = Nothing
            CompanyTermsDictionary.DictionaryID.OldValue = Nothing
            CompanyTermsDictionary.CompanyTermsID.CurrentValue = CompanyTermsDictionary.CompanyTermsID.SessionValue
            CompanyTermsDictionary.CompanyTermsID.OldValue = CompanyTermsDictionary.CompanyTermsID.CurrentValue
            CompanyTermsDictionary.LanguageID.CurrentValue = Nothing
            CompanyTermsDictionary.LanguageID.OldValue = Nothing
            CompanyTermsDictionary.Terms.CurrentValue = Nothing
            CompanyTermsDictionary.Terms.OldValue = Nothing
        End Sub

        ' Load the values of the grid row selected by ObjForm.Index (x_ current, o_ old)
        Public Sub LoadFormValues()
            CompanyTermsDictionary.DictionaryID.FormValue = ObjForm.GetValue("x_DictionaryID")
            CompanyTermsDictionary.DictionaryID.OldValue = ObjForm.GetValue("o_DictionaryID")
            CompanyTermsDictionary.CompanyTermsID.FormValue = ObjForm.GetValue("x_CompanyTermsID")
            CompanyTermsDictionary.CompanyTermsID.OldValue = ObjForm.GetValue("o_CompanyTermsID")
            CompanyTermsDictionary.LanguageID.FormValue = ObjForm.GetValue("x_LanguageID")
            CompanyTermsDictionary.LanguageID.OldValue = ObjForm.GetValue("o_LanguageID")
            CompanyTermsDictionary.Terms.FormValue = ObjForm.GetValue("x_Terms")
            CompanyTermsDictionary.Terms.OldValue = ObjForm.GetValue("o_Terms")
        End Sub

        ' Restore the posted values of grid row n
        Public Sub RestoreCurrentRowFormValues(ByVal n As Object)
            ObjForm.Index = ew_ConvertToInt(n)
            LoadFormValues()
        End Sub

        ' A posted add row is blank when no field differs from its default (o_ value)
        Public Function EmptyRow() As Boolean
            Return ew_SameStr(ObjForm.GetValue("x_CompanyTermsID"), ObjForm.GetValue("o_CompanyTermsID")) AndAlso
                ew_SameStr(ObjForm.GetValue("x_LanguageID"), ObjForm.GetValue("o_LanguageID")) AndAlso
                ew_SameStr(ObjForm.GetValue("x_Terms"), ObjForm.GetValue("o_Terms"))
        End Function

        ' Select grid row n of the post; rows of a grid add and rows without a key are inserted.
        ' False when the row is not saved (an added row left blank)
        Function GridRowSaved(ByVal n As Integer) As Boolean
            ObjForm.Index = n
            RowAction = If(CompanyTermsDictionary.CurrentAction = "gridinsert" OrElse ew_Empty(ObjForm.GetValue("x_DictionaryID")), "insert", "")
            Return RowAction = "" OrElse Not EmptyRow()
        End Function

        ' Save the posted grid: every row is checked first, so a refused row saves nothing;
        ' then added rows are inserted and the others updated
        Function GridSave() As Boolean
            ObjForm.Index = 0
            Dim nRows As Integer = ew_ConvertToInt(ObjForm.GetValue("key_count"))
            For i As Integer = 1 To nRows
                If GridRowSaved(i) Then
                    LoadFormValues()
                    If Not ValidateForm() Then
                        FailureMessage = gsFormError
                        Return False
                    End If
                End If
            Next
            For i As Integer = 1 To nRows
                If GridRowSaved(i) Then
                    LoadFormValues()
                    If Not SaveRow() Then Return False
                End If
            Next
            Return True
        End Function

        ' Insert (RowAction "insert") or update the current grid row
        Function SaveRow() As Boolean
            Dim rsnew As New OrderedDictionary
            CompanyTermsDictionary.CompanyTermsID.SetDbValue(rsnew, CompanyTermsDictionary.CompanyTermsID.CurrentValue, DBNull.Value, CompanyTermsDictionary.CompanyTermsID.ReadOnly)
            CompanyTermsDictionary.LanguageID.SetDbValue(rsnew, CompanyTermsDictionary.LanguageID.CurrentValue, DBNull.Value, CompanyTermsDictionary.LanguageID.ReadOnly)
            CompanyTermsDictionary.Terms.SetDbValue(rsnew, CompanyTermsDictionary.Terms.CurrentValue, DBNull.Value, CompanyTermsDictionary.Terms.ReadOnly)
            Try
                If RowAction = "insert" Then Return CompanyTermsDictionary.Insert(rsnew) > 0
                CompanyTermsDictionary.CurrentFilter = CompanyTermsDictionary.KeyFilter
                Return CompanyTermsDictionary.Update(rsnew) > 0
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            End Try
        End Function

        ' Validate form (current grid row)
        Public Function ValidateForm() As Boolean

            ' Initialize
            gsFormError = ""
            If ew_Empty(CompanyTermsDictionary.LanguageID.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyTermsDictionary.LanguageID.FldCaption)

            ' Return validate result
            Dim bValid As Boolean = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            bValid = bValid AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)
            Return bValid
        End Function

        ' Display text of a lookup value: the looked-up text, or the value when none is found
        Function LookupText(ByVal sSql As String, ByVal v As Object) As Object
            If ew_Empty(v) Then Return System.DBNull.Value
            Dim o As Object = Conn.ExecuteScalar(sSql, ew_ConvertToInt(v))
            If ew_Empty(o) Then Return v
            Return o
        End Function

        ' Render row values based on field settings
        Public Sub RenderRow()
            ViewUrl = CompanyTermsDictionary.ViewUrl

            'Call Row_Rendering event
            CompanyTermsDictionary.Row_Rendering()

            ' CompanyTermsID (shown also on add/edit rows under a master record)
            CompanyTermsDictionary.CompanyTermsID.ViewValue = LookupText("SELECT [Title] FROM [dbo].[CompanyTerms] WHERE [CompanyTermsID] = @p0", CompanyTermsDictionary.CompanyTermsID.CurrentValue)
            CompanyTermsDictionary.CompanyTermsID.ViewCustomAttributes = ""

            ' Render row for view
            If CompanyTermsDictionary.RowType = enumRowType.rtView Then

                ' LanguageID
                CompanyTermsDictionary.LanguageID.ViewValue = LookupText("SELECT [LanguageName] FROM [dbo].[Language] WHERE [LanguageID] = @p0", CompanyTermsDictionary.LanguageID.CurrentValue)
                CompanyTermsDictionary.LanguageID.ViewCustomAttributes = ""

                ' Terms
                CompanyTermsDictionary.Terms.ViewValue = CompanyTermsDictionary.Terms.CurrentValue
                CompanyTermsDictionary.Terms.ViewCustomAttributes = ""

            ' Render row for add and edit
            ElseIf CompanyTermsDictionary.RowType = enumRowType.rtAdd OrElse CompanyTermsDictionary.RowType = enumRowType.rtEdit Then

                ' CompanyTermsID
                CompanyTermsDictionary.CompanyTermsID.EditCustomAttributes = ""
                sSqlWrk = "SELECT [CompanyTermsID], [Title] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[CompanyTerms]"
                alwrk = Conn.GetRows(sSqlWrk)
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                CompanyTermsDictionary.CompanyTermsID.EditValue = alwrk

                ' LanguageID
                CompanyTermsDictionary.LanguageID.EditCustomAttributes = ""
                sSqlWrk = "SELECT [LanguageID], [LanguageName] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[Language]"
                alwrk = Conn.GetRows(sSqlWrk)
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                CompanyTermsDictionary.LanguageID.EditValue = alwrk

                ' Terms
                CompanyTermsDictionary.Terms.EditCustomAttributes = ""
                CompanyTermsDictionary.Terms.EditValue = ew_HtmlEncode(CompanyTermsDictionary.Terms.CurrentValue)
            End If

            ' Call Row_Rendered event
            If CompanyTermsDictionary.RowType <> enumRowType.rtAggregateInit Then
                CompanyTermsDictionary.Row_Rendered()
            End If
        End Sub

        ' Set up export options
        Public Sub SetupExportOptions()
            Dim item As cListOption

            ' Printer friendly
            item = ExportOptions.Add("print")
            item.Body = "<a href=""" & ExportPrintUrl & """>" & Language.Phrase("PrinterFriendly") & "</a>"
            item.Visible = True

            ' Hide options for export
            If ew_NotEmpty(CompanyTermsDictionary.Export) OrElse ew_NotEmpty(CompanyTermsDictionary.CurrentAction) Then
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
        ' Form Custom Validate event
        '
        Public Function Form_CustomValidate(ByRef CustomError As String) As Boolean

            'Return error message in CustomError
            Return True
        End Function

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
