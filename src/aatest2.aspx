<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/AAcss.Master" Inherits="CalleRo.aatest2" %>
<asp:Content ContentPlaceHolderID="Right_Content" runat="server">
    <h2>Dispatch tones to text</h2>
    <p>Alerts for the stations you follow, by SMS, MMS and e-mail.</p>
</asp:Content>
