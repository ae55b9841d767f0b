<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AA.Master" Inherits="CalleRo.agencies" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Agencies</h2>
    <p>Fire and EMS agencies pick the stations whose tones their members receive in the <a href="/control/default.aspx">control area</a>.</p>
</asp:Content>
