<%@ Application Language="C#" Inherits="VMWorkshop.Web.MvcApplication" %>
