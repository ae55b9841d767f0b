<%@ Page Language="C#" AutoEventWireup="false" Inherits="CalleRo.modal_xref_memberstation" %>
<!DOCTYPE html>
<html>
<head><title>Link a member to a station</title></head>
<body>
    <form id="Form1" runat="server">
        <p>Member: <asp:DropDownList ID="ddlMembers" runat="server" /></p>
        <p>Station: <asp:DropDownList ID="ddlStations" runat="server" /></p>
        <asp:LinkButton ID="save" runat="server" Text="Save" />
        <a href="members.aspx">Back to members</a>
    </form>
</body>
</html>
