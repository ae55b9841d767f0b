<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AAcss.Master" Inherits="CalleRo.ChangePassword" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Change password</h2>
    <asp:ChangePassword ID="ChangeUserPassword" runat="server" SuccessPageUrl="~/ChangePasswordSuccess.aspx" ContinueDestinationPageUrl="~/ChangePasswordSuccess.aspx" CancelDestinationPageUrl="~/" />
</asp:Content>
