<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.AddMember" %>
<asp:Content ContentPlaceHolderID="head" runat="server">
    <link rel="stylesheet" href="/node_modules/bootstrap/dist/css/bootstrap.min.css" />
    <script type="text/javascript" src="/node_modules/jquery/dist/jquery.min.js"></script>
    <script type="text/javascript" src="/node_modules/bootstrap/dist/js/bootstrap.min.js"></script>
</asp:Content>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <h2>Add a member</h2>
    <asp:Panel ID="panelCell" runat="server">
        <p>Cell number: <asp:TextBox ID="tbContactPhone" runat="server" />
            <asp:Button ID="btnCheckContact" runat="server" Text="Check" /></p>
    </asp:Panel>
    <asp:Panel ID="panelNewMember" runat="server" Visible="false" Enabled="false">
        <p>Organization: <asp:DropDownList ID="ddlOrganizations" runat="server" /></p>
        <p>First name: <asp:TextBox ID="contactFirstName" runat="server" /></p>
        <p>Last name: <asp:TextBox ID="contactLastName" runat="server" /></p>
        <p>E-mail: <asp:TextBox ID="contactEmail" runat="server" /></p>
        <p>Cell number: <asp:TextBox ID="contactCellNumber" runat="server" /></p>
        <p>Carrier: <asp:DropDownList ID="contactCarrierID" runat="server" DataSourceID="sqlCarriers" DataTextField="carrierName" DataValueField="carrierID" /></p>
        <asp:SqlDataSource ID="sqlCarriers" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
            SelectCommand="SELECT carrierID, carrierName FROM Carrier ORDER BY carrierName" />
        <p>Password: <asp:TextBox ID="contactPassword" runat="server" TextMode="Password" /></p>
        <asp:Button ID="InsertButton" runat="server" Text="Add member" OnClick="InsertButton_Click" />
    </asp:Panel>
    <div class="modal fade" id="modalLink" tabindex="-1" role="dialog">
        <div class="modal-dialog" role="document">
            <div class="modal-content">
                <div class="modal-header"><h4 class="modal-title">This cell number is already a contact</h4></div>
                <div class="modal-body">
                    <p>Link the contact to: <asp:DropDownList ID="ddlOrganizations2" runat="server" /></p>
                </div>
                <div class="modal-footer">
                    <button type="button" class="btn btn-default" data-dismiss="modal">Cancel</button>
                    <asp:Button ID="btnLink" runat="server" Text="Link" CssClass="btn btn-primary" />
                </div>
            </div>
        </div>
    </div>
</asp:Content>
