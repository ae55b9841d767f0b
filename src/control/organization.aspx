<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.organization" %>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <h2>Organizations</h2>
    <asp:FormView ID="fvNewOrg" runat="server" DefaultMode="Insert">
        <InsertItemTemplate>
            <p>Name: <asp:TextBox ID="tbOrgName" runat="server" /> City: <asp:TextBox ID="tbOrgCity" runat="server" />
                <asp:Button ID="btnAddOrg" runat="server" Text="Add organization" OnClick="btnAddOrg_Click" /></p>
        </InsertItemTemplate>
    </asp:FormView>
    <asp:SqlDataSource ID="sqlMyOrganizations" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
        InsertCommand="INSERT INTO Organization (orgName, orgCity) VALUES (@orgName, @orgCity)">
        <InsertParameters>
            <asp:ControlParameter Name="orgName" ControlID="fvNewOrg$tbOrgName" PropertyName="Text" />
            <asp:ControlParameter Name="orgCity" ControlID="fvNewOrg$tbOrgCity" PropertyName="Text" />
        </InsertParameters>
    </asp:SqlDataSource>
    <asp:GridView ID="gvOrganizations" runat="server" DataSourceID="GetOrganizations" AutoGenerateColumns="false">
        <Columns>
            <asp:BoundField DataField="orgID" HeaderText="ID" />
            <asp:BoundField DataField="orgName" HeaderText="Organization" />
            <asp:BoundField DataField="orgCity" HeaderText="City" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="GetOrganizations" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
        SelectCommand="SELECT orgID, orgName, orgCity FROM Organization ORDER BY orgName" />
</asp:Content>
