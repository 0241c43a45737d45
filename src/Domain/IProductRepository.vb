Namespace VMWorkshop.Domain
  ''' <summary>
  ''' ProductRepository implements it here, over one shared in-memory list.
  ''' </summary>
  Public Interface IProductRepository
    Function GetAll() As IList(Of Product)
    Function GetProductById(ByVal productId As Integer) As Product
    Sub Persist(ByVal product As Product)
  End Interface
End Namespace
