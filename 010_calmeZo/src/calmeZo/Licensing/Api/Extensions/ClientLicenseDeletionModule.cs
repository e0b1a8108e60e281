/*
 * Converts a ClientLicenseDeletion to and from a text form. ToBase64 serializes it to indented
 * JSON and passes that JSON through the string ToBase64 extension.
 * FromBase64ToClientLicenseDeletion applies FromBase64ToString and deserializes the result. The
 * two methods share no state.
 */
using calmeZo.Licensing.Api.Models;
using calmeZo.Utilities.Strings;
using Newtonsoft.Json;
using System.IO;

namespace calmeZo.Licensing.Api.Extensions
{
    public static class ClientLicenseDeletionModule
    {
        public static string ToBase64(this ClientLicenseDeletion certificateInformation)
        {
            JsonSerializerSettings jsonSerializerSettings = new JsonSerializerSettings
            {
                Formatting          = Newtonsoft.Json.Formatting.Indented,
                ReferenceLoopHandling = ReferenceLoopHandling.Ignore
            };

            string s = JsonConvert.SerializeObject(certificateInformation, jsonSerializerSettings);

            // An empty JSON string is returned as string.Empty and is not passed to the string
            // extension.
            if (string.IsNullOrEmpty(s))
                return string.Empty;

            return s.ToBase64();
        }

        public static ClientLicenseDeletion FromBase64ToClientLicenseDeletion(this string certificateInformation)
        {
            JsonSerializer jsonSerializer = new JsonSerializer();

            using (TextReader textReader = new StringReader(certificateInformation.FromBase64ToString()))
            {
                return (ClientLicenseDeletion)jsonSerializer.Deserialize(textReader, typeof(ClientLicenseDeletion));
            }
        }
    }
}
