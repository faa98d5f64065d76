<%@ Page Language="C#" AutoEventWireup="true" Inherits="Pages_Error" StylesheetTheme="default" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>eyeShare GSM Error</title>
    <style type="text/css">
        div {
            margin: 0px auto;
            width: 700px;
            border-style: solid;
            border-width: 1px;
            padding: 10px;
            background-color: red; 
            font-family: Arial, Helvetica, sans-serif; 
            color: White; 
            font-weight: bold; 
            text-align: center;
        }
    </style>
</head>
<body>
    <form id="form1" runat="server">
    <div> 
        <p><img src="images/logo/error.jpg" alt="error" title="error" /></p>
        <p>Error: <%=HttpUtility.HtmlEncode(ErrorMessage)%></p>
        <p>We are sorry for any inconvinience!</p>
    </div>
    </form>
</body>
</html>
