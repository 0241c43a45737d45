Namespace VMWorkshop.Web
  Public Class WebFormsViewModel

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

    Private _selectedProduct As Domain.ProductEditView = Nothing
    Public ReadOnly Property SelectedProduct() As Domain.ProductEditView
      Get
        Return _selectedProduct
      End Get
    End Property
    Public ReadOnly Property HasSelectedProduct() As Boolean
      Get
        Return Not String.IsNullOrEmpty(_selectedProduct.ProductId)
      End Get
    End Property

    Private _isPersistenceSuccessful As Boolean = False
    Public ReadOnly Property IsPersistenceSuccessful() As Boolean
      Get
        Return _isPersistenceSuccessful
      End Get
    End Property

    Sub New(ByVal repository As Domain.IProductRepository)

      _repository = repository
      
      ClearSelectedProduct()

    End Sub

#Region "Methods for Partial View and/or View binding"

    Public Sub GetSelectedProduct(ByVal productId As String)

      Dim id As Integer
      If Integer.TryParse(productId, id) Then
        GetSelectedProduct(id)
      Else
        Throw New ArgumentException("The value for productId must be an integer.")
      End If

    End Sub

    Public Sub GetSelectedProduct(ByVal productId As Integer)

      Dim product As Domain.Product = _repository.GetProductById(productId)
      _selectedProduct = Domain.ProductEditView.ToProductEditView(product)

    End Sub

#End Region

#Region "Methods for Partial View and/or View"

    Friend Sub PersistChanges(ByVal view As Domain.ProductEditView)

      ' NOTE: This should be pulled in with dependency injection pattern in production code.
      '       Actually, I would did response based on entire thought out strage, more to consider than normal arch,
      '       performance and scalability are big here... as well as validation... 
      '       more scope for this then is prudent... if you're reading this you're reading the code, this is simplistic
      '       best effort
      '
      Dim sourceProduct As Domain.Product = Domain.ProductEditView.ToProduct(view)
      Dim destProduct As Domain.Product = _repository.GetProductById(CInt(view.ProductId))

      With destProduct
        .Title = sourceProduct.Title
        .Description = sourceProduct.Description
        .QuantityOnHand = sourceProduct.QuantityOnHand
        .ReleaseDate = sourceProduct.ReleaseDate
        .Price = sourceProduct.Price
      End With

      _repository.Persist(destProduct)
      _isPersistenceSuccessful = True

      ClearSelectedProduct()

    End Sub

#End Region

#Region "Private properties and methods"

    Private _repository As Domain.IProductRepository = Nothing
    Private Sub ClearSelectedProduct()

      _selectedProduct = New Domain.ProductEditView

    End Sub

#End Region


  End Class
End Namespace
