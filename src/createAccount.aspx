<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AAcss.Master" Inherits="CalleRo.CreateAccount" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Create an account</h2>
    <asp:ValidationSummary ID="ValidationSummary1" runat="server" ValidationGroup="CreateUserWizard1" />
    <asp:CreateUserWizard ID="CreateUserWizard1" runat="server" ContinueDestinationPageUrl="~/">
        <WizardSteps>
            <asp:CreateUserWizardStep runat="server" />
            <asp:CompleteWizardStep runat="server" />
        </WizardSteps>
    </asp:CreateUserWizard>
</asp:Content>
