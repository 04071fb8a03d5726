<%@ Page AutoEventWireup="false" Inherits="Reports_ShowReportCrystal" %>
<%@ Register Assembly="CrystalDecisions" Namespace="CrystalDecisions.Web" TagPrefix="CR" %>
<html>
<body>
    <form id="form1" runat="server">
        <asp:Label ID="LblHeader" runat="server" />
        <asp:Label ID="LblHead2" runat="server" />
        <asp:Label ID="LblMember" runat="server" />
        <asp:Label ID="LblPath" runat="server" />
        <asp:GridView ID="Grview" runat="server" />
        <CR:CrystalReportViewer ID="CrView" runat="server" />
    </form>
</body>
</html>
