<%@ Page Language="C#" AutoEventWireup="true" Inherits="Pages_Error" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>eyeShare Reporting Services Error</title>
</head>
<body>
    <form id="form1" runat="server">
    <div>
        <p>Error: <%=HttpUtility.HtmlEncode(ErrorMessage)%></p>
        <p>We are sorry for any inconvinience!</p>
    </div>
    </form>
</body>
</html>
