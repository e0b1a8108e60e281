/*
 * Holds login credentials; [NotLogged] keeps Password out of destructured log output.
 */
using Destructurama.Attributed;

namespace Lansaren.Api.Config
{
    public class Login
    {
        public string Username { get; set; }
        [NotLogged]
        public string Password { get; set; }
    }
}
