<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.Login" %>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <h2>Contact log in</h2>
    <asp:Login ID="myLogin" runat="server" UserNameLabelText="E-mail:" DisplayRememberMe="false" />
    <h2>Site account</h2>
    <asp:Login ID="LoginUser" runat="server" DisplayRememberMe="false" />
    <p><asp:HyperLink ID="RegisterHyperLink" runat="server" EnableViewState="false">Register</asp:HyperLink> if you don't have an account.</p>
</asp:Content>
