using System;
using Syvafen.Fenix.LicenceGate;

// Does the legacy host's part for 068: creates the licence gate by its ProgId and hands it the encrypted
// licence record it keeps (first argument, or a made-up one) with the organisation IDs to check. The check
// stays in force: a record that cannot be verified with the vendor's key is refused, and so is every
// client and feature behind it.
static class Program
{
    static int Main(string[] args)
    {
        string record = args.Length > 0 ? args[0] : "QUJDREVGR0hJSktMTU5PUA==";
        var gate = (LicenceChecker)ComActivator.CreateObject("Syvafen.Fenix.LicenceGate.LicenceChecker");
        Console.WriteLine("Initialize(00012345): " + gate.Initialize(record, "00012345") + ", State " + gate.State);
        Console.WriteLine("NonSpecificInitialize(00012345;27074358): " + gate.NonSpecificInitialize(record, "00012345;27074358"));
        Console.WriteLine("IsClientLicensed(00012345): " + gate.IsClientLicensed("00012345"));
        Console.WriteLine("IsFeatureLicensed(00012345, UCT): " + gate.IsFeatureLicensed("00012345", "UCT"));
        Console.WriteLine("IsSubFeatureLicensed(1): " + gate.IsSubFeatureLicensed(1));
        Console.WriteLine("GetListICO: " + string.Join(",", gate.GetListICO() ?? new string[0]));
        return 0;
    }
}
