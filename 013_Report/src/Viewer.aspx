<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="Viewer.aspx.vb" Inherits="Report.Viewer" %>
<%@ Register Assembly="Stimulsoft.Report" Namespace="Stimulsoft.Report.Web" TagPrefix="cc1" %>
<!DOCTYPE html>
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Report viewer</title>
</head>
<body>
    <form id="form1" runat="server">
        <cc1:StiWebViewer ID="RV" runat="server" />
    </form>
</body>
</html>
