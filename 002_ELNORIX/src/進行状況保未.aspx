<%@ Page Language="C#" AutoEventWireup="false" Inherits="ELNORIX.進行状況保未" %>
<%@ Register Assembly="Microsoft.ReportViewer.WebForms" Namespace="Microsoft.Reporting.WebForms" TagPrefix="rsweb" %>
<!DOCTYPE html>
<html>
<head runat="server"><title></title></head>
<body>
  <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <rsweb:ReportViewer ID="ReportViewer1" runat="server" />
    <asp:ObjectDataSource ID="ObjectDataSource1" runat="server" />
    <asp:Button ID="DummySubmitButton" runat="server" Text="DummySubmitButton" style="display:none" />
  </form>
</body>
</html>
