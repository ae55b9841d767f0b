<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AAcss.Master" Inherits="CalleRo.Contact" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Contact us</h2>
    <p>Name: <asp:TextBox ID="tbName" runat="server" /></p>
    <p>Agency: <asp:TextBox ID="tbAgency" runat="server" /></p>
    <p>Phone: <asp:TextBox ID="tbPhone" runat="server" /></p>
    <p>E-mail: <asp:TextBox ID="tbEmail" runat="server" /></p>
    <p>Best time to call: <asp:TextBox ID="tbBestTime" runat="server" /></p>
    <asp:Button ID="btnContact" runat="server" Text="Send" />
</asp:Content>
