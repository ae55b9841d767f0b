<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AA.Master" Inherits="CalleRo.About" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>About</h2>
    <p>CalleRo sends the dispatch tones of the stations you follow to your phone as SMS, MMS or e-mail alerts.</p>
</asp:Content>
