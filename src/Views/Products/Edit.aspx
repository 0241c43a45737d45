<%@ Page Language="C#" Inherits="System.Web.Mvc.ViewPage<VMWorkshop.Domain.ProductEditView>" %>
<!DOCTYPE html>
<html>
<head><title>Edit <%: Model.Title %></title></head>
<body>
  <h1>Edit product <%: Model.ProductId %></h1>
  <% using (Html.BeginForm("Persist", "Products")) { %>
    <%: Html.HiddenFor(m => m.ProductId) %>
    <p><label>Title <%: Html.TextBoxFor(m => m.Title) %></label></p>
    <p><label>Description <%: Html.TextBoxFor(m => m.Description) %></label></p>
    <p><label>Quantity on hand <%: Html.TextBoxFor(m => m.QuantityOnHand) %></label></p>
    <p><label>Release date <%: Html.TextBoxFor(m => m.ReleaseDate) %></label></p>
    <p><label>Price <%: Html.TextBoxFor(m => m.Price) %></label></p>
    <p><input type="submit" value="Save" /> <%: Html.ActionLink("Back to the list", "List") %></p>
  <% } %>
</body>
</html>
