/*
 * Request body that carries only a Name string for registration.
 */
using calmeZo.Licensing.Common;

namespace calmeZo.Licensing.Api.Models
{
    public class RegistrationRequestDto
    {
        public string Name { get; set; }
    }
}
