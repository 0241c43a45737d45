Imports System.Web.Security

Namespace VMWorkshop.Web
  Public Interface IMembershipService
    ''' <summary>
    ''' Read-only, so callers can report the minimum length but not change it.
    ''' </summary>
    ReadOnly Property MinPasswordLength() As Integer

    Function ValidateUser(ByVal userName As String, ByVal password As String) As Boolean
    ''' <summary>
    ''' Returns a System.Web.Security MembershipCreateStatus rather than a Boolean, so callers can
    ''' tell which creation outcome occurred.
    ''' </summary>
    Function CreateUser(ByVal userName As String, ByVal password As String, ByVal email As String) As MembershipCreateStatus
    Function ChangePassword(ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String) As Boolean
  End Interface
End Namespace
