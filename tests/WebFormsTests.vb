
' The Web Forms products page, /WebForms.aspx: its grid, the grid's select postback, and the editor's save.
<Collection("Site")>
Public Class WebFormsTests

  ' Posts the page back as a browser would: its hidden state fields, plus the given fields.
  Private Shared Function PostBack(ByVal page As String, ByVal fields As Specialized.NameValueCollection) As String
    ' Copies the page's double-underscore hidden fields, such as view state, only where the caller
    ' set none, so the caller's __EVENTTARGET and __EVENTARGUMENT win. The pattern expects name,
    ' id and value in that order.
    For Each field As Match In Regex.Matches(page, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
      If fields(field.Groups(1).Value) Is Nothing Then fields(field.Groups(1).Value) = field.Groups(2).Value
    Next
    Return SiteFixture.PostForm("WebForms.aspx", fields)
  End Function

  Private Shared Function SelectRow(ByVal row As Integer) As String
    ' Targeting the grid with Select$n is the postback a grid's select link makes. Rows count from
    ' zero, so row 0 is product 1 and row 2 is product 3.
    Return PostBack(SiteFixture.GetPage("WebForms.aspx"), New Specialized.NameValueCollection From {
      {"__EVENTTARGET", "grdProducts"}, {"__EVENTARGUMENT", "Select$" & row}})
  End Function

  Private Shared Function Save(ByVal editor As String, ByVal title As String) As String
    ' Sends back the editor's hidden productId with fixed new values, plus btnSave, which makes
    ' the post a click on the Save button.
    Return PostBack(editor, New Specialized.NameValueCollection From {
      {"productId", Regex.Match(editor, "name=""productId"" id=""productId"" type=""hidden"" value=""(\d+)""").Groups(1).Value},
      {"title", title}, {"description", "Folds flat."}, {"quantityOnHand", "9"},
      {"releaseDate", "2011-05-06"}, {"price", "55.10"}, {"btnSave", "Save"}})
  End Function

  <Fact>
  Public Sub ListsTheProducts()
    Dim page As String = SiteFixture.GetPage("WebForms.aspx")
    Assert.Contains("<td>Blue Widget</td>", page)
    Assert.Contains("Select$3", page)
    ' No editor appears until a row is selected.
    Assert.DoesNotContain("id=""title""", page)
  End Sub

  <Fact>
  Public Sub SelectingAProductFillsTheEditor()
    Dim page As String = SelectRow(0)
    Assert.Contains("value=""1""", page)
    Assert.Contains("value=""Blue Widget"" name=""title""", page)
    Assert.Contains("value=""A small blue widget."" name=""description""", page)
    Assert.Contains("value=""2009-03-01"" name=""releaseDate""", page)
  End Sub

  <Fact>
  Public Sub SavingChangedFieldsSavesTheProduct()
    Dim page As String = Save(SelectRow(2), "Green Gizmo Deluxe")
    Assert.Contains("The product was saved.", page)
    ' The row shows id 3, the new title and the posted quantity 9.
    Assert.Contains("<td>3</td><td>Green Gizmo Deluxe</td><td>9</td>", SiteFixture.GetPage("WebForms.aspx"))
  End Sub

  <Fact>
  Public Sub SavingWithAnEmptyTitleSavesNothing()
    Dim page As String = Save(SelectRow(0), "")
    Assert.DoesNotContain("The product was saved.", page)
    ' The empty title must be refused, so product 1 keeps its title and quantity 12.
    Assert.Contains("<td>1</td><td>Blue Widget</td><td>12</td>", SiteFixture.GetPage("WebForms.aspx"))
  End Sub

End Class
