<%@ Page AutoEventWireup="false" Inherits="error_customerror" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Error</title>
    <asp:Literal ID="litHead" runat="server" />
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" />
        <asp:Image ID="Image2" runat="server" AlternateText="" ImageUrl="data:image/gif;base64,R0lGODlhAQABAIAAAP///wAAACH5BAEAAAAALAAAAAABAAEAAAICRAEAOw==" />
        <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
            <script type="text/javascript">
                function CloseWindow() { window.close(); return false; }
            </script>
        </telerik:RadCodeBlock>
        <telerik:RadAjaxPanel ID="MainPanel" runat="server">
            <div id="NormalErrorMessage" runat="server">
                An unexpected error has occurred. Please try again, or contact your administrator.
            </div>
            <div id="SQLClientError" runat="server">
                The web server is missing Microsoft SQL Server Native Client 11 (SQLNCLI11). Please install it on the web server.
            </div>
            <asp:LinkButton ID="CloseButton" runat="server" Text="Close" OnClientClick="return CloseWindow();" />
        </telerik:RadAjaxPanel>
    </form>
</body>
</html>
