/*
 * Signs users in and out through ASP.NET forms authentication by setting or removing its
 * authentication cookie.
 */
using System.Web;
using System.Web.Security;

namespace VMWorkshop.Web.Controllers
{
    public class FormsAuthenticationService : IFormsAuthentication
    {
        public void SignIn(string userName, bool createPersistentCookie) {
            // A persistent cookie outlasts the browser session.
            FormsAuthentication.SetAuthCookie(userName, createPersistentCookie);
        }
        public void SignOut() {
            FormsAuthentication.SignOut();
        }
    }
}
