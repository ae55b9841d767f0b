<%@ Page Language="C#" AutoEventWireup="false" Inherits="CalleRo.ixrilia" %>
<!DOCTYPE html>
<html>
<head><title>Driving directions</title></head>
<body>
    <form id="form1" runat="server">
        <asp:GridView ID="GridView1" runat="server" DataSourceID="dsDrivingDirections" AutoGenerateColumns="true" EmptyDataText="No directions." />
        <asp:SqlDataSource ID="dsDrivingDirections" runat="server" ConnectionString="<%$ ConnectionStrings:TonestoTextConnectionString %>"
            SelectCommand="SELECT * FROM DrivingDirections ORDER BY directionID" />
    </form>
</body>
</html>
