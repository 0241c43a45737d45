<%@ Page Language="C#" AutoEventWireup="false" Inherits="VMWorkshop.Web.Ajax" %>
<!DOCTYPE html>
<html>
<head>
  <title>Products (Ajax)</title>
  <script type="text/javascript">
    var fields = ["ProductId", "Title", "Description", "QuantityOnHand", "ReleaseDate", "Price"];

    // Calls one of the page's methods: POST Ajax.aspx/Method with the arguments as JSON; the answer is {"d": ...}.
    function callPageMethod(method, args, done) {
      var request = new XMLHttpRequest();
      request.open("POST", "Ajax.aspx/" + method);
      request.setRequestHeader("Content-Type", "application/json; charset=utf-8");
      request.onload = function () {
        if (request.status == 200) done(JSON.parse(request.responseText).d);
        else alert(method + " failed: " + request.status);
      };
      request.send(JSON.stringify(args));
    }

    function pick(productId) {
      document.getElementById("saved").style.display = "none";
      callPageMethod("GetProductById", { productId: productId }, function (editView) {
        for (var i = 0; i < fields.length; i++) document.getElementById(fields[i]).value = editView[fields[i]];
        document.getElementById("editor").style.display = "";
      });
    }

    function save() {
      var editView = {};
      for (var i = 0; i < fields.length; i++) editView[fields[i]] = document.getElementById(fields[i]).value;
      callPageMethod("PersistChanges", { editView: editView }, function () {
        document.getElementById("saved").style.display = "";
      });
      return false;
    }
  </script>
</head>
<body>
  <form id="form1" runat="server">
    <h1>Products</h1>
    <asp:GridView ID="grdProducts" runat="server">
      <Columns>
        <asp:HyperLinkField Text="Edit" DataNavigateUrlFields="ProductId" DataNavigateUrlFormatString="javascript:pick({0})" />
      </Columns>
    </asp:GridView>
  </form>
  <form id="editor" style="display: none" onsubmit="return save()">
    <h2>Edit</h2>
    <input type="hidden" id="ProductId" />
    <p><label>Title <input id="Title" /></label></p>
    <p><label>Description <input id="Description" /></label></p>
    <p><label>Quantity on hand <input id="QuantityOnHand" /></label></p>
    <p><label>Release date <input id="ReleaseDate" /></label></p>
    <p><label>Price <input id="Price" /></label></p>
    <p><input type="submit" value="Save" /> <span id="saved" style="display: none">The product was saved.</span></p>
  </form>
</body>
</html>
