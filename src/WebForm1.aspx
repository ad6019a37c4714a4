<%@ Page AutoEventWireup="false" Inherits="AssignBeta.WebForm1" %>
<!DOCTYPE html>
<html>
<head><title>Wish List</title></head>
<body>
<form id="Form1" runat="server">
  <p><asp:Label id="lblKey" runat="server" Text="* marks a field that is missing or wrong" /></p>
  <p>
    <asp:Label id="lblName" runat="server" Text="Product Name" AssociatedControlID="txtProductName" />
    <asp:TextBox id="txtProductName" runat="server" />
    <asp:RequiredFieldValidator id="reqfvProdName" runat="server" ControlToValidate="txtProductName"
      ErrorMessage="The product name is required." Text="*" />
  </p>
  <p>
    Serial Number
    <asp:TextBox id="txtProductSN" runat="server" />
    <asp:RequiredFieldValidator id="reqfvSN" runat="server" ControlToValidate="txtProductSN"
      ErrorMessage="The serial number is required." Text="*" Display="Dynamic" />
    <asp:CustomValidator id="cvSN" runat="server" ControlToValidate="txtProductSN"
      ErrorMessage="The serial number must be all digits." Text="*" Display="Dynamic" />
  </p>
  <p><asp:Button id="cmdEnter" runat="server" Text="Enter" /></p>
  <asp:ValidationSummary id="vsMain" runat="server" />
  <p><asp:Label id="lblWishList" runat="server" Text="Wish List" /><br />
    <asp:ListBox id="lstWishList" runat="server" AutoPostBack="true" Rows="8" /></p>
  <p><asp:Label id="lblBuyList" runat="server" Text="Buy List" /><br />
    <asp:ListBox id="lstBuyList" runat="server" Rows="8" /></p>
</form>
</body>
</html>
