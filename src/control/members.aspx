<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.Members" %>
<asp:Content ContentPlaceHolderID="head" runat="server">
    <script type="text/javascript">
        function OpenTable(row, image) {
            var r = document.getElementById(row), open = r.style.display == 'none';
            r.style.display = open ? '' : 'none';
            document.getElementById(image).alt = open ? '-' : '+';
        }
    </script>
</asp:Content>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <ajaxToolkit:Accordion ID="accordionProfile" runat="server" SelectedIndex="0">
        <Panes>
            <ajaxToolkit:AccordionPane ID="AccordionPane1" runat="server">
                <Header>Members</Header>
                <Content>
                    <p><a href="AddMember.aspx">Add a member</a> | <a href="modal_xref_memberstation.aspx">Link a member to a station</a> | <a href="Stations.aspx">My stations</a></p>
                    <asp:GridView ID="gvMembers" runat="server" AutoGenerateColumns="false" EmptyDataText="No members.">
                        <Columns>
                            <asp:TemplateField>
                                <ItemTemplate><asp:Image ID="img1" runat="server" AlternateText="+" /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="contactID" HeaderText="ID" />
                            <asp:TemplateField HeaderText="Member">
                                <ItemTemplate>
                                    <%# HttpUtility.HtmlEncode(Eval("memberName")) %> (<%# Eval("contactEmail") %>, <%# Eval("contactCellNumber") %>)
                                    <asp:LinkButton ID="btnLoginAs" runat="server" Text="log in as" OnCommand="btnLoginAs_Command"
                                        CommandArgument='<%# Eval("contactID") + "|" + Eval("contactFirstName") %>' />
                                    <asp:Literal ID="lit1" runat="server" Text="<div id='trCollapseGrid' style='display:none'>" />
                                    <asp:GridView ID="gvChild" runat="server" AutoGenerateColumns="false" EmptyDataText="No stations.">
                                        <Columns>
                                            <asp:BoundField DataField="StationName" HeaderText="Station" />
                                            <asp:TemplateField>
                                                <ItemTemplate>
                                                    <asp:LinkButton ID="delMemberStation" runat="server" Text="remove" OnCommand="delMemberStation_Command"
                                                        CommandArgument='<%# Eval("contactID") + "|" + Eval("stationID") %>' />
                                                </ItemTemplate>
                                            </asp:TemplateField>
                                        </Columns>
                                    </asp:GridView>
                                    <asp:Literal ID="lit2" runat="server" Text="</div>" />
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </Content>
            </ajaxToolkit:AccordionPane>
        </Panes>
    </ajaxToolkit:Accordion>
</asp:Content>
