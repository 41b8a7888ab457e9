Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Signed-in user's UserID (Nothing when nobody is signed in)
    Public Shared Function CurrentUserID() As Object
        Return ew_Session("Travel_System_Centralized_UserID")
    End Function

    ' Company of the signed-in user
    Public Shared Function CurrentParentUserID() As Object
        Return ew_Session("Travel_System_Centralized_CompanyID")
    End Function

    '
    ' Sign-in and rights of the signed-in user's type on the current table (UserTypePermission)
    '
    Public Class cAdvancedSecurity
        Private Const AutoLoginCookie As String = "Travel_System_Centralized_AutoLogin"
        Private m_CanList, m_CanView, m_CanAdd, m_CanEdit, m_CanDelete As Boolean

        Public Sub New(ByVal page As AspNetMakerPage)
        End Sub

        Public Function IsLoggedIn() As Boolean
            Return ew_NotEmpty(CurrentUserID())
        End Function

        ' Checks a user name and password against [dbo].[Users] and signs the user in.
        ' The remember-me cookie holds the user name and a hash of the user name and password.
        Public Function ValidateUser(ByVal userName As String, ByVal password As String, ByVal remember As Boolean) As Boolean
            Dim row As OrderedDictionary = UserRow(userName)
            If row Is Nothing OrElse Convert.ToString(row("Password")) <> password Then Return False
            SignIn(row)
            If remember Then
                Dim cookie As New HttpCookie(AutoLoginCookie, HttpUtility.UrlEncode(row("UserName")) & ":" & Token(row))
                cookie.Expires = DateTime.Now.AddDays(365)
                HttpContext.Current.Response.Cookies.Add(cookie)
            End If
            Return True
        End Function

        ' Signs in from the remember-me cookie when its hash matches the user's row
        Public Sub AutoLogin()
            Dim cookie As HttpCookie = HttpContext.Current.Request.Cookies(AutoLoginCookie)
            If cookie Is Nothing OrElse Not cookie.Value.Contains(":") Then Exit Sub
            Dim i As Integer = cookie.Value.LastIndexOf(":")
            Dim row As OrderedDictionary = UserRow(HttpUtility.UrlDecode(cookie.Value.Substring(0, i)))
            If row IsNot Nothing AndAlso Token(row) = cookie.Value.Substring(i + 1) Then SignIn(row)
        End Sub

        Private Shared Function UserRow(ByVal userName As String) As OrderedDictionary
            Dim rows As ArrayList = Conn.GetRows("SELECT [UserID], [UserName], [Password], [UserTypeID], [CompanyID] FROM [dbo].[Users] WHERE [UserName] = @p0", userName)
            If rows.Count = 0 Then Return Nothing
            Return rows(0)
        End Function

        Private Shared Sub SignIn(ByVal row As OrderedDictionary)
            ew_Session("Travel_System_Centralized_UserID") = row("UserID")
            ew_Session("Travel_System_Centralized_UserTypeID") = row("UserTypeID")
            ew_Session("Travel_System_Centralized_CompanyID") = row("CompanyID")
        End Sub

        Private Shared Function Token(ByVal row As OrderedDictionary) As String
            Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                Dim hash As Byte() = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(row("UserName") & ":" & row("Password")))
                Return BitConverter.ToString(hash).Replace("-", "")
            End Using
        End Function

        ' Records the current URL so the login page can send the user back to it
        Public Sub SaveLastUrl()
            ew_Session("Travel_System_Centralized_LastUrl") = HttpContext.Current.Request.RawUrl
        End Sub

        Public ReadOnly Property LastUrl As String
            Get
                Return Convert.ToString(ew_Session("Travel_System_Centralized_LastUrl"))
            End Get
        End Property

        Public Sub TablePermission_Loading()
        End Sub

        Public Sub TablePermission_Loaded()
        End Sub

        ' A user type without a row for the table has no rights on it
        Public Sub LoadCurrentUserLevel(ByVal table As String)
            m_CanList = False : m_CanView = False : m_CanAdd = False : m_CanEdit = False : m_CanDelete = False
            If Not IsLoggedIn() Then Exit Sub
            For Each row As OrderedDictionary In Conn.GetRows("SELECT [CanList], [CanView], [CanAdd], [CanEdit], [CanDelete] FROM [dbo].[UserTypePermission] WHERE [UserTypeID] = @p0 AND [TableName] = @p1", ew_Session("Travel_System_Centralized_UserTypeID"), table)
                m_CanList = ew_ConvertToBool(row("CanList"))
                m_CanView = ew_ConvertToBool(row("CanView"))
                m_CanAdd = ew_ConvertToBool(row("CanAdd"))
                m_CanEdit = ew_ConvertToBool(row("CanEdit"))
                m_CanDelete = ew_ConvertToBool(row("CanDelete"))
            Next
        End Sub

        Public ReadOnly Property CanList As Boolean
            Get
                Return m_CanList
            End Get
        End Property

        Public ReadOnly Property CanView As Boolean
            Get
                Return m_CanView
            End Get
        End Property

        Public ReadOnly Property CanAdd As Boolean
            Get
                Return m_CanAdd
            End Get
        End Property

        Public ReadOnly Property CanEdit As Boolean
            Get
                Return m_CanEdit
            End Get
        End Property

        Public ReadOnly Property CanDelete As Boolean
            Get
                Return m_CanDelete
            End Get
        End Property

        Public Sub UserID_Loading()
        End Sub

        ' The user's ID and company are kept in the session at sign-in; nothing more to load
        Public Sub LoadUserID()
        End Sub

        Public Sub UserID_Loaded()
        End Sub
    End Class

End Class
