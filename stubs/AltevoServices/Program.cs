// Stand-in for the ALTEVO REST services (see AltevoServer.cs), started as a program:
//   dotnet run --project stubs/AltevoServices -- [port]
namespace AltevoServices;

public static class Program
{
    public static async Task Main(string[] args)
    {
        int port = args.Length > 0 ? int.Parse(args[0]) : 5080;
        await using var server = await AltevoServer.StartAsync(port);
        Console.WriteLine($"ALTEVO services stand-in listening on {server.BaseUrl} (Ctrl+C ends)");
        var done = new TaskCompletionSource();
        Console.CancelKeyPress += (_, e) => { e.Cancel = true; done.TrySetResult(); };
        await Task.WhenAny(done.Task, server.WaitForShutdownAsync());
    }
}
