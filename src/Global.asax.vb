Imports System.Web.Mvc
Imports System.Web.Routing

Namespace VMWorkshop.Web
  Public Class MvcApplication
    Inherits System.Web.HttpApplication

    Shared Sub RegisterRoutes(ByVal routes As RouteCollection)
      routes.IgnoreRoute("{resource}.axd/{*pathInfo}")

      ' MapRoute takes the following parameters, which must be in this order:
      ' (1) Route name
      ' (2) URL with parameters
      ' (3) Default values of the parameters
      routes.MapRoute( _
          "Default", _
          "{controller}/{action}/{id}", _
          New With {.controller = "Home", .action = "Index", .id = ""} _
      )
    End Sub

    Sub Application_Start()
      RegisterRoutes(RouteTable.Routes)
      CreateMappings()
    End Sub

    Public Sub CreateMappings()
      AutoMapper.Mapper.CreateMap(Of Domain.Product, Domain.ProductListView)()
    End Sub

  End Class
End Namespace
