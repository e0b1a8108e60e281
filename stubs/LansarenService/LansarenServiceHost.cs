// Stand-in for the remote drilling-data service that Lansaren.Api (017_Lansaren) calls, which can't be
// had: written from the client's calls, it serves them over HttpListener on this machine. Sign-in
// checks the users it was given and hands out tokens; every other call needs one of them. What is
// sent is stored in memory and returned; nested arrays of objects (a ring's holes) are stored in
// their own collection too, pointing back to their parent (ringId).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Threading.Tasks;
using System.Web;
using Newtonsoft.Json.Linq;

namespace LansarenStub
{
    public sealed class LansarenServiceHost : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        private readonly IDictionary<string, string> _users;
        private readonly string _tokenPath;
        private readonly HashSet<string> _accessTokens = new HashSet<string>();
        private readonly HashSet<string> _refreshTokens = new HashSet<string>();
        private readonly Dictionary<string, List<JObject>> _collections = new Dictionary<string, List<JObject>>(StringComparer.OrdinalIgnoreCase);
        private int _lastId;

        /// <summary>
        /// Serves on http://localhost:{port}; sign-in is a form POST to tokenPath.
        /// </summary>
        public LansarenServiceHost(int port, IDictionary<string, string> users, string tokenPath)
        {
            _users = users;
            _tokenPath = tokenPath;
            BaseUrl = "http://localhost:" + port;
            _listener.Prefixes.Add(BaseUrl + "/");
            _listener.Start();
            Task.Run(ServeAsync);
        }

        public string BaseUrl { get; }

        public void Dispose()
        {
            _listener.Close();
        }

        private async Task ServeAsync()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try
                {
                    context = await _listener.GetContextAsync();
                }
                catch (Exception) when (!_listener.IsListening)
                {
                    return;
                }
                // One request at a time, so the store needs no lock.
                using (var response = context.Response)
                {
                    KeyValuePair<HttpStatusCode, JToken> reply;
                    try
                    {
                        reply = Handle(context.Request);
                    }
                    catch (Exception e)
                    {
                        // A request the service can't read (no route, bad JSON) is refused.
                        reply = Reply(HttpStatusCode.BadRequest, new JObject { ["error"] = e.Message });
                    }
                    response.StatusCode = (int)reply.Key;
                    if (reply.Value != null)
                    {
                        var body = System.Text.Encoding.UTF8.GetBytes(reply.Value.ToString());
                        response.ContentType = "application/json";
                        response.OutputStream.Write(body, 0, body.Length);
                    }
                }
            }
        }

        private KeyValuePair<HttpStatusCode, JToken> Handle(HttpListenerRequest request)
        {
            string body;
            using (var reader = new StreamReader(request.InputStream, request.ContentEncoding))
            {
                body = reader.ReadToEnd();
            }
            var path = request.Url.AbsolutePath.TrimEnd('/');
            if (path == _tokenPath && request.HttpMethod == "POST")
            {
                return SignIn(HttpUtility.ParseQueryString(body));
            }
            var authorization = request.Headers["Authorization"] ?? "";
            if (!authorization.StartsWith("Bearer ") || !_accessTokens.Contains(authorization.Substring(7)))
            {
                return Reply(HttpStatusCode.Unauthorized);
            }

            var segments = path.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries).Select(Uri.UnescapeDataString).ToArray();
            var items = Collection(segments[0]);
            var item = segments.Length > 1 ? items.FirstOrDefault(i => (string)i["id"] == segments[1]) : null;
            switch (request.HttpMethod + " " + segments.Length)
            {
                case "GET 1":
                    return Reply(HttpStatusCode.OK, new JArray(items));
                case "POST 1":
                    return Reply(HttpStatusCode.Created, Store(segments[0], Parse(body)));
                case "GET 2":
                    return item == null ? Reply(HttpStatusCode.NotFound) : Reply(HttpStatusCode.OK, item);
                case "PUT 2" when segments[1] == "create-or-update":
                    var sent = Parse(body);
                    var stored = items.FirstOrDefault(i => (string)i["id"] == (string)sent["id"]);
                    if (stored == null)
                    {
                        return Reply(HttpStatusCode.Created, Store(segments[0], sent));
                    }
                    var changes = sent.Properties().Count(p => !JToken.DeepEquals(p.Value, stored[p.Name]));
                    items[items.IndexOf(stored)] = sent;
                    return Reply(HttpStatusCode.OK, new JObject { ["additions"] = 0, ["changes"] = changes, ["errors"] = new JArray() });
                case "PUT 2" when item != null:
                    var replacement = Parse(body);
                    replacement["id"] = item["id"];
                    items[items.IndexOf(item)] = replacement;
                    return Reply(HttpStatusCode.NoContent);
                case "DELETE 2" when item != null:
                    items.Remove(item);
                    return Reply(HttpStatusCode.OK);
                case "POST 2" when item != null:
                    // A POST on a ring takes its image away.
                    item.Remove("imageUrl");
                    return Reply(HttpStatusCode.NoContent);
                case "GET 3" when item != null:
                    // The items of another collection that point back to this one (a ring's holes).
                    var parentKey = Singular(segments[0]) + "Id";
                    return Reply(HttpStatusCode.OK, new JArray(Collection(segments[2]).Where(i => (string)i[parentKey] == segments[1])));
                case "PUT 3" when item != null:
                    item["archived"] = bool.Parse(segments[2]);
                    return Reply(HttpStatusCode.OK);
                case "POST 4":
                    // A ring's image, addressed by site id, drive name and ring name.
                    var drive = items.FirstOrDefault(i => (string)i["siteId"] == segments[1] && (string)i["name"] == segments[2]);
                    var ring = drive == null ? null : _collections.Values.SelectMany(c => c)
                        .FirstOrDefault(i => (string)i["driveId"] == (string)drive["id"] && (string)i["name"] == segments[3]);
                    if (ring == null)
                    {
                        return Reply(HttpStatusCode.NotFound);
                    }
                    ring["imageUrl"] = request.Url.ToString();
                    return Reply(HttpStatusCode.OK);
                default:
                    return Reply(HttpStatusCode.NotFound);
            }
        }

        private KeyValuePair<HttpStatusCode, JToken> SignIn(System.Collections.Specialized.NameValueCollection form)
        {
            string password;
            var granted = form["grant_type"] == "password"
                ? form["username"] != null && _users.TryGetValue(form["username"], out password) && password == form["password"]
                : form["grant_type"] == "refresh_token" && _refreshTokens.Remove(form["refresh_token"] ?? "");
            if (!granted)
            {
                return Reply(HttpStatusCode.BadRequest, new JObject { ["error"] = "invalid_grant", ["error_description"] = "invalid_username_or_password" });
            }
            var token = new JObject { ["access_token"] = Guid.NewGuid().ToString("N"), ["refresh_token"] = Guid.NewGuid().ToString("N"), ["token_type"] = "Bearer" };
            _accessTokens.Add((string)token["access_token"]);
            _refreshTokens.Add((string)token["refresh_token"]);
            return Reply(HttpStatusCode.OK, token);
        }

        /// <summary>
        /// Reads a sent object as the service does: names without regard to case (the client's
        /// RestSharp bodies come in PascalCase), kept in camelCase as the service writes them.
        /// </summary>
        private static JObject Parse(string body)
        {
            return (JObject)CamelCase(JToken.Parse(body));
        }

        private static JToken CamelCase(JToken token)
        {
            if (token is JArray array)
            {
                return new JArray(array.Select(CamelCase));
            }
            if (!(token is JObject sent))
            {
                return token;
            }
            var result = new JObject();
            foreach (var property in sent.Properties())
            {
                result[char.ToLowerInvariant(property.Name[0]) + property.Name.Substring(1)] = CamelCase(property.Value);
            }
            return result;
        }

        private JObject Store(string collection, JObject item)
        {
            item["id"] = ++_lastId;
            foreach (var property in item.Properties().Where(p => p.Value is JArray array && array.Any() && array.All(t => t is JObject)).ToList())
            {
                foreach (JObject child in property.Value)
                {
                    child[Singular(collection) + "Id"] = item["id"];
                    Store(property.Name, child);
                }
            }
            Collection(collection).Add(item);
            return item;
        }

        private List<JObject> Collection(string name)
        {
            if (!_collections.TryGetValue(name, out var items))
            {
                _collections[name] = items = new List<JObject>();
            }
            return items;
        }

        private static string Singular(string collection)
        {
            return collection.EndsWith("s") ? collection.Substring(0, collection.Length - 1) : collection;
        }

        private static KeyValuePair<HttpStatusCode, JToken> Reply(HttpStatusCode status, JToken body = null)
        {
            return new KeyValuePair<HttpStatusCode, JToken>(status, body);
        }
    }
}
