Partial Public Class masterpage
    Inherits System.Web.UI.MasterPage

End Class
