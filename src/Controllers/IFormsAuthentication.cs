/*
 * Abstracts forms sign-in and sign-out so callers can substitute the cookie-based implementation.
 */
using System.Web;

namespace VMWorkshop.Web.Controllers
{
    public interface IFormsAuthentication
    {
        void SignIn(string userName, bool createPersistentCookie);
        void SignOut();
    }
}
