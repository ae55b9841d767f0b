<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AA.Master" Inherits="CalleRo.WebForm1" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Create an account</h2>
    <p>Accounts are now made on <a href="createAccount.aspx">the new page</a>.</p>
</asp:Content>
