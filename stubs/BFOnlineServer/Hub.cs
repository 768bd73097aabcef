// Stand-in for the maker's notification hub, a classic ASP.NET SignalR 2 server (its server packages
// are not served here): as much of that protocol as the program's Microsoft.AspNet.SignalR.Client
// 2.4.2 uses, at HUB_CONNECTION_URL + "/signalr". negotiate, connect over one transport (server-sent
// events), start, send and abort; hub "notificationHub". When the maker's admin site publishes a message
// (the route "Message/Publish" in Data/routes.messages.sql), every open connection is sent
// SendMessageToWinForm, and the program loads its messages again.
using System.Collections.Concurrent;
using System.Text.Json;
using System.Threading.Channels;

namespace BFOnlineServer;

static class Hub
{
    /// <summary>The open connections by connection token, each with its queue of messages to send.</summary>
    static readonly ConcurrentDictionary<string, Channel<string>> Connections = new();
    static long _cursor;

    /// <summary>Answers a hub request; false for any other path.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values)
    {
        if (path.Equals("api/Message/Publish", StringComparison.OrdinalIgnoreCase))
        {
            // The route stores the message; once it answered yes, the hub tells the clients.
            ctx.Response.OnCompleted(() =>
            {
                if (ctx.Response.StatusCode == 200) Send("SendMessageToWinForm", "message", null);
                return Task.CompletedTask;
            });
            return false;
        }
        if (!path.StartsWith("signalr/", StringComparison.OrdinalIgnoreCase)) return false;

        var query = ctx.Request.Query;
        var token = query["connectionToken"].ToString();
        switch (path[8..].ToLowerInvariant())
        {
            case "negotiate":
                token = Guid.NewGuid().ToString("N");
                await Json(ctx, new
                {
                    Url = "/signalr",
                    ConnectionToken = token,
                    ConnectionId = token,
                    KeepAliveTimeout = 20.0,
                    DisconnectTimeout = 30.0,
                    ConnectionTimeout = 110.0,
                    TryWebSockets = false,
                    ProtocolVersion = query["clientProtocol"].ToString(),
                    TransportConnectTimeout = 5.0,
                    LongPollDelay = 0.0,
                });
                return true;
            case "connect" when query["transport"] == "serverSentEvents" && token.Length > 0:
                await Stream(ctx, token);
                return true;
            case "start" when Connections.ContainsKey(token):
                await Json(ctx, new { Response = "started" });
                return true;
            case "send" when Connections.ContainsKey(token):
                // A client's call of a hub method: SwitchDocument (the document the user now shows) is
                // the one the program makes; it changes nothing that this hub sends.
                // The client posts "data=<call>" form-encoded, with or without a form content type.
                var form = values.GetValueOrDefault("data") as string ?? values.GetValueOrDefault("body") as string ?? "";
                if (form.StartsWith("data=")) form = Uri.UnescapeDataString(form[5..].Replace('+', ' '));
                using (var call = JsonDocument.Parse(form))
                {
                    var id = call.RootElement.GetProperty("I").ToString();
                    var method = call.RootElement.GetProperty("M").GetString();
                    await Json(ctx, method == "SwitchDocument" ? (object)new { I = id } : new { I = id, E = "Unknown hub method " + method });
                }
                return true;
            case "abort":
                if (Connections.TryRemove(token, out var gone)) gone.Writer.TryComplete();
                return true;
        }
        // Other transports (long polling) and unknown connections: the client falls back or gives up.
        ctx.Response.StatusCode = 400;
        return true;
    }

    /// <summary>One server-sent event stream: "initialized", the init message, then what Send queues,
    /// with a keep-alive between.</summary>
    static async Task Stream(HttpContext ctx, string token)
    {
        var queue = Channel.CreateUnbounded<string>();
        Connections[token] = queue;
        ctx.Response.ContentType = "text/event-stream";
        ctx.Response.Headers.CacheControl = "no-cache";
        try
        {
            await Event(ctx, "initialized");
            await Event(ctx, JsonSerializer.Serialize(new { C = Cursor(), S = 1, M = Array.Empty<object>() }));
            var stop = ctx.RequestAborted;
            while (!stop.IsCancellationRequested)
            {
                using var wait = CancellationTokenSource.CreateLinkedTokenSource(stop);
                wait.CancelAfter(TimeSpan.FromSeconds(10));
                string message;
                try { message = await queue.Reader.ReadAsync(wait.Token); }
                catch (OperationCanceledException) when (!stop.IsCancellationRequested) { message = "{}"; }
                catch (ChannelClosedException) { break; }
                await Event(ctx, message);
            }
        }
        catch (OperationCanceledException) { }
        catch (IOException) { }
        finally { Connections.TryRemove(new KeyValuePair<string, Channel<string>>(token, queue)); }
    }

    static async Task Event(HttpContext ctx, string data)
    {
        await ctx.Response.WriteAsync("data: " + data + "\n\n", ctx.RequestAborted);
        await ctx.Response.Body.FlushAsync(ctx.RequestAborted);
    }

    /// <summary>Calls the hub method on every open connection with the given arguments.</summary>
    public static void Send(string method, params object[] args)
    {
        var message = JsonSerializer.Serialize(new { C = Cursor(), M = new[] { new { H = "notificationHub", M = method, A = args } } });
        foreach (var queue in Connections.Values) queue.Writer.TryWrite(message);
    }

    static string Cursor() => "d-" + Interlocked.Increment(ref _cursor);

    static async Task Json(HttpContext ctx, object value)
    {
        ctx.Response.ContentType = "application/json; charset=utf-8";
        await ctx.Response.WriteAsync(JsonSerializer.Serialize(value));
    }
}
