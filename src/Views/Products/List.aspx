<%@ Page Language="C#" Inherits="System.Web.Mvc.ViewPage<IList<VMWorkshop.Domain.ProductListView>>" %>
<!DOCTYPE html>
<html>
<head><title>Products</title></head>
<body>
  <h1>Products</h1>
  <table>
    <tr><th>Id</th><th>Title</th><th>Quantity on hand</th><th>Release date</th><th>Price</th><th></th></tr>
    <% foreach (var product in Model) { %>
    <tr>
      <td><%: product.ProductId %></td>
      <td><%: product.Title %></td>
      <td><%: product.QuantityOnHand %></td>
      <td><%: product.ReleaseDate.ToString("yyyy-MM-dd") %></td>
      <td><%: product.Price %></td>
      <td><%: Html.ActionLink("Edit", "Edit", new { id = product.ProductId }) %></td>
    </tr>
    <% } %>
  </table>
</body>
</html>
