' The Ajax products page, /Ajax.aspx: its grid, and the page methods that its script calls.
<Collection("Site")>
Public Class AjaxTests

  <Fact>
  Public Sub ListsTheProductsWithALinkThatPicksEach()
    Dim page As String = SiteFixture.GetPage("Ajax.aspx")
    Assert.Contains("<td>Blue Widget</td>", page)
    Assert.Contains("href=""javascript:pick(4)""", page)
  End Sub

  <Fact>
  Public Sub GetProductByIdAnswersTheProductsFields()
    ' Page methods wrap their answer in a "d" member. The fields come back as text, so the
    ' quantity is "12" and the date is in ToProductEditView's yyyy-MM-dd form.
    Dim product As Dictionary(Of String, Object) = SiteFixture.PostJson("Ajax.aspx/GetProductById", New With {.productId = 1})("d")
    Assert.Equal("Blue Widget", product("Title"))
    Assert.Equal("12", product("QuantityOnHand"))
    Assert.Equal("2009-03-01", product("ReleaseDate"))
  End Sub

  <Fact>
  Public Sub PersistChangesSavesTheChangedFields()
    Dim editView As Dictionary(Of String, Object) = SiteFixture.PostJson("Ajax.aspx/GetProductById", New With {.productId = 4})("d")
    editView("Title") = "Yellow Doohickey XL"
    editView("Price") = "5.75"
    ' The edit view goes back whole, every field included, because the repository's Persist
    ' replaces the stored product rather than merging into it. The unchanged quantity 30 checked
    ' below shows the other fields kept.
    SiteFixture.PostJson("Ajax.aspx/PersistChanges", New With {.editView = editView})

    Dim product As Dictionary(Of String, Object) = SiteFixture.PostJson("Ajax.aspx/GetProductById", New With {.productId = 4})("d")
    Assert.Equal("Yellow Doohickey XL", product("Title"))
    Assert.Equal("5.75", product("Price"))
    Assert.Equal("30", product("QuantityOnHand"))
  End Sub

End Class
