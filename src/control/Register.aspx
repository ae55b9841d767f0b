<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.Register" %>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <h2>Create a new account</h2>
    <asp:CreateUserWizard ID="RegisterUser" runat="server" EnableViewState="false">
        <WizardSteps>
            <asp:CreateUserWizardStep ID="RegisterUserWizardStep" runat="server" />
            <asp:CompleteWizardStep runat="server" />
        </WizardSteps>
    </asp:CreateUserWizard>
</asp:Content>
