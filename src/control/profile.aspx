<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/Admin.master" Inherits="CalleRo.profile" %>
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
                <Header>Personal information</Header>
                <Content>
                    <asp:FormView ID="FormViewPersonalInfo" runat="server" DataSourceID="sqlProfilePersonal">
                        <ItemTemplate>
                            <p><%# HttpUtility.HtmlEncode(Eval("contactFirstName")) %> <%# HttpUtility.HtmlEncode(Eval("contactLastName")) %>, <%# Eval("contactEmail") %>, cell <%# Eval("contactCellNumber") %> (<%# Eval("carrierName") %>)</p>
                            <asp:LinkButton ID="btnEdit" runat="server" CommandName="Edit" Text="Edit" />
                        </ItemTemplate>
                        <EditItemTemplate>
                            <p>First name: <asp:TextBox ID="tbFirstName" runat="server" Text='<%# Bind("contactFirstName") %>' /></p>
                            <p>Last name: <asp:TextBox ID="tbLastName" runat="server" Text='<%# Bind("contactLastName") %>' /></p>
                            <p>E-mail: <asp:TextBox ID="tbEmail" runat="server" Text='<%# Bind("contactEmail") %>' /></p>
                            <p>Cell: <asp:TextBox ID="tbCell" runat="server" Text='<%# Bind("contactCellNumber") %>' /></p>
                            <p>Carrier: <asp:DropDownList ID="ddlCarrier" runat="server" DataSourceID="sqlCarrierList" DataTextField="carrierName" DataValueField="carrierID" SelectedValue='<%# Bind("contactCarrierID") %>' /></p>
                            <asp:SqlDataSource ID="sqlCarrierList" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                                SelectCommand="SELECT carrierID, carrierName FROM Carrier ORDER BY carrierName" />
                            <asp:LinkButton ID="btnUpdate" runat="server" CommandName="Update" Text="Save" />
                            <asp:LinkButton ID="btnCancel" runat="server" CommandName="Cancel" Text="Cancel" CausesValidation="false" />
                        </EditItemTemplate>
                    </asp:FormView>
                    <asp:SqlDataSource ID="sqlProfilePersonal" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="SELECT C.contactFirstName, C.contactLastName, C.contactEmail, C.contactCellNumber, C.contactCarrierID, R.carrierName FROM contact C LEFT JOIN Carrier R ON R.carrierID = C.contactCarrierID WHERE C.contactID = @contactID"
                        UpdateCommand="UPDATE contact SET contactFirstName = @contactFirstName, contactLastName = @contactLastName, contactEmail = @contactEmail, contactCellNumber = @contactCellNumber, contactCarrierID = @contactCarrierID WHERE contactID = @contactID">
                        <SelectParameters>
                            <asp:SessionParameter Name="contactID" SessionField="contactID" Type="Int32" />
                        </SelectParameters>
                        <UpdateParameters>
                            <asp:SessionParameter Name="contactID" SessionField="contactID" Type="Int32" />
                        </UpdateParameters>
                    </asp:SqlDataSource>
                </Content>
            </ajaxToolkit:AccordionPane>
            <ajaxToolkit:AccordionPane ID="AccordionPane2" runat="server">
                <Header>Stations</Header>
                <Content>
                    <asp:CheckBoxList ID="chklistStations" runat="server" DataSourceID="sqlAvailableStations" DataTextField="StationName" DataValueField="stationID" />
                    <asp:Button ID="btnUpdateStations" runat="server" Text="Save stations" />
                    <asp:SqlDataSource ID="sqlAvailableStations" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="SELECT S.stationID, (S.stationName + ' ' + S.stationType + ' - Station #' + cast(S.stationNumber as varchar)) as StationName FROM Station S ORDER BY S.stationName, S.stationNumber" />
                </Content>
            </ajaxToolkit:AccordionPane>
            <ajaxToolkit:AccordionPane ID="AccordionPane3" runat="server">
                <Header>Alert settings</Header>
                <Content>
                    <asp:GridView ID="gvAlertsSettings" runat="server" AutoGenerateColumns="false" EmptyDataText="Pick your stations first.">
                        <Columns>
                            <asp:TemplateField>
                                <ItemTemplate><asp:Image ID="img1" runat="server" AlternateText="+" /></ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField DataField="stationID" HeaderText="ID" />
                            <asp:TemplateField HeaderText="Station">
                                <ItemTemplate>
                                    <%# Eval("StationName") %>
                                    <asp:Literal ID="lit1" runat="server" Text="<div id='trCollapseGrid' style='display:none'>" />
                                    <asp:GridView ID="gvChild" runat="server" AutoGenerateColumns="false" OnRowUpdating="gvChild_RowUpdating">
                                        <Columns>
                                            <asp:CheckBoxField DataField="SMS" HeaderText="SMS" />
                                            <asp:CheckBoxField DataField="MMS" HeaderText="MMS" />
                                            <asp:CheckBoxField DataField="Email" HeaderText="E-mail" />
                                            <asp:CheckBoxField DataField="Cell" HeaderText="Phone" />
                                            <asp:TemplateField>
                                                <EditItemTemplate>
                                                    <asp:HiddenField ID="hfStationID" runat="server" Value='<%# Bind("stationID") %>' />
                                                    <asp:HiddenField ID="hfAlertID" runat="server" Value='<%# Bind("alertID") %>' />
                                                </EditItemTemplate>
                                            </asp:TemplateField>
                                            <asp:CommandField ShowEditButton="true" UpdateText="Save" ShowCancelButton="false" />
                                        </Columns>
                                    </asp:GridView>
                                    <asp:Literal ID="lit2" runat="server" Text="</div>" />
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                </Content>
            </ajaxToolkit:AccordionPane>
            <ajaxToolkit:AccordionPane ID="AccordionPane5" runat="server">
                <Header>Alert schedules</Header>
                <Content>
                    <asp:FormView ID="fvAddAlertSchedule" runat="server" DefaultMode="Insert">
                        <InsertItemTemplate>
                            <p>Station: <asp:DropDownList ID="ddlStation" runat="server" DataSourceID="sqlSelectedStations" DataTextField="StationName" DataValueField="stationID" /></p>
                            <p>When: <asp:DropDownList ID="ddlInterval" runat="server" DataSourceID="sqlAlertIntervals" DataTextField="intervalName" DataValueField="intervalID" /></p>
                            <p>How: <asp:DropDownList ID="ddlMode" runat="server" DataSourceID="sqlAlertModes" DataTextField="modeName" DataValueField="modeID" /></p>
                            <asp:Button ID="btnAddAlert" runat="server" Text="Add schedule" OnClick="btnAddAlert_Click" />
                        </InsertItemTemplate>
                    </asp:FormView>
                    <asp:SqlDataSource ID="sqlAlertIntervals" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="SELECT intervalID, intervalName FROM AlertInterval ORDER BY intervalID" />
                    <asp:SqlDataSource ID="sqlAlertModes" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="SELECT modeID, modeName FROM AlertMode ORDER BY modeID" />
                    <asp:SqlDataSource ID="sqlSelectedStations" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="SELECT S.stationID, (S.stationName + ' ' + S.stationType + ' - Station #' + cast(S.stationNumber as varchar)) as StationName FROM Station S JOIN xref_Contact_Station CS ON CS.stationID = S.stationID WHERE CS.contactID = @contactID">
                        <SelectParameters>
                            <asp:SessionParameter Name="contactID" SessionField="contactID" Type="Int32" />
                        </SelectParameters>
                    </asp:SqlDataSource>
                    <asp:SqlDataSource ID="sqlAddAlertSchedule" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        InsertCommand="INSERT INTO AlertSchedule (contactID, stationID, intervalID, modeID) VALUES (@contactID, @stationID, @intervalID, @modeID)">
                        <InsertParameters>
                            <asp:SessionParameter Name="contactID" SessionField="contactID" Type="Int32" />
                            <asp:ControlParameter Name="stationID" ControlID="fvAddAlertSchedule$ddlStation" PropertyName="SelectedValue" Type="Int32" />
                            <asp:ControlParameter Name="intervalID" ControlID="fvAddAlertSchedule$ddlInterval" PropertyName="SelectedValue" Type="Int32" />
                            <asp:ControlParameter Name="modeID" ControlID="fvAddAlertSchedule$ddlMode" PropertyName="SelectedValue" Type="Int32" />
                        </InsertParameters>
                    </asp:SqlDataSource>
                    <asp:GridView ID="gvAlertScheduleList" runat="server" DataSourceID="sqlGetAlertSchedules" AutoGenerateColumns="false" EmptyDataText="No alert schedules.">
                        <Columns>
                            <asp:BoundField DataField="StationName" HeaderText="Station" />
                            <asp:BoundField DataField="intervalName" HeaderText="When" />
                            <asp:BoundField DataField="modeName" HeaderText="How" />
                        </Columns>
                    </asp:GridView>
                    <asp:SqlDataSource ID="sqlGetAlertSchedules" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
                        SelectCommand="SELECT (S.stationName + ' ' + S.stationType + ' - Station #' + cast(S.stationNumber as varchar)) as StationName, I.intervalName, M.modeName FROM AlertSchedule A JOIN Station S ON S.stationID = A.stationID JOIN AlertInterval I ON I.intervalID = A.intervalID JOIN AlertMode M ON M.modeID = A.modeID WHERE A.contactID = @contactID ORDER BY A.scheduleID">
                        <SelectParameters>
                            <asp:SessionParameter Name="contactID" SessionField="contactID" Type="Int32" />
                        </SelectParameters>
                    </asp:SqlDataSource>
                </Content>
            </ajaxToolkit:AccordionPane>
        </Panes>
    </ajaxToolkit:Accordion>
</asp:Content>
