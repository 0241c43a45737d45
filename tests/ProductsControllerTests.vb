' The products over MVC: /Products/List, /Products/Index, /Products/Edit/{id} and /Products/Persist.
<Collection("Site")>
Public Class ProductsControllerTests

  ''' <summary>
  ''' All classes in the Site collection share one running site and its one product list. This file
  ''' therefore changes only product 2 and reads product 1, which no test changes.
  ''' </summary>
  <Fact>
  Public Sub ListAndIndexShowEveryProductWithALinkToItsEdit()
    For Each path As String In New String() {"Products/List", "Products/Index"}
      Dim page As String = SiteFixture.GetPage(path)
      Assert.Contains("Blue Widget", page)
      Assert.Contains("href=""/Products/Edit/1""", page)
      Assert.Contains("href=""/Products/Edit/4""", page)
    Next
  End Sub

  <Fact>
  Public Sub ListAnswersJsonWhenAsked()
    ' JavaScriptSerializer turns the JSON array into Object() and each product into a dictionary.
    ' The order follows the repository's list, which Persist keeps, so element 0 is product 1.
    Dim products As Object() = SiteFixture.ReadJson(SiteFixture.GetPage("Products/List", "application/json"))
    Assert.Equal(4, products.Length)
    ' The list's JSON carries ProductId as a number, unlike Edit's JSON below, which carries text.
    Assert.Equal(1, products(0)("ProductId"))
    Assert.Equal("Blue Widget", products(0)("Title"))
  End Sub

  <Fact>
  Public Sub EditShowsAFormThatPostsToPersist()
    Dim page As String = SiteFixture.GetPage("Products/Edit/1")
    Assert.Contains("action=""/Products/Persist""", page)
    Assert.Contains("value=""Blue Widget""", page)
    Assert.Contains("value=""2009-03-01""", page)
  End Sub

  <Fact>
  Public Sub EditAnswersJsonWhenAsked()
    Dim product As Dictionary(Of String, Object) = SiteFixture.ReadJson(SiteFixture.GetPage("Products/Edit/1", "application/json"))
    Assert.Equal("1", product("ProductId"))
    Assert.Equal("A small blue widget.", product("Description"))
    Assert.Equal("9.99", product("Price"))
  End Sub

  <Fact>
  Public Sub PersistSavesThePostedFields()
    Dim fields As New Specialized.NameValueCollection From {
      {"ProductId", "2"}, {"Title", "Red Gadget Mk II"}, {"Description", "Now with three buttons."},
      {"QuantityOnHand", "6"}, {"ReleaseDate", "2010-04-01"}, {"Price", "26.75"}}

    ' With a JSON Accept header, Persist answers the JSON string "success" rather than a page.
    Assert.Equal("""success""", SiteFixture.PostForm("Products/Persist", fields, "application/json"))
    ' Reading back through Edit checks the stored values, reformatted as the edit view's text.
    Dim product As Dictionary(Of String, Object) = SiteFixture.ReadJson(SiteFixture.GetPage("Products/Edit/2", "application/json"))
    Assert.Equal("Now with three buttons.", product("Description"))
    Assert.Equal("6", product("QuantityOnHand"))
    Assert.Equal("2010-04-01", product("ReleaseDate"))
    Assert.Equal("26.75", product("Price"))

    ' From a browser's form, Persist answers with the list, which shows the change.
    fields("Title") = "Red Gadget Mk III"
    Assert.Contains("<td>Red Gadget Mk III</td>", SiteFixture.PostForm("Products/Persist", fields))
  End Sub

End Class
