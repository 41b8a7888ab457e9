Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class masterpage_master
        Inherits Global.masterpage

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/masterpage.master"
            ' Mono checks each page's content template names, lower-cased, against this list.
            Me.ContentPlaceHolders.Add("content")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlContent() As System.Web.UI.WebControls.ContentPlaceHolder
            ' The ID "Content" matches the key used in the ContentTemplates lookup below.
            Dim __ctrl As New System.Web.UI.WebControls.ContentPlaceHolder()
            __ctrl.ID = "Content"
            ' The page's "Content" template is copied into ContentTemplates before
            ' FrameworkInitialize runs.
            Dim __template As System.Web.UI.ITemplate = CType(Me.ContentTemplates("Content"), System.Web.UI.ITemplate)
            ' With no template supplied, the placeholder stays empty and renders nothing.
            If __template IsNot Nothing Then __template.InstantiateIn(__ctrl)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As masterpage_master)
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The placeholder is added as the first child. The render method reaches it through
            ' Controls(0), so it must stay at index 0.
            parser.AddParsedSubObject(Me.__BuildControlContent())
            ' This delegate takes over rendering of the master's children, so the placeholder is
            ' written only through __Render__control1.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' The printer-friendly view (gsExport set by the page) gets the bare content only.
            If AspNetMaker9_Travel_System_Centralized.gsExport <> "" Then
                ' In export mode no doctype, head or script tags are written.
                parameterContainer.Controls(0).RenderControl(__w)
                Return
            End If
            ' The script paths are relative, so they resolve against the URL of the requesting
            ' page.
            __w.Write("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf & "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""/>" & vbCrLf & "<title>Travel System Centralized</title>" & vbCrLf & "<script type=""text/javascript"" src=""../ew.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""ckeditor/ckeditor.js""></script>" & vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialisation runs before the placeholder and render delegate are set up.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
        End Sub

    End Class

End Namespace
