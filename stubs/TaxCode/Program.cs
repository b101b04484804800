// Stand-in for the tax-code look-up web API that GetFromVATCode (022) calls: listens on 127.0.0.1 only,
// answers GET <any path>?tax=<code> with the company record of that code from its data file (JSON array
// of objects keyed by "ma_so_thue"), or {} when the code is unknown. Prints READY once it listens.
// Usage: dotnet TaxCode.dll --port <port> [--data <taxcodes.json>]
using System.Net;
using System.Text;
using System.Text.Json;
using System.Text.Json.Nodes;

int port = 0;
string data = Path.Combine(AppContext.BaseDirectory, "taxcodes.json");
for (int i = 0; i < args.Length - 1; i++)
{
    if (args[i] == "--port") port = int.Parse(args[i + 1]);
    if (args[i] == "--data") data = args[i + 1];
}
var records = new Dictionary<string, JsonNode>(StringComparer.OrdinalIgnoreCase);
foreach (var node in JsonNode.Parse(File.ReadAllText(data)).AsArray())
    records[(string)node["ma_so_thue"]] = node;

var listener = new HttpListener();
listener.Prefixes.Add($"http://127.0.0.1:{port}/");
listener.Start();
Console.WriteLine("READY");
while (true)
{
    var ctx = listener.GetContext();
    string tax = ctx.Request.QueryString["tax"] ?? "";
    string body = records.TryGetValue(tax.Trim(), out var rec) ? rec.ToJsonString() : "{}";
    byte[] bytes = Encoding.UTF8.GetBytes(body);
    ctx.Response.ContentType = "application/json; charset=utf-8";
    ctx.Response.StatusCode = rec != null ? 200 : 404;
    ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
    ctx.Response.Close();
}
