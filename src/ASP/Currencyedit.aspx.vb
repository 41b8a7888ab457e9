Namespace ASP

    ''' <summary>
    ''' Page class for ~/Admin/Currencyedit.aspx. It writes the edit form for a Currency record: up
    ''' to four rows depending on Visible flags, a hidden key, and a submit button.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class Currencyedit
        Inherits Global.Currencyedit

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/Currencyedit.aspx"
            ' Only the first instance builds the four-entry dependency list; every later instance
            ' reuses the shared field.
            If Not Currencyedit.__initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/Admin/Currencyedit.aspx"
                dependencies(1) = "~/Admin/masterpage.master"
                dependencies(2) = "~/Admin/masterpage.master.vb"
                dependencies(3) = "~/Admin/Currencyedit.aspx.vb"
                Currencyedit.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                Currencyedit.__initialized = True
            End If
            ' The timeout is 30,000,000 seconds, about 347 days, so the script timeout in effect
            ' never ends these requests.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' fCurrencyedit_Validate only returns Currency_edit.Form_CustomValidate(fobj). So the
            ' client side runs no required-field or format checks of its own, even with
            ' ValidateRequired set to true.
            __w.Write(vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "var Currency_edit = new ew_Page(""Currency_edit"");" & vbCrLf & "var fCurrencyedit = new ew_Form(""fCurrencyedit"");" & vbCrLf & "function fCurrencyedit_Validate(fobj) { return Currency_edit.Form_CustomValidate(fobj); }" & vbCrLf & "Currency_edit.ValidateRequired = true; // uses JavaScript validation" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf & "<p class=""ewTitle"">")
            __w.Write(Language.Phrase("Edit"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeVIEW"))
            __w.Write(Currency.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(Currency.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            Currency_edit.ShowPageHeader()
            Currency_edit.ShowMessage()
            ' The form posts to Currencyedit.aspx, resolved relative to the current URL, and
            ' carries a_edit "U" as its action flag.
            __w.Write(vbCrLf & "<form name=""fCurrencyedit"" id=""fCurrencyedit"" action=""Currencyedit.aspx"" method=""post"" onsubmit=""return fCurrencyedit_Validate(this);"">" & vbCrLf & "<div>" & vbCrLf & "<input type=""hidden"" name=""a_edit"" id=""a_edit"" value=""U"" />" & vbCrLf & "<table class=""ewTable multicol-2"" cellspacing=""0"">" & vbCrLf)
            ' Each row is written only when its field is Visible. The hidden x_CurrencyID below is
            ' written whatever the flags say.
            If Currency.Name_Unused.Visible = True Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Name_Unused""")
                __w.Write(Currency.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Currency.Name_Unused.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Currency.Name_Unused.CellAttributes)
                __w.Write("><span id=""el_Name_Unused"">" & vbCrLf & "<input type=""text"" name=""x_Name_Unused"" id=""x_Name_Unused"" size=""30"" maxlength=""50"" value=""")
                __w.Write(Currency.Name_Unused.EditValue)
                __w.Write("""")
                __w.Write(Currency.Name_Unused.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(Currency.Name_Unused.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Currency.ISO_Name.Visible = True Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ISO_Name""")
                __w.Write(Currency.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Currency.ISO_Name.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Currency.ISO_Name.CellAttributes)
                ' A maxlength of 3 limits ISO_Name, and Symbol below, to three typed characters.
                __w.Write("><span id=""el_ISO_Name"">" & vbCrLf & "<input type=""text"" name=""x_ISO_Name"" id=""x_ISO_Name"" size=""30"" maxlength=""3"" value=""")
                __w.Write(Currency.ISO_Name.EditValue)
                __w.Write("""")
                __w.Write(Currency.ISO_Name.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(Currency.ISO_Name.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Currency.Symbol.Visible = True Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Symbol""")
                __w.Write(Currency.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Currency.Symbol.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Currency.Symbol.CellAttributes)
                __w.Write("><span id=""el_Symbol"">" & vbCrLf & "<input type=""text"" name=""x_Symbol"" id=""x_Symbol"" size=""30"" maxlength=""3"" value=""")
                __w.Write(Currency.Symbol.EditValue)
                __w.Write("""")
                __w.Write(Currency.Symbol.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(Currency.Symbol.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If Currency.Show.Visible = True Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Show""")
                __w.Write(Currency.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(Currency.Show.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(Currency.Show.CellAttributes)
                __w.Write("><span id=""el_Show"">" & vbCrLf)
                ' The box is checked when ew_SameStr matches CurrentValue against "1". A checked
                ' box posts x_Show=1; an unchecked one sends no x_Show at all.
                If ew_SameStr(Currency.Show.CurrentValue, "1") Then selwrk = " checked=""checked""" Else selwrk = ""
                __w.Write(vbCrLf & "<input type=""checkbox"" name=""x_Show"" id=""x_Show"" value=""1""")
                __w.Write(selwrk)
                __w.Write(Currency.Show.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(Currency.Show.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' CurrencyID travels in the hidden x_CurrencyID, HTML-encoded because it sits inside
            ' an attribute.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<input type=""hidden"" name=""x_CurrencyID"" id=""x_CurrencyID"" value=""")
            __w.Write(ew_HtmlEncode(Currency.CurrencyID.CurrentValue))
            __w.Write(""" />" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            __w.Write(ew_BtnCaption(Language.Phrase("EditBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            Currency_edit.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As Currencyedit)
            __ctrl.CodePage = 65001
            ' This relative master path resolves against the page's folder, ~/Admin.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The tree is built after base initialization. Then the dependency list, filled once
            ' in the constructor, is attached to this instance.
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(Currencyedit.__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -764212841
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
