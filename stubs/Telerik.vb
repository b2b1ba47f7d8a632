' Stand-in for the Telerik.Web.UI controls, which no registry serves: plain controls with no
' members of their own, so the site's pages can declare and render them.
Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits System.Web.UI.Control
    End Class

    Public Class RadCodeBlock
        Inherits System.Web.UI.Control
    End Class

    Public Class RadAjaxPanel
        Inherits System.Web.UI.WebControls.Panel
    End Class

End Namespace
