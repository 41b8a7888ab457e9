Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Collections.Specialized

'
' Base page class of every page, with the shared functions, the per-request state and the
' classes the pages and their page objects use.
'
Partial Public Class AspNetMaker9_Travel_System_Centralized
    Inherits System.Web.UI.Page
    ' The signed-in state, messages and list settings live in the session
    Implements System.Web.SessionState.IRequiresSessionState

    ' Constants
    Public Const EW_CHARSET As String = "utf-8"
    Public Const EW_DEBUG_ENABLED As Boolean = False
    Public Const EW_SERVER_VALIDATE As Boolean = True
    ''' <summary>
    ''' The page objects read and write these same key strings as literals, so a constant and its
    ''' literal must stay equal.
    ''' </summary>
    Public Const EW_SESSION_MESSAGE As String = "Travel_System_Centralized_Message"
    Public Const EW_SESSION_FAILURE_MESSAGE As String = "Travel_System_Centralized_Failure_Message"
    Public Const EW_SESSION_SUCCESS_MESSAGE As String = "Travel_System_Centralized_Success_Message"
    Public Const EW_TABLE_REC_PER_PAGE As String = "RecPerPage"
    Public Const EW_TABLE_START_REC As String = "start"
    Public Const EW_TABLE_PAGE_NO As String = "pageno"
    ''' <summary>
    ''' Row types as plain integers, each equal to the matching enumRowType value.
    ''' </summary>
    Public Const EW_ROWTYPE_VIEW As Integer = enumRowType.rtView
    Public Const EW_ROWTYPE_ADD As Integer = enumRowType.rtAdd
    Public Const EW_ROWTYPE_EDIT As Integer = enumRowType.rtEdit
    Public Const EW_ROWTYPE_SEARCH As Integer = enumRowType.rtSearch
    Public Const EW_ROWTYPE_AGGREGATEINIT As Integer = enumRowType.rtAggregateInit

    Public Enum enumRowType
        rtView = 1
        rtAdd = 2
        rtEdit = 3
        rtSearch = 4
        rtAggregateInit = 6
    End Enum

    ' Table objects of the page
    Public Property Client As cClient
    Public Property Currency As cCurrency
    Public Property TransportCompany As cTransportCompany
    Public Property BookingClients As cBookingClients
    Public Property Users As cUsers
    Public Property UserType As cUserType
    Public Property SiteManagement As cSiteManagement
    Public Property CompanyTerms As cCompanyTerms
    Public Property CompanyTermsDictionary As cCompanyTermsDictionary
    Public Property CompanyFAQDictionary As cCompanyFAQDictionary
    Public Property CompanyBranchDictionary As cCompanyBranchDictionary
    Public Property CompanyApplicationServices As cCompanyApplicationServices

    ' Scratch variables of the markup (select options and checkboxes)
    Public emptywrk As Boolean
    Public alwrk As ArrayList
    Public odwrk As OrderedDictionary
    Public selwrk As String

    ' Global page events
    Public Sub Page_Loading()
    End Sub

    ''' <summary>
    ''' Empty global hooks: Page_Init calls Page_Loading, and Page_Terminate calls Page_Unloaded
    ''' before the connection is disposed.
    ''' </summary>
    Public Sub Page_Unloaded()
    End Sub

    ' Per-request state: set by the page objects, read by the pages, empty at each request
    Private Shared Property RequestItem(ByVal name As String) As Object
        Get
            ' HttpContext.Items lasts for one request only, so these values never carry over
            ' between requests or users; a name that was never set reads as Nothing.
            Return HttpContext.Current.Items(name)
        End Get
        Set(ByVal v As Object)
            HttpContext.Current.Items(name) = v
        End Set
    End Property

    ''' <summary>
    ''' Declared Shared but stored per request, so concurrent requests each get their own Language
    ''' instead of one value shared by every request.
    ''' </summary>
    Public Shared Property Language As cLanguage
        Get
            Return RequestItem("Language")
        End Get
        Set(ByVal v As cLanguage)
            RequestItem("Language") = v
        End Set
    End Property

    Public Shared Property Security As cAdvancedSecurity
        Get
            Return RequestItem("Security")
        End Get
        Set(ByVal v As cAdvancedSecurity)
            RequestItem("Security") = v
        End Set
    End Property

    Public Shared Property ObjForm As cFormObj
        Get
            Return RequestItem("ObjForm")
        End Get
        Set(ByVal v As cFormObj)
            RequestItem("ObjForm") = v
        End Set
    End Property

    ''' <summary>
    ''' AspNetMakerPage.Conn reads and writes this same item, and the page object's Page_Terminate
    ''' disposes it.
    ''' </summary>
    Public Shared Property Conn As cConnection
        Get
            Return RequestItem("Conn")
        End Get
        Set(ByVal v As cConnection)
            RequestItem("Conn") = v
        End Set
    End Property

    Public Shared Property CurrentPage As Object
        Get
            Return RequestItem("CurrentPage")
        End Get
        Set(ByVal v As Object)
            RequestItem("CurrentPage") = v
        End Set
    End Property

    Public Shared Property CurrentTable As cTable
        Get
            Return RequestItem("CurrentTable")
        End Get
        Set(ByVal v As cTable)
            RequestItem("CurrentTable") = v
        End Set
    End Property

    ''' <summary>
    ''' Convert.ToString turns a missing item into "", so callers can compare with "" without
    ''' checking for Nothing.
    ''' </summary>
    Public Shared Property gsFormError As String
        Get
            Return Convert.ToString(RequestItem("gsFormError"))
        End Get
        Set(ByVal v As String)
            RequestItem("gsFormError") = v
        End Set
    End Property

    Public Shared Property gsExport As String
        Get
            Return Convert.ToString(RequestItem("gsExport"))
        End Get
        Set(ByVal v As String)
            RequestItem("gsExport") = v
        End Set
    End Property

    Public Shared Property gsExportFile As String
        Get
            Return Convert.ToString(RequestItem("gsExportFile"))
        End Get
        Set(ByVal v As String)
            RequestItem("gsExportFile") = v
        End Set
    End Property

    Public Shared Property gsMasterReturnUrl As String
        Get
            Return Convert.ToString(RequestItem("gsMasterReturnUrl"))
        End Get
        Set(ByVal v As String)
            RequestItem("gsMasterReturnUrl") = v
        End Set
    End Property

    '
    ' Shared functions
    '
    Public Shared Property ew_Session(ByVal name As String) As Object
        Get
            ' Session values last across the requests of one user; this class opts into session
            ' state through IRequiresSessionState.
            Return HttpContext.Current.Session(name)
        End Get
        Set(ByVal v As Object)
            HttpContext.Current.Session(name) = v
        End Set
    End Property

    ' Append a message, separated by a line break
    Public Shared Sub ew_AddMessage(ByRef msg As String, ByVal add As String)
        If ew_Empty(add) Then Exit Sub
        ' Example: msg "A" plus add "B" gives "A<br />B"; an empty msg simply becomes "B".
        If ew_NotEmpty(msg) Then msg &= "<br />"
        msg &= add
    End Sub

    Public Shared Function ew_Empty(ByVal v As Object) As Boolean
        ' Counts Nothing, DBNull and any value whose string form is "" as empty.
        Return v Is Nothing OrElse IsDBNull(v) OrElse Convert.ToString(v) = ""
    End Function

    Public Shared Function ew_NotEmpty(ByVal v As Object) As Boolean
        Return Not ew_Empty(v)
    End Function

    ' Write into the response, in order with the page's own rendering
    Public Shared Sub ew_Write(ByVal s As Object)
        ' Output goes through the response buffer, which lets Page_Terminate clear it before a
        ' redirect.
        HttpContext.Current.Response.Write(s)
    End Sub

    Public Shared Function ew_Get(ByVal name As String) As String
        Return Convert.ToString(HttpContext.Current.Request.QueryString(name))
    End Function

    Public Shared Function ew_Post(ByVal name As String) As String
        Return Convert.ToString(HttpContext.Current.Request.Form(name))
    End Function

    ' Current page file name, without the query string
    Public Shared Function ew_CurrentPage() As String
        ' Request.Path excludes the query string, and GetFileName keeps the last segment, so
        ' "/Admin/login.aspx" gives "login.aspx".
        Return System.IO.Path.GetFileName(HttpContext.Current.Request.Path)
    End Function

    ' Current URL with the query string
    Public Shared Function ew_CurrentUrl() As String
        Return HttpContext.Current.Request.RawUrl
    End Function

    Public Shared Sub ew_Header(ByVal cache As Boolean)
        Dim Response As HttpResponse = HttpContext.Current.Response
        Response.Charset = EW_CHARSET
        ' With cache False the response is marked NoCache, so the browser asks the server again
        ' instead of reusing a stored copy.
        If Not cache Then Response.Cache.SetCacheability(HttpCacheability.NoCache)
    End Sub

    Public Shared Function ew_HtmlEncode(ByVal v As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(v))
    End Function

    ' Escape for use inside a JavaScript "..." literal
    Public Shared Function ew_JsEncode2(ByVal s As String) As String
        ' The backslash is replaced first so the backslashes added for quotes are not doubled; for
        ' example a"b becomes a\"b, and "</" is split so a "</script>" inside the literal cannot
        ' close the script block.
        Return Convert.ToString(s).Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace("</", "<\/")
    End Function

    Public Shared Function ew_BtnCaption(ByVal s As String) As String
        Return s
    End Function

    Public Shared Function ew_IsArrayList(ByVal v As Object) As Boolean
        Return TypeOf v Is ArrayList
    End Function

    Public Shared Function ew_SameStr(ByVal a As Object, ByVal b As Object) As Boolean
        ' Arguments are Object, so Nothing converts to ""; the compare trims both sides and is
        ' case-sensitive.
        Return Convert.ToString(a).Trim() = Convert.ToString(b).Trim()
    End Function

    Public Shared Function ew_SameText(ByVal a As String, ByVal b As String) As Boolean
        ' Like ew_SameStr but case-insensitive, so "False" matches "false".
        Return String.Equals(Convert.ToString(a).Trim(), Convert.ToString(b).Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    ' Invalid or missing values convert to 0
    Public Shared Function ew_ConvertToInt(ByVal v As Object) As Integer
        Dim i As Integer
        ' TryParse fails on "", fractions and out-of-range numbers: "12" gives 12, while "1.5",
        ' "abc", Nothing and "3000000000" all give 0.
        If Integer.TryParse(Convert.ToString(v), i) Then Return i
        Return 0
    End Function

    Public Shared Function ew_ConvertToBool(ByVal v As Object) As Boolean
        If ew_Empty(v) Then Return False
        If TypeOf v Is Boolean Then Return CBool(v)
        ' A Boolean passes through; otherwise "0" and "false" in any letter case are False, and
        ' any other non-empty text such as "1" or "yes" is True.
        Return Convert.ToString(v) <> "0" AndAlso Not ew_SameText(Convert.ToString(v), "False")
    End Function

    Public Shared Function ew_AdjustSql(ByVal v As Object) As String
        ' Trims and doubles single quotes for a '...' SQL literal: O'Brien becomes O''Brien.
        Return Convert.ToString(v).Trim().Replace("'", "''")
    End Function

    ' AND-combine two filters
    Public Shared Sub ew_AddFilter(ByRef filter As String, ByVal add As String)
        If ew_Empty(add) Then Exit Sub
        If ew_NotEmpty(filter) Then
            ' Example: "a=1" plus "b=2" gives "(a=1) AND (b=2)"; the parentheses keep an OR inside
            ' either part from binding across the AND.
            filter = "(" & filter & ") AND (" & add & ")"
        Else
            filter = add
        End If
    End Sub

    ' Date formats: 7 = date, 11 = date and time
    Private Shared Function ew_DateFormat(ByVal fmt As Integer) As String
        If fmt = 7 Then Return "yyyy/MM/dd"
        ' Any value other than 7, including 11, gives date and time.
        Return "yyyy/MM/dd HH:mm:ss"
    End Function

    Public Shared Function ew_FormatDateTime(ByVal v As Object, ByVal fmt As Integer) As Object
        ' Empty and non-date values come back unchanged; the invariant culture keeps "/" as the
        ' separator whatever the server culture.
        If ew_Empty(v) OrElse Not IsDate(v) Then Return v
        Return CDate(v).ToString(ew_DateFormat(fmt), Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function ew_UnformatDateTime(ByVal v As Object, ByVal fmt As Integer) As Object
        Dim d As DateTime
        ' The exact pattern accepts only text shaped like ew_FormatDateTime output; anything else
        ' comes back unchanged.
        If DateTime.TryParseExact(Convert.ToString(v), ew_DateFormat(fmt), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return v
    End Function

    Public Shared Function ew_CurrentDateTime() As Object
        Return DateTime.Now
    End Function

    ' Absolute URL of a page URL; a URL with a scheme is left as it is
    Public Shared Function ew_ConvertFullUrl(ByVal url As String) As String
        If url.Contains(":") Then Return url
        Return New Uri(HttpContext.Current.Request.Url, url).ToString()
    End Function

    ' E-mail format; an empty value is left to the required check
    Public Shared Function ew_CheckEmail(ByVal s As String) As Boolean
        If ew_Empty(s) Then Return True
        ' The value is trimmed before matching; the domain part must end in a dot and at least two
        ' letters.
        Return Regex.IsMatch(s.Trim(), "^[\w.%+-]+@[\w.-]+\.[A-Za-z]{2,}$")
    End Function

    ' Integer format; an empty value is left to the required check
    Public Shared Function ew_CheckInteger(ByVal s As String) As Boolean
        Dim i As Integer
        Return ew_Empty(s) OrElse Integer.TryParse(s, i)
    End Function

    Public Shared Sub ew_SetAttr(ByVal attrs As cAttributes, ByVal pairs As String(,))
        ' pairs is an n-by-2 array of name in column 0 and value in column 1; GetUpperBound(0) is
        ' the index of the last row.
        For i As Integer = 0 To pairs.GetUpperBound(0)
            attrs(pairs(i, 0)) = pairs(i, 1)
        Next
    End Sub

    Public Shared Function ew_AppendClass(ByVal cls As String, ByVal add As String) As String
        ' Trim drops the extra space, so an empty or Nothing class gives just the added class.
        Return Trim(Convert.ToString(cls) & " " & add)
    End Function

    Public Shared Sub ew_SetDebugMsg(ByVal s As String)
        ' Written to the ASP.NET trace under the category "SQL", where it appears only when
        ' tracing is enabled.
        HttpContext.Current.Trace.Write("SQL", s)
    End Sub

    ' No temporary images are made by these pages
    Public Shared Sub ew_DeleteTmpImages()
    End Sub

    Public Shared Sub ew_End()
        ' Response.End stops the request at once, so code after the call does not run.
        HttpContext.Current.Response.End()
    End Sub

    '
    ' Base class of the page objects
    '
    Public Class AspNetMakerPage
        ''' <summary>
        ''' Set by each derived page object's constructor, as the login page object does.
        ''' </summary>
        Protected m_ParentPage As AspNetMaker9_Travel_System_Centralized
        Protected m_Page As Object
        Protected m_PageID As String
        Protected m_PageObjName As String
        Protected m_PageObjTypeName As String
        Protected m_TableName As String
        Protected m_Table As cTable

        Public ReadOnly Property ParentPage As AspNetMaker9_Travel_System_Centralized
            Get
                Return m_ParentPage
            End Get
        End Property

        ''' <summary>
        ''' Same object as ParentPage.
        ''' </summary>
        Public ReadOnly Property AspNetPage As AspNetMaker9_Travel_System_Centralized
            Get
                Return m_ParentPage
            End Get
        End Property

        Public ReadOnly Property TableName As String
            Get
                Return m_TableName
            End Get
        End Property

        Public ReadOnly Property PageObjName As String
            Get
                Return m_PageObjName
            End Get
        End Property

        ''' <summary>
        ''' Delegates to the per-request item, so every page object of a request uses one Language.
        ''' </summary>
        Public Property Language As cLanguage
            Get
                Return AspNetMaker9_Travel_System_Centralized.Language
            End Get
            Set(ByVal v As cLanguage)
                AspNetMaker9_Travel_System_Centralized.Language = v
            End Set
        End Property

        Public Property Conn As cConnection
            Get
                Return AspNetMaker9_Travel_System_Centralized.Conn
            End Get
            Set(ByVal v As cConnection)
                AspNetMaker9_Travel_System_Centralized.Conn = v
            End Set
        End Property
    End Class

    '
    ' Connection to the database (connection string "Travel_System_Centralized" of web.config).
    ' Each reader has its own connection, closed with the reader.
    '
    Public Class cConnection
        Implements IDisposable

        ''' <summary>
        ''' At most one temporary reader is open at a time, tracked here.
        ''' </summary>
        Private TempReader As SqlDataReader

        Private Function Command(ByVal sql As String, ByVal args() As Object) As SqlCommand
            ' Each command opens its own new connection from the named connection string.
            Dim cn As New SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Travel_System_Centralized").ConnectionString)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To args.Length - 1
                ' Arguments become @p0, @p1 and so on in argument order, so the SQL must use those
                ' names; a Nothing argument is sent as SQL NULL.
                cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Function GetDataReader(ByVal sql As String, ByVal ParamArray args() As Object) As SqlDataReader
            Dim cmd As SqlCommand = Command(sql, args)
            Try
                ' CloseConnection makes closing the reader also close its connection, so the
                ' caller must close or dispose the reader.
                Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                ' If ExecuteReader throws, there is no reader to close the connection, so it is
                ' closed here before the exception is rethrown.
                cmd.Connection.Close()
                Throw
            End Try
        End Function

        ' Opening a temporary reader closes the previous one
        Public Function GetTempDataReader(ByVal sql As String) As SqlDataReader
            CloseTempDataReader()
            TempReader = GetDataReader(sql)
            Return TempReader
        End Function

        Public Sub CloseTempDataReader()
            If TempReader IsNot Nothing Then TempReader.Close()
            TempReader = Nothing
        End Sub

        ' Current row of a reader, column name to value
        Public Function GetRow(ByVal dr As SqlDataReader) As OrderedDictionary
            Dim row As New OrderedDictionary
            For i As Integer = 0 To dr.FieldCount - 1
                ' Columns keep their query order; a repeated column name overwrites the earlier
                ' entry, so only the last value of that name remains.
                row(dr.GetName(i)) = dr(i)
            Next
            Return row
        End Function

        Public Function GetRows(ByVal sql As String, ByVal ParamArray args() As Object) As ArrayList
            Dim rows As New ArrayList
            ' Using closes the reader, and through CloseConnection its connection, even when
            ' reading throws.
            Using dr As SqlDataReader = GetDataReader(sql, args)
                While dr.Read()
                    rows.Add(GetRow(dr))
                End While
            End Using
            Return rows
        End Function

        Public Function ExecuteScalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Using cmd As SqlCommand = Command(sql, args)
                Try
                    Return cmd.ExecuteScalar()
                Finally
                    ' With no reader involved, the connection is closed here directly;
                    ' ExecuteScalar returns the first column of the first row, or Nothing when
                    ' there are no rows.
                    cmd.Connection.Close()
                End Try
            End Using
        End Function

        Public Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
            Using cmd As SqlCommand = Command(sql, args)
                Try
                    ' Returns the number of rows affected.
                    Return cmd.ExecuteNonQuery()
                Finally
                    cmd.Connection.Close()
                End Try
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only the temporary reader is closed; readers from GetDataReader stay the caller's to
            ' close.
            CloseTempDataReader()
        End Sub
    End Class

    '
    ' Phrases of the user interface (App_Data/phrases.xml)
    '
    Public Class cLanguage
        ''' <summary>
        ''' Shared, so the phrases are loaded once and then used by every request.
        ''' </summary>
        Private Shared Phrases As Dictionary(Of String, String)

        Public Sub New(ByVal page As AspNetMakerPage)
            If Phrases Is Nothing Then
                Dim d As New Dictionary(Of String, String)
                Dim doc As New System.Xml.XmlDocument
                doc.Load(HttpContext.Current.Server.MapPath("~/App_Data/phrases.xml"))
                For Each node As System.Xml.XmlElement In doc.SelectNodes("//phrase")
                    ' If two phrases have the same id, the later one wins.
                    d(node.GetAttribute("id")) = node.GetAttribute("value")
                Next
                Phrases = d
            End If
        End Sub

        Public Function Phrase(ByVal key As String) As String
            If Phrases.ContainsKey(key) Then Return Phrases(key)
            ' A missing key comes back as the key itself, so "EnterUid" is displayed when that
            ' phrase is absent.
            Return key
        End Function
    End Class

    '
    ' Posted form; Index n > 0 selects row n of a grid (x_F is read as x<n>_F)
    '
    Public Class cFormObj
        Public Index As Integer = 0

        Private Function FieldName(ByVal name As String) As String
            ' Example: with Index 3, "x_Name" becomes "x3_Name", and "o_" and "k_" names change
            ' the same way; other names and Index 0 leave the name unchanged.
            If Index > 0 Then Return Regex.Replace(name, "^([xok])_", "${1}" & Index & "_")
            Return name
        End Function

        Public Function GetValue(ByVal name As String) As String
            ' Nothing when the field was not posted.
            Return HttpContext.Current.Request.Form(FieldName(name))
        End Function

        Public Function HasValue(ByVal name As String) As Boolean
            ' True for a posted field even when its value is empty.
            Return HttpContext.Current.Request.Form(FieldName(name)) IsNot Nothing
        End Function
    End Class

    '
    ' List options (row links) and export options
    '
    Public Class cListOption
        Public Name As String
        Public Body As String = ""
        Public Visible As Boolean = True
        Public CssStyle As String = ""
        Public OnLeft As Boolean = False
    End Class

    Public Class cListOptions
        Public Items As New List(Of cListOption)
        Public Tag As String = "td"
        Public Separator As String = ""

        Public Function Add(ByVal name As String) As cListOption
            Dim item As New cListOption
            item.Name = name
            Items.Add(item)
            Return item
        End Function

        Public Function GetItem(ByVal name As String) As cListOption
            ' Returns the first item with that name, or Nothing.
            Return Items.Find(Function(o) o.Name = name)
        End Function

        Public Sub HideAllOptions()
            For Each item As cListOption In Items
                item.Visible = False
            Next
        End Sub

        ' A body set for an earlier row is not carried over
        Public Sub LoadDefault()
            For Each item As cListOption In Items
                item.Body = ""
            Next
        End Sub

        ' Writes the header or body cells of one side ("left"/"right"), or the inline options
        Public Sub Render(ByVal part As String, Optional ByVal pos As String = "")
            Dim parts As New List(Of String)
            For Each item As cListOption In Items
                ' An empty pos renders every visible item, "left" only items with OnLeft True, and
                ' any other pos only items with OnLeft False.
                If Not item.Visible OrElse (pos <> "" AndAlso item.OnLeft <> (pos = "left")) Then Continue For
                ' The header part writes &nbsp; placeholders so header and body cells line up.
                Dim body As String = If(part = "header", "&nbsp;", item.Body)
                Dim style As String = If(item.CssStyle <> "", " style=""" & item.CssStyle & """", "")
                parts.Add("<" & Tag & style & ">" & body & "</" & Tag & ">")
            Next
            ew_Write(String.Join(Separator, parts))
        End Sub
    End Class

    '
    ' Pager with first/previous/next/last buttons
    '
    Public Class cPagerButton
        Public Enabled As Boolean
        Public Start As Integer

        Public Sub New(ByVal enabled As Boolean, ByVal start As Integer)
            Me.Enabled = enabled
            Me.Start = start
        End Sub
    End Class

    Public Class cPrevNextPager
        Public RecordCount, PageSize, CurrentPage, PageCount, FromIndex, ToIndex As Integer
        Public FirstButton, PrevButton, NextButton, LastButton As cPagerButton

        ' DisplayRecs of 0 or -1 shows all records; TotalRecs may be -1 when unknown
        Public Sub New(ByVal StartRec As Integer, ByVal DisplayRecs As Integer, ByVal TotalRecs As Integer)
            RecordCount = TotalRecs
            ' DisplayRecs of 0 or less puts every record on one page; the minimum of 1 keeps the
            ' divisions below from dividing by zero.
            PageSize = If(DisplayRecs > 0, DisplayRecs, Math.Max(TotalRecs, 1))
            If StartRec < 1 Then StartRec = 1
            ' Example: StartRec 21 with PageSize 10 gives page (20 \ 10) + 1 = 3.
            CurrentPage = (StartRec - 1) \ PageSize + 1
            ' With 25 records and PageSize 10: (24 \ 10) + 1 = 3 pages; 0 or -1 records still give
            ' 1 page.
            PageCount = Math.Max((RecordCount - 1) \ PageSize + 1, 1)
            FromIndex = StartRec
            ' Example: StartRec 21, PageSize 10, 25 records gives ToIndex 25; an unknown count of
            ' -1 gives 0.
            ToIndex = Math.Min(StartRec + PageSize - 1, Math.Max(RecordCount, 0))
            FirstButton = New cPagerButton(StartRec > 1, 1)
            PrevButton = New cPagerButton(StartRec > 1, Math.Max(StartRec - PageSize, 1))
            ' Enabled only when records remain past this page: 21 + 10 = 31 is more than 25, so
            ' Next is off.
            NextButton = New cPagerButton(StartRec + PageSize <= RecordCount, StartRec + PageSize)
            ' The last page starts at (3 - 1) * 10 + 1 = 21 in the same example.
            LastButton = New cPagerButton(StartRec + PageSize <= RecordCount, (PageCount - 1) * PageSize + 1)
        End Sub
    End Class

    '
    ' Attributes of a row, cell or link; a missing name reads as ""
    '
    Public Class cAttributes
        Private Items As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal name As String) As Object
            Get
                If Items.ContainsKey(name) Then Return Items(name)
                ' A missing name reads as "", so markup can print any attribute without a Nothing
                ' check.
                Return ""
            End Get
            Set(ByVal v As Object)
                Items(name) = v
            End Set
        End Property

        Public Sub Clear()
            Items.Clear()
        End Sub

        ' " name=""value""" for each non-empty attribute
        Public Overrides Function ToString() As String
            Dim s As String = ""
            For Each kv As KeyValuePair(Of String, Object) In Items
                ' Empty values are skipped and values are HTML-encoded: class "a" plus an empty
                ' style gives just ' class="a"'.
                If ew_NotEmpty(kv.Value) Then s &= " " & kv.Key & "=""" & ew_HtmlEncode(kv.Value) & """"
            Next
            Return s
        End Function
    End Class

End Class
