Namespace VMWorkshop.Domain
  ' A product's fields as the editors show and post them: text.
  Public Class ProductEditView
    Public Property ProductId As String
    Public Property Title As String
    Public Property Description As String
    Public Property QuantityOnHand As String
    Public Property ReleaseDate As String
    Public Property Price As String

    ''' <summary>
    ''' The date is written as yyyy-MM-dd and the price with invariant formatting, whatever the
    ''' server's culture. So 1 March 2009 and 9.99 give "2009-03-01" and "9.99", which are the forms
    ''' ToProduct reads back.
    ''' </summary>
    Public Shared Function ToProductEditView(ByVal product As Product) As ProductEditView
      Dim view As New ProductEditView
      With view
        .ProductId = product.ProductId.ToString()
        .Title = product.Title
        .Description = product.Description
        .QuantityOnHand = product.QuantityOnHand.ToString()
        .ReleaseDate = product.ReleaseDate.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        .Price = product.Price.ToString(Globalization.CultureInfo.InvariantCulture)
      End With
      Return view
    End Function

    ''' <summary>
    ''' Integer.Parse, Date.Parse and Decimal.Parse throw on empty or unreadable text and on
    ''' Nothing. So a view with a blank id, quantity, date or price never yields a product.
    ''' </summary>
    Public Shared Function ToProduct(ByVal view As ProductEditView) As Product
      Dim product As New Product
      With product
        .ProductId = Integer.Parse(view.ProductId)
        .Title = view.Title
        .Description = view.Description
        .QuantityOnHand = Integer.Parse(view.QuantityOnHand)
        .ReleaseDate = Date.Parse(view.ReleaseDate, Globalization.CultureInfo.InvariantCulture)
        .Price = Decimal.Parse(view.Price, Globalization.CultureInfo.InvariantCulture)
      End With
      Return product
    End Function
  End Class
End Namespace
