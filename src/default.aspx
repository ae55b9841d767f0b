<%@ Page Language="C#" AutoEventWireup="false" Inherits="CalleRo._default1" %>
<!DOCTYPE html>
<html>
<head><title>CalleRo</title></head>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
