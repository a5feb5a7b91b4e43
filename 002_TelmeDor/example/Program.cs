using System;
using TelmeDor;

// Logs an error, an info and a debug event through ASLog to the Loggly host on this machine:
//   TelmeDorExample [token] [app name] [app version] [firm]
class Program
{
    static void Main(string[] args)
    {
        ASLog.HostName = "localhost";
        ASLog.APPToken = args.Length > 0 ? args[0] : "example-token";
        ASLog.AppName = args.Length > 1 ? args[1] : "Desk";
        ASLog.AppVersion = args.Length > 2 ? args[2] : "2.1";
        ASLog.FirmName = args.Length > 3 ? args[3] : "Smith & Jones";
        ASLog.IsEnabled = true;
        ASLog.Initialize(AppType.Windows);
        try
        {
            throw new InvalidOperationException("Example failure");
        }
        catch (Exception ex)
        {
            ASLog.Error(ex);
        }
        ASLog.Info("Example info", new Version(1, 2));
        ASLog.Debug("Example debug");
        Console.WriteLine("Sent to https://{0}:443/inputs/{1}/tag/ with the tags:", ASLog.HostName, ASLog.APPToken);
        foreach (var tag in ASLog.Instance.TagConfig.Tags)
        {
            Console.WriteLine("  " + tag.InputValue);
        }
    }
}
