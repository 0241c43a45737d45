<%@ Page Language="C#" Inherits="System.Web.Mvc.ViewPage<IList<VMWorkshop.Domain.ProductListView>>" %>
<%-- Index shows the list: ProductsController.Index answers with List's model under its own action name. --%>
<% Html.RenderPartial("List"); %>
