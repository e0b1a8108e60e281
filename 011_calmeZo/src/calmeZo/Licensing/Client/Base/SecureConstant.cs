namespace calmeZo.Licensing.Client.Base
{
    /// <summary>
    /// The headers under which RestAuthenticator signs a request, and the layout of the signed text
    /// (fingerprint, UTC time, body hash, request id); the class was not among the sources.
    /// </summary>
    internal static class SecureConstant
    {
        public const string Format = "{0}|{1:o}|{2}|{3}";
        public const string HeaderAuthorization = "Authorization";
        public const string HeaderAuth = "X-Auth";
        public const string Header = "X-Signature";
    }
}
