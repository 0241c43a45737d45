Namespace VMWorkshop.Web

  Public Class WebForms
    Inherits System.Web.UI.Page


    Protected _vm As WebFormsViewModel

    'NOTE: Would have liked to do this is Page_Load, but the Grid and ViewState must of a bug in it
    '      that when SelectedIndexChanged is handled with is called first in a postback, the ViewState
    '      is not repopulated and the binding fails with an error.  To get around this within Page_Init, I 
    '      had to handle the grid sort data binding/population during SelectedIndexChanged
    '
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

      _vm = New WebFormsViewModel(New Domain.ProductRepository)

    End Sub

    Protected Sub grdProducts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      'NOTE: It may be possible to use AutoEventWireup to accomplish this, but it's bugging in the 
      '      GridView control... autoEventWireup doesn't work on this handler.  Attached with manual editing
      '      where handles is
      '
      Dim productId As String = Me.grdProducts.DataKeys(Me.grdProducts.SelectedIndex).Item(0).ToString()
      _vm.GetSelectedProduct(productId)

    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      'NOTE: If autoeventwire up was working I could remove this check.  Because of a bug with GridView
      '      autoeventwireup is turned off
      '
      Page.Validate()
      If Not Page.IsValid Then Exit Sub

      Dim editView As New Domain.ProductEditView
      editView.Description = Me.description.Text
      editView.Price = Me.price.Text
      editView.ProductId = Me.productId.Value
      editView.QuantityOnHand = Me.quantityOnHand.Text
      editView.ReleaseDate = Me.releaseDate.Text
      editView.Title = Me.title.Text

      _vm.PersistChanges(editView)

    End Sub

    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender

      If Not Page.IsPostBack OrElse _vm.IsPersistenceSuccessful Then
        grdProducts.DataSource = _vm.Products
        grdProducts.DataBind()
      End If

        Me.plcEditor.Visible = _vm.HasSelectedProduct
        Me.plcSaveComplete.Visible = _vm.IsPersistenceSuccessful

        Me.title.Text = _vm.SelectedProduct.Title
        Me.description.Text = _vm.SelectedProduct.Description
        Me.quantityOnHand.Text = _vm.SelectedProduct.QuantityOnHand
        Me.releaseDate.Text = _vm.SelectedProduct.ReleaseDate
        Me.price.Text = _vm.SelectedProduct.Price
        Me.productId.Value = _vm.SelectedProduct.ProductId

    End Sub

  End Class
End Namespace
