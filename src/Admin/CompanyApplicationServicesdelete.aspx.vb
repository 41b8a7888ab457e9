Partial Public Class CompanyApplicationServicesdelete
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Holds the page object built in Page_Load; Page_Unload tests it for Nothing, because it stays
    ''' unset if Page_Load never ran.
    ''' </summary>
    Public CompanyApplicationServices_delete As cCompanyApplicationServices_delete

    ' Page main processing
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page object
        CompanyApplicationServices_delete = New cCompanyApplicationServices_delete(Me)
        ' CurrentPage refers to this object before Page_Init runs, so it holds throughout
        ' initialization and main processing.
        CurrentPage = CompanyApplicationServices_delete

        ' Initialize
        CompanyApplicationServices_delete.Page_Init()

        ' Enable response buffer
        Response.Buffer = True
        ' Buffering is switched on before any header or page output, so a later redirect from
        ' Page_Terminate can clear what was already written before sending the client elsewhere.
        ew_Header(False)

        ' Page main processing
        CompanyApplicationServices_delete.Page_Main()
    End Sub

    ' Page unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If CompanyApplicationServices_delete IsNot Nothing Then
            ' Dispose calls Page_Terminate with an empty URL, so unloading runs the unload events
            ' and releases the connection and table object without redirecting.
            CompanyApplicationServices_delete.Dispose()
        End If
    End Sub

    '
    ' Page class
    '
    Public Class cCompanyApplicationServices_delete
        Inherits AspNetMakerPage
        Implements IDisposable

        ''' <summary>
        ''' Work fields shared by the lookup blocks in RenderRow; each lookup overwrites them, so
        ''' they hold only the last query built.
        ''' </summary>
        Private drWrk As System.Data.Common.DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        ''' <summary>
        ''' Both start empty; ShowPageHeader and ShowPageFooter write nothing unless their rendering
        ''' events or a caller put text here.
        ''' </summary>
        Public PageHeader As String = ""
        Public PageFooter As String = ""
        Public Recordset As System.Data.SqlClient.SqlDataReader
        ''' <summary>
        ''' Set by LoadRecordset; -1 means the count query failed and no rows were found by reading
        ''' either.
        ''' </summary>
        Public TotalRecs As Integer
        Public RecCnt As Integer
        ''' <summary>
        ''' Filled once in Page_Main from the posted or query-string keys; each entry becomes one OR
        ''' term of the delete filter.
        ''' </summary>
        Public RecKeys As New ArrayList

        ' Message
        Public Property Message() As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Message"))
            End Get
            Set(ByVal v As String)
                ' The setter appends rather than replaces: it reads the stored text
                ' (Convert.ToString turns a missing entry into ""), lets ew_AddMessage combine it
                ' with v, and stores the result, so repeated assignments build up until
                ' ShowMessage clears them.
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Message") = sMsg
            End Set
        End Property

        ' Failure Message
        Public Property FailureMessage() As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Failure_Message"))
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMsg
            End Set
        End Property

        ' Success Message
        Public Property SuccessMessage() As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Success_Message"))
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMsg
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            ' Messages go out in a fixed order: general, success, failure. Each first passes
            ' through Message_Showing, which may change it, and is written only if non-empty. Its
            ' session entry is then reset, so a message is shown once.
            Dim sMessage As String = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ew_Session("Travel_System_Centralized_Message") = ""
            End If
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = ""
            End If
            Dim sErrorMessage As String = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = ""
            End If
        End Sub

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            ' Page_DataRendering gets the header by reference and may rewrite or blank it before
            ' the empty check decides whether anything is written.
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            ' Same pattern as the header, through Page_DataRendered.
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ''' <summary>
        ''' The table object lives on the parent page; this property only forwards to it, so the
        ''' page and this object share one instance.
        ''' </summary>
        Public Property CompanyApplicationServices() As cCompanyApplicationServices
            Get
                Return ParentPage.CompanyApplicationServices
            End Get
            Set(ByVal v As cCompanyApplicationServices)
                ParentPage.CompanyApplicationServices = v
            End Set
        End Property

        ' Constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' Wires this object to its parent page and identity before the table and connection
            ' are created, since both constructors receive Me.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "delete"
            m_PageObjName = "CompanyApplicationServices_delete"
            m_PageObjTypeName = "cCompanyApplicationServices_delete"
            If Me.Language Is Nothing Then
                Me.Language = New cLanguage(Me)
            End If
            ' The table object is created only when the parent page has none, so an existing
            ' instance is reused.
            If CompanyApplicationServices Is Nothing Then
                CompanyApplicationServices = New cCompanyApplicationServices(Me)
            End If
            m_TableName = "CompanyApplicationServices"
            m_Table = CompanyApplicationServices

            ' Table object (CompanyApplicationServices)
            CurrentTable = CompanyApplicationServices

            ' Open connection
            If Me.Conn Is Nothing Then
                ' A connection is opened only when none is set; Page_Terminate disposes it.
                Me.Conn = New cConnection()
            End If
        End Sub

        ' Page_Init
        Public Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' AutoLogin is tried only for a visitor not yet signed in; if that fails, the last URL
            ' is saved and the visitor is sent to the login page.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                ' Response.Redirect with one argument ends the request, so once a redirect is
                ' issued the checks that follow do not run.
                Page_Terminate("login.aspx")
            End If
            ' Table permissions for this table are loaded between the two events, and the login
            ' check is repeated afterwards.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A signed-in user without delete rights is sent to the list page.
            If Not Security.CanDelete Then
                Security.SaveLastUrl()
                Page_Terminate("CompanyApplicationServiceslist.aspx")
            End If
            Security.UserID_Loading()
            ' A user ID is loaded only for a signed-in user, though both ID events fire either
            ' way.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()
            ' The parent's Page_Loading and then this page's own Page_Load hook run only after
            ' every security check has passed.
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ' Page_Terminate
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' Order matters: the unload events run first, then Page_Redirecting may change the target,
        ''' then the connection and table are disposed. All of this happens before the redirect,
        ''' which ends the request.
        ''' </summary>
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event
            ParentPage.Page_Unloaded()
            Dim sRedirectUrl As String = url
            Page_Redirecting(sRedirectUrl)
            Me.Conn.Dispose()
            CompanyApplicationServices.Dispose()

            ' Go to URL if specified
            If ew_NotEmpty(sRedirectUrl) Then
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(sRedirectUrl)
            End If
        End Sub

        ' Page Main
        Public Sub Page_Main()

            ' Load keys: the posted key_m values, else the key in the query string
            Dim arKeys() As String = HttpContext.Current.Request.Form.GetValues("key_m")
            ' Posted key_m values take priority, and the query string is used only when none were
            ' posted. For example, posting key_m=3 and key_m=7 gives RecKeys {"3","7"}.
            If arKeys IsNot Nothing Then
                RecKeys.AddRange(arKeys)
            ElseIf ew_Get("CompanyApplicationServiceID") <> "" Then
                RecKeys.Add(ew_Get("CompanyApplicationServiceID"))
            End If
            ' With no key at all, processing ends here and the visitor goes back to the list page.
            If RecKeys.Count <= 0 Then Page_Terminate("CompanyApplicationServiceslist.aspx") ' No key, return to list

            ' Filter on the keys (KeyFilter gives "0=1" for a key that is not a number)
            Dim sFilter As String = ""
            ' Each key is loaded into the ID field's CurrentValue so that KeyFilter builds the
            ' condition for that key. The conditions are then joined, so keys 3 and 7 give
            ' "(cond3) OR (cond7)".
            For Each sKey As String In RecKeys
                CompanyApplicationServices.CompanyApplicationServiceID.CurrentValue = sKey
                If sFilter <> "" Then sFilter &= " OR "
                sFilter &= "(" & CompanyApplicationServices.KeyFilter & ")"
            Next
            ' DeleteRows fetches its rows through CompanyApplicationServices.SQL after this filter
            ' is in place.
            CompanyApplicationServices.CurrentFilter = sFilter

            ' Delete the rows on a posted confirm
            If ew_Post("a_delete") = "D" Then
                CompanyApplicationServices.CurrentAction = "D"
                If DeleteRows() Then
                    SuccessMessage = Language.Phrase("DeleteSuccess") ' Delete success
                    Page_Terminate(CompanyApplicationServices.ReturnUrl) ' Return to caller
                End If
            End If
        End Sub

        ' Delete the records of the current filter
        Public Function DeleteRows() As Boolean
            Dim rows As ArrayList
            Try
                ' All matching rows are fetched before anything is deleted; a query error becomes
                ' the failure message and nothing is deleted.
                rows = Conn.GetRows(CompanyApplicationServices.SQL)
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            End Try
            ' An empty result, such as keys that no longer exist, fails with the NoRecord phrase.
            If rows.Count = 0 Then
                FailureMessage = Language.Phrase("NoRecord") ' No record found
                Return False
            End If
            ' Row_Deleting is checked for every row before any Delete call, so a veto on any row
            ' cancels the whole batch. With three rows and a veto on the second, none is deleted.
            For Each row As OrderedDictionary In rows
                If Not CompanyApplicationServices.Row_Deleting(row) Then
                    If CompanyApplicationServices.CancelMessage <> "" Then
                        FailureMessage = CompanyApplicationServices.CancelMessage
                        ' The table's cancel text is copied and then cleared, so it does not carry
                        ' over into a later check. Without it, the generic DeleteCancelled phrase
                        ' is used.
                        CompanyApplicationServices.CancelMessage = ""
                    Else
                        FailureMessage = Language.Phrase("DeleteCancelled")
                    End If
                    Return False
                End If
            Next
            ' One Try covers the whole loop, so an exception stops at the failing row and returns
            ' False with its text. Rows deleted before it are not restored here.
            Try
                For Each row As OrderedDictionary In rows
                    CompanyApplicationServices.Delete(row)
                Next
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            End Try
            ' Row_Deleted fires for each row only after every Delete has succeeded.
            For Each row As OrderedDictionary In rows
                CompanyApplicationServices.Row_Deleted(row)
            Next
            Return True
        End Function

        ' Load recordset
        Public Function LoadRecordset() As System.Data.SqlClient.SqlDataReader
            ' Recordset_Selecting may change the filter, which is written back before ListSQL and
            ' SelectCountSQL are built from it.
            Dim sFilter As String = CompanyApplicationServices.CurrentFilter
            CompanyApplicationServices.Recordset_Selecting(sFilter)
            CompanyApplicationServices.CurrentFilter = sFilter
            Dim ssql As String = CompanyApplicationServices.ListSQL
            TotalRecs = -1
            Try
                ' A failed count query leaves TotalRecs at -1, which triggers the counting
                ' fallback below.
                TotalRecs = Conn.ExecuteScalar(CompanyApplicationServices.SelectCountSQL)
            Catch
                TotalRecs = -1
            End Try
            Dim rs As System.Data.SqlClient.SqlDataReader = Conn.GetDataReader(ssql)
            ' If the count query failed, the rows are counted by reading them, then read again.
            If TotalRecs < 0 AndAlso rs IsNot Nothing AndAlso rs.HasRows Then
                TotalRecs = 0
                ' With five rows this leaves TotalRecs at 5; the forward-only reader is then
                ' spent, so it is closed and the query run again to hand back a reader positioned
                ' before the first row.
                Do While rs.Read
                    TotalRecs += 1
                Loop
                rs.Close()
                rs = Conn.GetDataReader(ssql)
            End If
            ' Recordset_Selected sees the final reader, the reopened one if counting took place.
            CompanyApplicationServices.Recordset_Selected(rs)
            Return rs
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As System.Data.SqlClient.SqlDataReader)
            ' A Nothing reader leaves all field values as they were.
            If dr Is Nothing Then Exit Sub
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' Row_Selected receives the row before its values are copied into the fields.
            CompanyApplicationServices.Row_Selected(row)
            CompanyApplicationServices.CompanyApplicationServiceID.DbValue = row("CompanyApplicationServiceID")
            CompanyApplicationServices.CompanyID.DbValue = row("CompanyID")
            CompanyApplicationServices.ApplicationID.DbValue = row("ApplicationID")
            CompanyApplicationServices.ApplicationServiceID.DbValue = row("ApplicationServiceID")
            CompanyApplicationServices.FromDate.DbValue = row("FromDate")
            CompanyApplicationServices.ToDate.DbValue = row("ToDate")
            ' Boolean columns are stored as "1" or "0" strings, which RenderRow compares against
            ' "1".
            CompanyApplicationServices.IsActive.DbValue = IIf(ew_ConvertToBool(row("IsActive")), "1", "0")
            CompanyApplicationServices.IsPaid.DbValue = IIf(ew_ConvertToBool(row("IsPaid")), "1", "0")
            ' The Email column is kept in the field named zEmail.
            CompanyApplicationServices.zEmail.DbValue = row("Email")
        End Sub

        ' Render row values based on field settings
        Public Sub RenderRow()

            ' Call Row_Rendering event
            CompanyApplicationServices.Row_Rendering()

            ' Only view rows get view values; other row types pass through the rendering events
            ' alone.
            If CompanyApplicationServices.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' CompanyID
                If ew_NotEmpty(CompanyApplicationServices.CompanyID.CurrentValue) Then
                    ' The company's display value is looked up by ID. If no row matches, the raw
                    ' ID is shown, so CompanyID 12 with no matching company displays 12.
                    sFilterWrk = "[CompanyID] = " & ew_AdjustSql(CompanyApplicationServices.CompanyID.CurrentValue) & ""
                    sSqlWrk = "SELECT [Name_Unused] FROM [dbo].[Company]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    sSqlWrk &= " ORDER BY [Name_Unused] Asc"
                    ' Each temporary reader is closed right after its single Read, before the next
                    ' lookup opens another.
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        CompanyApplicationServices.CompanyID.ViewValue = drWrk("Name_Unused")
                    Else
                        CompanyApplicationServices.CompanyID.ViewValue = CompanyApplicationServices.CompanyID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    ' An empty ID shows as DBNull and skips the lookup.
                    CompanyApplicationServices.CompanyID.ViewValue = System.DBNull.Value
                End If
                CompanyApplicationServices.CompanyID.ViewCustomAttributes = ""

                ' ApplicationID
                If ew_NotEmpty(CompanyApplicationServices.ApplicationID.CurrentValue) Then
                    ' Same lookup pattern for the application name, without an ORDER BY.
                    sFilterWrk = "[ApplicationID] = " & ew_AdjustSql(CompanyApplicationServices.ApplicationID.CurrentValue) & ""
                    sSqlWrk = "SELECT [ApplicationName] FROM [dbo].[Application]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        CompanyApplicationServices.ApplicationID.ViewValue = drWrk("ApplicationName")
                    Else
                        CompanyApplicationServices.ApplicationID.ViewValue = CompanyApplicationServices.ApplicationID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    CompanyApplicationServices.ApplicationID.ViewValue = System.DBNull.Value
                End If
                CompanyApplicationServices.ApplicationID.ViewCustomAttributes = ""

                ' ApplicationServiceID
                CompanyApplicationServices.ApplicationServiceID.ViewValue = CompanyApplicationServices.ApplicationServiceID.CurrentValue
                CompanyApplicationServices.ApplicationServiceID.ViewCustomAttributes = ""

                ' FromDate
                CompanyApplicationServices.FromDate.ViewValue = ew_FormatDateTime(CompanyApplicationServices.FromDate.CurrentValue, 7)
                CompanyApplicationServices.FromDate.ViewCustomAttributes = ""

                ' ToDate
                CompanyApplicationServices.ToDate.ViewValue = ew_FormatDateTime(CompanyApplicationServices.ToDate.CurrentValue, 7)
                CompanyApplicationServices.ToDate.ViewCustomAttributes = ""

                ' IsActive
                If Convert.ToString(CompanyApplicationServices.IsActive.CurrentValue) = "1" Then
                    CompanyApplicationServices.IsActive.ViewValue = IIf(CompanyApplicationServices.IsActive.FldTagCaption(1) <> "", CompanyApplicationServices.IsActive.FldTagCaption(1), "Y")
                Else
                    CompanyApplicationServices.IsActive.ViewValue = IIf(CompanyApplicationServices.IsActive.FldTagCaption(2) <> "", CompanyApplicationServices.IsActive.FldTagCaption(2), "N")
                End If
                CompanyApplicationServices.IsActive.ViewCustomAttributes = ""

                ' IsPaid
                If Convert.ToString(CompanyApplicationServices.IsPaid.CurrentValue) = "1" Then
                    ' Same rule as IsActive, applied to IsPaid.
                    CompanyApplicationServices.IsPaid.ViewValue = IIf(CompanyApplicationServices.IsPaid.FldTagCaption(1) <> "", CompanyApplicationServices.IsPaid.FldTagCaption(1), "Y")
                Else
                    CompanyApplicationServices.IsPaid.ViewValue = IIf(CompanyApplicationServices.IsPaid.FldTagCaption(2) <> "", CompanyApplicationServices.IsPaid.FldTagCaption(2), "N")
                End If
                CompanyApplicationServices.IsPaid.ViewCustomAttributes = ""

                ' zEmail
                CompanyApplicationServices.zEmail.ViewValue = CompanyApplicationServices.zEmail.CurrentValue
                CompanyApplicationServices.zEmail.ViewCustomAttributes = ""
            End If

            ' Call Row_Rendered event
            If CompanyApplicationServices.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                CompanyApplicationServices.Row_Rendered()
            End If
        End Sub

        ' Page Load event
        Public Sub Page_Load()
        End Sub

        ' Page Unload event
        Public Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Public Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        ' type = ""|"success"|"failure"
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        ' Page Data Rendering event
        Public Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Public Sub Page_DataRendered(ByRef footer As String)
        End Sub
    End Class

End Class
