Option Strict On
Option Explicit On
Imports System.Web.Services

Namespace VMWorkshop.Web
  Public Class Ajax
    Inherits System.Web.UI.Page
    
    Private _vm As AjaxViewModel = Nothing

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
      _vm = New AjaxViewModel(New Domain.ProductRepository)
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      'NOTE: In this situation I probably would not use a view model, and model a data object and use it
      '      directly when binding to the data-bound objects.
      'NOTE: It would be nice to encapsulate this into a data binder object or "pure" view model...
      grdProducts.DataSource = _vm.Products
      grdProducts.DataBind()
    End Sub

    <WebMethod()> _
    Public Shared Function GetProductById(ByVal productId As Integer) As Domain.ProductEditView
      Dim vmProduct As New AjaxViewModel(New Domain.ProductRepository)
      Return vmProduct.GetProductById(productId)
    End Function

    <WebMethod()> _
    Public Shared Sub PersistChanges(ByVal editView As Domain.ProductEditView)
      Dim vmProduct As New AjaxViewModel(New Domain.ProductRepository)
      vmProduct.PersistChanges(editView)
    End Sub

  End Class
End Namespace
