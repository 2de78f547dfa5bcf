// Stand-in for the update server of 003_nAtualizador: files published to it (PUT /name) are served back
// (GET /name); a name it does not hold answers 404. Every request is recorded in Requests.
using System.Collections.Concurrent;
using System.Collections.Generic;
using LocalApi;

namespace UpdateServer
{
    public class UpdateServer : LocalApiServer
    {
        readonly ConcurrentDictionary<string, byte[]> files = new ConcurrentDictionary<string, byte[]>();
        public readonly ConcurrentQueue<string> Requests = new ConcurrentQueue<string>();

        protected override LocalResponse Handle(LocalRequest request)
        {
            string name = System.Uri.UnescapeDataString(request.Path.TrimStart('/'));
            Requests.Enqueue(request.Method + " " + name);
            switch (request.Method)
            {
                case "PUT":
                    files[name] = request.RawBody;
                    return LocalResponse.Text(201, "", "text/plain");
                case "GET":
                    return files.TryGetValue(name, out var body)
                        ? new LocalResponse { ContentType = "application/octet-stream", Body = body }
                        : LocalResponse.Text(404, "", "text/plain");
                default:
                    return LocalResponse.Text(405, "", "text/plain");
            }
        }
    }
}
