/*
 * Links two sides through named pipes inside one test. Each side has a NamedPipeClient that
 * answers incoming text through its RetrivePipeCommand handler, and a NamedPipeServer that sends
 * to the other side's client. A pipe is addressed by an application code and a letter, and a
 * server reaches the client created with the same pair.
 */
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using Syvafen.Fenix.NamedPipesLibrary.Models;
using Xunit;

// The app's side as 014/079 set it up; the test plays the launcher with the same library, its
// client on the app's "S" pipe and its server on the app's "M" pipe.
public class NamedPipesTests
{
    [Fact]
    public async Task AppAndLauncherExchangeCommandsWithAnswers()
    {
        var heard = new List<string>();
        var launcherClient = new NamedPipeClient();
        // Each heard text is added to the list under a lock on it; MDIForm_Load is answered
        // Success and anything else OK.
        launcherClient.RetrivePipeCommand += text => { lock (heard) heard.Add(text); return text == "MDIForm_Load" ? "Success" : "OK"; };
        launcherClient.CreateClientIn("IRE", "S", -1);
        var launcherServer = new NamedPipeServer();
        launcherServer.SetName("IRE", "M", -1);

        var appClient = new NamedPipeClient();
        appClient.RetrivePipeCommand += text => text == "MDIForm_Unload" ? "Error" : "OK - z klienta";
        appClient.CreateClientIn("IRE", "M", -1);
        var appServer = new NamedPipeServer();
        appServer.SetName("IRE", "S", -1);

        Assert.Equal("Success", await appServer.SendWithResponse("MDIForm_Load"));
        // SendNamedValue reaches the handler as name=value, as the final list shows; neither this
        // send nor SendWithResponseCommand is awaited.
        appServer.SendNamedValue("MainWindowTitle", "IRE - Obec");
        appServer.SendWithResponseCommand("MDIForm_Unload");
        // This goes the other way, from the launcher's server to the app's client, whose handler
        // gives this answer.
        Assert.Equal("OK - z klienta", await launcherServer.SendWithResponse("Zprava"));
        // The awaited konec round trip comes after the unawaited sends, and heard must list all
        // four texts in send order.
        Assert.Equal("OK", await appServer.SendWithResponse("konec"));
        Assert.Equal(new[] { "MDIForm_Load", "MainWindowTitle=IRE - Obec", "MDIForm_Unload", "konec" }, heard);
        appClient.CancelClientPipe(true);
        launcherClient.CancelClientPipe(true);
    }

    [Fact]
    public async Task CancelledClientPipeAnswersNoMore()
    {
        var appClient = new NamedPipeClient();
        appClient.RetrivePipeCommand += text => "OK - z klienta";
        appClient.CreateClientIn("OOU", "M", -1);
        var launcherServer = new NamedPipeServer();
        launcherServer.SetName("OOU", "M", -1);
        Assert.Equal("OK - z klienta", await launcherServer.SendWithResponse("Zprava"));

        appClient.CancelClientPipe(true);
        // Once the only client on OOU/M is cancelled, a further send fails with an IOException or
        // a type derived from it.
        await Assert.ThrowsAnyAsync<IOException>(() => launcherServer.SendWithResponse("Zprava"));
    }
}
