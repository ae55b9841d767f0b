<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AAcss.Master" Inherits="CalleRo.ChangePasswordSuccess" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Change password</h2>
    <p>Your password has been changed successfully.</p>
</asp:Content>
