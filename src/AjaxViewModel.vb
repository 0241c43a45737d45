Namespace VMWorkshop.Web
  Public Class AjaxViewModel

#Region "Properites View should bind on"

    Private _products As IList(Of Domain.ProductListView) = Nothing
    Public ReadOnly Property Products() As IList(Of Domain.ProductListView)
      Get
        If _products Is Nothing Then
          Dim domainProducts As IList(Of Domain.Product) = _repository.GetAll
          _products = AutoMapper.Mapper.Map(Of IList(Of Domain.Product), IList(Of Domain.ProductListView))(domainProducts)
        End If
        Return _products
      End Get
    End Property

    Private _isPersistActionComplete As Boolean = False
    Public ReadOnly Property IsPersistActionComplete() As Boolean
      Get
        Return _isPersistActionComplete
      End Get
    End Property

#End Region

#Region "Construction"

    Sub New(ByVal repository As Domain.IProductRepository)

      _repository = repository

    End Sub

#End Region

#Region "Methods for Partial View and/or View binding"

    Friend Function GetProductById(ByVal productId As Integer) As Domain.ProductEditView

      Dim product As Domain.Product = _repository.GetProductById(productId)
      Return Domain.ProductEditView.ToProductEditView(product)

    End Function

#End Region

#Region "Methods for Partial View and/or View"

    Friend Sub PersistChanges(ByVal editView As Domain.ProductEditView)

      ' NOTE: This should be pulled in with dependency injection pattern in production code.
      '       Actually, I would did response based on entire thought out strage, more to consider than normal arch,
      '       performance and scalability are big here... as well as validation... 
      '       more scope for this then is prudent... if you're reading this you're reading the code, this is simplistic
      '       best effort
      '
      Dim sourceProduct As Domain.Product = Domain.ProductEditView.ToProduct(editView)

      Dim destProduct As Domain.Product = _repository.GetProductById(sourceProduct.ProductId)

      With destProduct
        .Title = sourceProduct.Title
        .Description = sourceProduct.Description
        .QuantityOnHand = sourceProduct.QuantityOnHand
        .ReleaseDate = sourceProduct.ReleaseDate
        .Price = sourceProduct.Price
      End With

      _repository.Persist(destProduct)
      _isPersistActionComplete = True

    End Sub

#End Region

#Region "Private properties and methods"

    Private _repository As Domain.IProductRepository = Nothing

#End Region

  End Class
End Namespace
