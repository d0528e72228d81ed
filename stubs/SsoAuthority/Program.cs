// Stand-in sign-in authority: `dotnet run --project stubs/SsoAuthority [port] [data.json]`
// (default 5100 and sso-data.json beside the program); listens on 127.0.0.1 until Enter or Ctrl+C.
var port = args.Length > 0 ? int.Parse(args[0]) : 5100;
var dataFile = args.Length > 1 ? args[1] : Path.Combine(AppContext.BaseDirectory, "sso-data.json");
var server = new SsoAuthority.SsoAuthorityServer(SsoAuthority.SsoData.Load(dataFile));
server.Start(port);
Console.WriteLine($"SsoAuthority listening on {server.Authority}");
var done = new ManualResetEventSlim();
Console.CancelKeyPress += (_, e) => { e.Cancel = true; done.Set(); };
_ = Task.Run(() => { if (Console.ReadLine() != null) done.Set(); }); // without a console it runs until stopped
done.Wait();
server.Stop();
