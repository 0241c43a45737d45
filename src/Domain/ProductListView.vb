Namespace VMWorkshop.Domain
  ' What a list of products shows; filled from Product by the map that Global.asax.vb creates.
  Public Class ProductListView
    Public Property ProductId As Integer
    Public Property Title As String
    Public Property QuantityOnHand As Integer
    Public Property ReleaseDate As Date
    Public Property Price As Decimal
  End Class
End Namespace
