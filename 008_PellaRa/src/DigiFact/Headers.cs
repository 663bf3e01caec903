/*
 * Login body that getToken serializes as JSON to request a token.
 */
namespace PellaRa.DigiFact
{
    class Headers
    {

        public string Username { get; set; }

        public string Password { get; set; }
    }
}
