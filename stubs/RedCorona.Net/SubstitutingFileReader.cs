// Stand-in for RedCorona.Net.SubstitutingFileReader, the base of the program's request handler
// (MyHandler), written from its callers: a handler added to HttpServer.Handlers overrides Process,
// which gets the request and fills the answer, and returns False when the request is not its own.
// Request and Response carry only what the handler reads and writes.
using System.Collections.Specialized;

namespace RedCorona.Net
{
    public class SubstitutingFileReader
    {
        public virtual bool Process(Request request, Response response)
        {
            return false;
        }
    }

    public class Request
    {
        // The decoded path without the query, e.g. "/CheckHttp".
        public string Page;
        // The decoded query values by name, names compared without case.
        public NameValueCollection Query;
    }

    public class Response
    {
        public string ContentType = "text/plain; charset=utf-8";
        public string Content = "";
    }
}
