Namespace VMWorkshop.Domain
  ''' <summary>
  ''' The stored form of a product; ProductEditView converts it to and from text fields.
  ''' </summary>
  Public Class Product
    Public Property ProductId As Integer
    Public Property Title As String
    Public Property Description As String
    Public Property QuantityOnHand As Integer
    Public Property ReleaseDate As Date
    Public Property Price As Decimal
  End Class
End Namespace
