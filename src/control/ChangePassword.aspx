<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.ChangePassword1" %>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <h2>Change password</h2>
    <asp:Label ID="lblMessage" runat="server"></asp:Label>
    <p>Current password: <asp:TextBox ID="tbCurrentPW" runat="server" TextMode="Password" />
        <asp:RequiredFieldValidator ID="rfvCurrentPw" runat="server" ControlToValidate="tbCurrentPW" ErrorMessage="Current password is required." /></p>
    <p>New password: <asp:TextBox ID="tbPassword" runat="server" TextMode="Password" />
        <asp:RequiredFieldValidator ID="rfvPassword" runat="server" ControlToValidate="tbPassword" ErrorMessage="New password is required." /></p>
    <p>Confirm new password: <asp:TextBox ID="tbPassword2" runat="server" TextMode="Password" />
        <asp:RequiredFieldValidator ID="rfvPassword2" runat="server" ControlToValidate="tbPassword2" ErrorMessage="Confirm the new password." />
        <asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="tbPassword2" ControlToCompare="tbPassword" ErrorMessage="The new passwords do not match." /></p>
    <asp:Button ID="btnChangePW" runat="server" Text="Change password" />
</asp:Content>
