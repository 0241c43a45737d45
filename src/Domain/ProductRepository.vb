Namespace VMWorkshop.Domain
  ' The catalogue, kept in memory for as long as the site runs: every request creates a repository, all share one list.
  Public Class ProductRepository
    Implements IProductRepository

    ''' <summary>
    ''' The list is Shared, so it outlives each repository instance. The seed gives ids 1 to 4, and
    ''' no code here adds or removes entries.
    ''' </summary>
    Private Shared ReadOnly _products As New List(Of Product)(New Product() { _
      New Product With {.ProductId = 1, .Title = "Blue Widget", .Description = "A small blue widget.", .QuantityOnHand = 12, .ReleaseDate = #3/1/2009#, .Price = 9.99D}, _
      New Product With {.ProductId = 2, .Title = "Red Gadget", .Description = "A red gadget with two buttons.", .QuantityOnHand = 5, .ReleaseDate = #6/15/2009#, .Price = 24.5D}, _
      New Product With {.ProductId = 3, .Title = "Green Gizmo", .Description = "A green gizmo that folds away.", .QuantityOnHand = 0, .ReleaseDate = #11/20/2009#, .Price = 49D}, _
      New Product With {.ProductId = 4, .Title = "Yellow Doohickey", .Description = "A yellow doohickey for the desk.", .QuantityOnHand = 30, .ReleaseDate = #2/8/2010#, .Price = 4.25D}})

    Public Function GetAll() As IList(Of Product) Implements IProductRepository.GetAll
      ' Returns the list itself rather than a copy, so callers see later changes and can alter the
      ' shared catalogue.
      Return _products
    End Function

    Public Function GetProductById(ByVal productId As Integer) As Product Implements IProductRepository.GetProductById
      ' Answers Nothing when no product has the id, for example 5.
      Return _products.Find(Function(product) product.ProductId = productId)
    End Function

    Public Sub Persist(ByVal product As Product) Implements IProductRepository.Persist
      ' An unknown id leaves the list unchanged without error. A known id is replaced in place, so
      ' the order holds, and the new object replaces every field rather than merging.
      Dim index As Integer = _products.FindIndex(Function(stored) stored.ProductId = product.ProductId)
      If index >= 0 Then _products(index) = product
    End Sub

  End Class
End Namespace
