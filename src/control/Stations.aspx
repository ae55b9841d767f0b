<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.Stations" %>
<asp:Content ContentPlaceHolderID="adminContentPlaceholder" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <ajaxToolkit:Accordion ID="accordionProfile" runat="server" SelectedIndex="0">
        <Panes>
            <ajaxToolkit:AccordionPane ID="AccordionPane1" runat="server">
                <Header>My stations</Header>
                <Content>
                    <asp:GridView ID="GridView1" runat="server" DataSourceID="sqlGetContactStations" AutoGenerateColumns="false" EmptyDataText="No stations.">
                        <Columns>
                            <asp:BoundField DataField="stationID" HeaderText="ID" />
                            <asp:BoundField DataField="StationLabel" HeaderText="Station" />
                            <asp:BoundField DataField="stationCity" HeaderText="City" />
                            <asp:BoundField DataField="stationState" HeaderText="State" />
                        </Columns>
                    </asp:GridView>
                    <asp:SqlDataSource ID="sqlGetContactStations" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="GetContactStations" SelectCommandType="StoredProcedure">
                        <SelectParameters>
                            <asp:SessionParameter Name="contactID" SessionField="contactID" Type="Int32" />
                        </SelectParameters>
                    </asp:SqlDataSource>
                </Content>
            </ajaxToolkit:AccordionPane>
        </Panes>
    </ajaxToolkit:Accordion>
</asp:Content>
