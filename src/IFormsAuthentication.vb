Namespace VMWorkshop.Web
  ''' <summary>
  ''' Implementations decide how a named user is signed in and out.
  ''' </summary>
  Public Interface IFormsAuthentication
    Sub SignIn(ByVal userName As String, ByVal createPersistentCookie As Boolean)
    Sub SignOut()
  End Interface
End Namespace
