Partial Public MustInherit Class tanque
    Inherits System.Web.UI.Page

End Class
