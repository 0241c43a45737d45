<%@ Page Language="C#" AutoEventWireup="false" Inherits="VMWorkshop.Web.WebForms" %>
<!DOCTYPE html>
<html>
<head><title>Products (Web Forms)</title></head>
<body>
  <form id="form1" runat="server">
    <h1>Products</h1>
    <asp:GridView ID="grdProducts" runat="server" DataKeyNames="ProductId" AutoGenerateSelectButton="true"
                  OnSelectedIndexChanged="grdProducts_SelectedIndexChanged" />
    <asp:PlaceHolder ID="plcEditor" runat="server">
      <h2>Edit</h2>
      <input type="hidden" id="productId" runat="server" />
      <p>Title <asp:TextBox ID="title" runat="server" />
        <asp:RequiredFieldValidator ID="rfvTitle" runat="server" ControlToValidate="title" ErrorMessage="Title is required." /></p>
      <p>Description <asp:TextBox ID="description" runat="server" />
        <asp:RequiredFieldValidator ID="rfvDescription" runat="server" ControlToValidate="description" ErrorMessage="Description is required." /></p>
      <p>Quantity on hand <asp:TextBox ID="quantityOnHand" runat="server" />
        <asp:RequiredFieldValidator ID="rfvQuantityOnHand" runat="server" ControlToValidate="quantityOnHand" ErrorMessage="Quantity on hand is required." /></p>
      <p>Release date <asp:TextBox ID="releaseDate" runat="server" />
        <asp:RequiredFieldValidator ID="rfvReleaseDate" runat="server" ControlToValidate="releaseDate" ErrorMessage="Release date is required." /></p>
      <p>Price <asp:TextBox ID="price" runat="server" />
        <asp:RequiredFieldValidator ID="rfvPrice" runat="server" ControlToValidate="price" ErrorMessage="Price is required." /></p>
      <p><asp:Button ID="btnSave" runat="server" Text="Save" OnClick="btnSave_Click" /></p>
    </asp:PlaceHolder>
    <asp:PlaceHolder ID="plcSaveComplete" runat="server"><p>The product was saved.</p></asp:PlaceHolder>
  </form>
</body>
</html>
