Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class login
        Inherits Global.login

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/login.aspx"
            ' Only the first instance of this page type builds the dependency list; __initialized
            ' and __fileDependencies are Shared, so later instances reuse the stored list.
            If Not login.__initialized Then
                ' The bound 3 gives four elements, indices 0 to 3, one for each file the page
                ' depends on.
                Dim dependencies(3) As String
                dependencies(0) = "~/Admin/login.aspx"
                dependencies(1) = "~/Admin/masterpage.master"
                dependencies(2) = "~/Admin/masterpage.master.vb"
                dependencies(3) = "~/Admin/login.aspx.vb"
                ' The wrapped list is attached to every instance later, in FrameworkInitialize,
                ' which runs after this constructor has set the field.
                login.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                login.__initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' The content is written by __RenderContent when the page renders, not built as child
            ' controls.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "<p class=""ewTitle"">")
            __w.Write(Language.Phrase("Login"))
            __w.Write("</p>" & vbCrLf)
            Login_login.ShowMessage()
            __w.Write(vbCrLf & "<form name=""flogin"" id=""flogin"" action=""login.aspx"" method=""post"">" & vbCrLf & "<table class=""ewTable"" cellspacing=""0"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Language.Phrase("Username"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td><input type=""text"" name=""username"" id=""username"" size=""20"" value=""")
            ' The submitted username is HTML-encoded and written back into the value attribute, so
            ' the name is refilled after a failed login.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(Login_login.Username))
            __w.Write(""" /></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Language.Phrase("Password"))
            ' The password input gets no value attribute, so a password is never written back into
            ' the page. The checkbox posts "1" only when ticked.
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td><input type=""password"" name=""password"" id=""password"" size=""20"" /></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><label><input type=""checkbox"" name=""rememberme"" id=""rememberme"" value=""1"" />")
            __w.Write(Language.Phrase("RememberMe"))
            __w.Write("</label></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            ' The button caption is the same "Login" phrase used as the title, passed through
            ' ew_BtnCaption.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("Login")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As login)
            ' Code page 65001 is UTF-8, which matches the charset the master page declares in its
            ' meta tag.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' The template is registered under "Content". The master page looks up
            ' ContentTemplates("Content") and lists "content" as its placeholder name, so renaming
            ' either side leaves the placeholder empty.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialisation runs first, then the master page file and content template
            ' are set up. The shared dependencies are added last.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(login.__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1498720343
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' This only passes the request on to the base class.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
