Namespace ASP

    ''' <summary>
    ''' Page class for ~/Admin/Clientedit.aspx. It writes the edit form for a Client record inside
    ''' the master page's "Content" region, using the captions, attributes and values already held
    ''' by the base class's Client and Client_edit members.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class Clientedit
        Inherits Global.Clientedit

        ''' <summary>
        ''' Shared by every instance in the application domain. It turns True once the first
        ''' instance has built the dependency list, so later constructions skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' This wrapped dependency list is built once from the four paths below, then handed to
        ''' each new instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/Clientedit.aspx"
            ' Only the first construction fills the shared fields. Every later instance reuses
            ' __fileDependencies as it stands.
            If Not Clientedit.__initialized Then
                ' Dim dependencies(3) gives an upper bound of 3, so there are four slots, indexes
                ' 0 to 3, one for each path below.
                Dim dependencies(3) As String
                dependencies(0) = "~/Admin/Clientedit.aspx"
                dependencies(1) = "~/Admin/masterpage.master"
                dependencies(2) = "~/Admin/masterpage.master.vb"
                dependencies(3) = "~/Admin/Clientedit.aspx.vb"
                Clientedit.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                Clientedit.__initialized = True
            End If
            ' ScriptTimeout is in seconds. 30,000,000 s is about 347 days, so the script timeout
            ' in effect never cuts a request to this page short.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Attaches __RenderContent as the render delegate of the content placeholder control.
            ' When that control renders, the markup below is written straight to its writer.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        ' Writes the option list of a lookup select: each item holds the value at index 0 and the
        ' display text at index 1.
        Private Sub __RenderOptions(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal fld As cField)
            ' emptywrk starts True and is cleared only when an item matches the current value.
            ' After the loop it tells whether any option was selected; nothing in this file reads
            ' it.
            emptywrk = True
            ' If EditValue is not an ArrayList, no options are written. The closing select and
            ' span are still emitted, so the markup the caller opened stays balanced.
            If ew_IsArrayList(fld.EditValue) Then
                alwrk = fld.EditValue
                For i As Integer = 0 To alwrk.Count - 1
                    odwrk = alwrk(i)
                    ' Every item whose value ew_SameStr matches against CurrentValue gets the
                    ' selected attribute. For example, if only the second of three items matches,
                    ' only that option is written with selected="selected".
                    If ew_SameStr(odwrk(0), fld.CurrentValue) Then
                        selwrk = " selected=""selected"""
                        emptywrk = False
                    Else
                        selwrk = ""
                    End If
                    __w.Write(vbCrLf & "<option value=""")
                    __w.Write(ew_HtmlEncode(odwrk(0)))
                    __w.Write("""")
                    __w.Write(selwrk)
                    __w.Write(">" & vbCrLf)
                    __w.Write(odwrk(1))
                    __w.Write(vbCrLf & "</option>" & vbCrLf)
                Next
            End If
            ' This closes the select and span that the caller opened. Each caller therefore writes
            ' "<span ...><select ...>" before the call and only CustomMsg and the cell end after
            ' it.
            __w.Write(vbCrLf & "</select>" & vbCrLf & "</span>")
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' The emitted script defines Client_edit_Validate, which the form's onsubmit calls
            ' with Client_edit as this. It tests the required fields in order and returns
            ' ew_OnError for the first empty one, so only one error shows per submit.
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "var Client_edit = new ew_Page(""Client_edit"");" & vbCrLf & "function Client_edit_Validate(fobj) {" & vbCrLf & vbTab & "if (ewForms) {" & vbCrLf & vbTab & vbTab & "var infix = """";" & vbCrLf)
            ' Element names are built as "x" + infix + "_" + field name, and infix is empty. That
            ' gives x_RegisteredFromApplicationID, which must equal the name attribute of the
            ' matching select written further down.
            __w.Write(vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_RegisteredFromApplicationID""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            ' ew_JsEncode2 is applied to each caption because the caption lands inside a
            ' double-quoted JavaScript string literal.
            __w.Write(ew_JsEncode2(Client.RegisteredFromApplicationID.FldCaption))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_ClientName""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(ew_JsEncode2(Client.ClientName.FldCaption))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_ClientCityID""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(ew_JsEncode2(Client.ClientCityID.FldCaption))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_ClientMail""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(ew_JsEncode2(Client.ClientMail.FldCaption))
            ' ClientMail is checked twice: first for presence, then for format. The format test
            ' skips hidden inputs and reports the field's FldErrMsg instead of the required-field
            ' phrase.
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_ClientMail""];" & vbCrLf & vbTab & vbTab & "if (elm && elm.type != ""hidden"" && !ew_CheckEmail(elm.value)) // skip hidden field" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, """)
            __w.Write(ew_JsEncode2(Client.ClientMail.FldErrMsg))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_UserID""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(ew_JsEncode2(Client.UserID.FldCaption))
            ' Form_CustomValidate runs only after every built-in check has passed. A false return
            ' from it still stops the submit.
            __w.Write(""");" & vbCrLf & vbCrLf & vbTab & vbTab & "// Call Form Custom Validate event" & vbCrLf & vbTab & vbTab & "if (!this.Form_CustomValidate(fobj)) return false;" & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "return true;" & vbCrLf & "}" & vbCrLf)
            ' As written, the hook returns true at once, so it adds no rule until code is placed
            ' in its body.
            __w.Write("// Form_CustomValidate event" & vbCrLf & "Client_edit.Form_CustomValidate =  " & vbCrLf & " function(fobj) { // DO NOT CHANGE THIS LINE!" & vbCrLf & vbCrLf & " " & vbTab & "// Your custom validation code here, return false if invalid. " & vbCrLf & " " & vbTab & "return true;" & vbCrLf & " }" & vbCrLf & vbCrLf)
            ' These set page-level globals that the shared client script reads. CurrentForm points
            ' at the Client_edit page object created at the top of the script.
            __w.Write("Client_edit.ValidateRequired = true; // uses JavaScript validation" & vbCrLf & "var firstrowoffset = 1; // First data row start at" & vbCrLf & "var tblcnt = 1; // Table count" & vbCrLf & "var CurrentPageID = EW_PAGE_ID = ""edit""; // Page id" & vbCrLf & "var CurrentForm = Client_edit;" & vbCrLf & vbCrLf & "// Dynamic selection lists" & vbCrLf & "// Form object" & vbCrLf & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf & vbCrLf)
            __w.Write("<div id=""ewPageCaption""><p class=""aspnetmaker""><!-- Page header -->")
            __w.Write(Language.Phrase("Edit"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(Client.TableCaption)
            __w.Write("</p>" & vbCrLf & "</div>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(Client.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            Client_edit.ShowPageHeader()
            __w.Write(vbCrLf)
            Client_edit.ShowMessage()
            ' The form posts to the URL returned by ew_CurrentPage(), and the validation function
            ' is wired in through onsubmit.
            __w.Write(vbCrLf & "<!-- Content container -->" & vbCrLf & "<div id=""ewContentContainer"">" & vbCrLf & "<form name=""fClientedit"" id=""fClientedit"" action=""")
            __w.Write(ew_CurrentPage())
            __w.Write(""" method=""post"" onsubmit=""return Client_edit_Validate.call(Client_edit, this);"">" & vbCrLf & "<!-- Fields to prevent google autofill -->" & vbCrLf & "<input type='text' style=""display:none"">" & vbCrLf & "<input type='password' style=""display:none"">" & vbCrLf & "<!--" & vbCrLf & "<p class=""aspnetmaker"">Overwrite Default Text Below the Page Name</p>" & vbCrLf & "-->" & vbCrLf)
            ' The hidden t names the table and a_edit carries "U". Both post back together with
            ' the x_ fields.
            __w.Write("<input type=""hidden"" name=""t"" value=""Client"" id=""t"" />" & vbCrLf & "<input type=""hidden"" name=""a_edit"" id=""a_edit"" value=""U"" />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td><table id=""tblClient"" class=""table table-bordered table-striped"">" & vbCrLf)
            ' Each field row is written only when its Visible flag is set. A row left out has no
            ' input, and the script's "elm &&" guard then skips that field's check.
            If Client.RegisteredFromApplicationID.Visible Then ' RegisteredFromApplicationID
                __w.Write(vbCrLf & vbTab & "<tr id=""r_RegisteredFromApplicationID""")
                ' RowAttributes belongs to the table object, not the field, so each row gets the
                ' same attribute string.
                __w.Write(Client.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Client.RegisteredFromApplicationID.FldCaption)
                ' Each visible row shows the required indicator, in line with the required-field
                ' checks the script makes for the same fields.
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Client.RegisteredFromApplicationID.CellAttributes)
                __w.Write("><span id=""el_RegisteredFromApplicationID"">" & vbCrLf & "<select id=""x_RegisteredFromApplicationID"" name=""x_RegisteredFromApplicationID""")
                __w.Write(Client.RegisteredFromApplicationID.EditAttributes)
                __w.Write(">" & vbCrLf)
                ' __RenderOptions writes the options and also closes this select and its span, so
                ' only CustomMsg and the cell end follow.
                __RenderOptions(__w, Client.RegisteredFromApplicationID)
                __w.Write(Client.RegisteredFromApplicationID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Client.ClientName.Visible Then ' ClientName
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ClientName""")
                __w.Write(Client.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Client.ClientName.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Client.ClientName.CellAttributes)
                __w.Write("><span id=""el_ClientName"">" & vbCrLf & "<input type=""text"" name=""x_ClientName"" id=""x_ClientName"" size=""80"" maxlength=""100"" value=""")
                ' The text input's value comes from EditValue. The maxlength of 100 only limits
                ' what the browser lets the user type.
                __w.Write(Client.ClientName.EditValue)
                __w.Write("""")
                __w.Write(Client.ClientName.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(Client.ClientName.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Client.ClientCityID.Visible Then ' ClientCityID
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ClientCityID""")
                __w.Write(Client.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Client.ClientCityID.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Client.ClientCityID.CellAttributes)
                __w.Write("><span id=""el_ClientCityID"">" & vbCrLf & "<select id=""x_ClientCityID"" name=""x_ClientCityID""")
                __w.Write(Client.ClientCityID.EditAttributes)
                __w.Write(">" & vbCrLf)
                __RenderOptions(__w, Client.ClientCityID)
                __w.Write(Client.ClientCityID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Client.ClientMail.Visible Then ' ClientMail
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ClientMail""")
                __w.Write(Client.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Client.ClientMail.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Client.ClientMail.CellAttributes)
                ' ClientMail allows 50 typed characters, half of ClientName's 100, though both
                ' show at size 80.
                __w.Write("><span id=""el_ClientMail"">" & vbCrLf & "<input type=""text"" name=""x_ClientMail"" id=""x_ClientMail"" size=""80"" maxlength=""50"" value=""")
                __w.Write(Client.ClientMail.EditValue)
                __w.Write("""")
                __w.Write(Client.ClientMail.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(Client.ClientMail.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Client.UserID.Visible Then ' UserID
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID""")
                __w.Write(Client.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Client.UserID.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Client.UserID.CellAttributes)
                __w.Write("><span id=""el_UserID"">" & vbCrLf & "<select id=""x_UserID"" name=""x_UserID""")
                __w.Write(Client.UserID.EditAttributes)
                __w.Write(">" & vbCrLf)
                ' UserID is rendered the same way as the other lookups. __RenderOptions fills the
                ' options from UserID's EditValue list and closes the select.
                __RenderOptions(__w, Client.UserID)
                __w.Write(Client.UserID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' ClientID has no visible row. Its current value travels in the hidden x_ClientID,
            ' HTML-encoded because it sits inside an attribute.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<input type=""hidden"" name=""x_ClientID"" id=""x_ClientID"" value=""")
            __w.Write(ew_HtmlEncode(Client.ClientID.CurrentValue))
            __w.Write(""" />" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            ' The submit caption is the EditBtn phrase passed through ew_BtnCaption.
            __w.Write(ew_BtnCaption(Language.Phrase("EditBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            Client_edit.ShowPageFooter()
            ' The startup script block holds only comments, so it runs nothing.
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As Clientedit)
            ' Code page 65001 is UTF-8 and sets the encoding the page uses.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "~/Admin/masterpage.master"
            Me.InitializeCulture()
            ' Registers __BuildControlContent as the builder for the "Content" template. At build
            ' time it only attaches the render delegate, so the content has no parsed child
            ' controls of its own.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The line break after the content region becomes a literal child of the page.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first. Then the tree is built, and the dependencies shared
            ' since the first constructor run are attached.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(Clientedit.__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1466113093
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' This only forwards to the base class, so request handling is the base page's.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
