// Stand-in for a MongoDB server: start it with `dotnet run --project stubs/MongoServer [port]`
// (default 27017); it listens on 127.0.0.1 until Enter or Ctrl+C.
var port = args.Length > 0 ? int.Parse(args[0]) : 27017;
var server = new MongoServer.InMemoryMongoServer();
server.Start(port);
Console.WriteLine($"MongoServer listening on 127.0.0.1:{server.Port}");
var done = new ManualResetEventSlim();
Console.CancelKeyPress += (_, e) => { e.Cancel = true; done.Set(); };
_ = Task.Run(() => { if (Console.ReadLine() != null) done.Set(); }); // without a console it runs until stopped
done.Wait();
server.Stop();
