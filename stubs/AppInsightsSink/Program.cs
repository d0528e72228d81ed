// Stand-in Application Insights ingestion endpoint: `dotnet run --project stubs/AppInsightsSink [port]`
// (default 5200); prints each telemetry item it receives until Enter or Ctrl+C.
var port = args.Length > 0 ? int.Parse(args[0]) : 5200;
var sink = new AppInsightsSink.AppInsightsSinkServer();
sink.Start(port);
Console.WriteLine($"AppInsightsSink listening on {sink.Url} (IngestionEndpoint {sink.Url}/api/)");
var done = new ManualResetEventSlim();
Console.CancelKeyPress += (_, e) => { e.Cancel = true; done.Set(); };
_ = Task.Run(() => { if (Console.ReadLine() != null) done.Set(); }); // without a console it runs until stopped
_ = Task.Run(async () =>
{
    while (!done.IsSet)
    {
        while (sink.Items.TryDequeue(out var item)) Console.WriteLine(item.GetRawText());
        await Task.Delay(500);
    }
});
done.Wait();
sink.Stop();
