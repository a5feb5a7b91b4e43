/*
 * Tests ASLog against the local Loggly receiver, which appends one JSON line per posted event to
 * the file that LOGGLY_EVENTS names. ASLog keeps its settings and built configuration in static
 * members, so the constructor, which xUnit runs before each test, resets them, and Dispose removes
 * the registry keys that tests create under HKLM. Sent brackets a logging action with two reads of
 * the events file and returns only the lines added in between. Parallel runs are disabled because
 * all tests share that static state, the registry keys and the single events file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Loggly.Config;
using Microsoft.Win32;
using Newtonsoft.Json.Linq;
using TelmeDor;
using TelmeDor.Tags;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

// These send to the Loggly receiver stand-in, which records each event in the file that
// LOGGLY_EVENTS names; .ci/run starts it.
public class ASLogTests : IDisposable
{
    static readonly string Platform = Environment.OSVersion.Platform.ToString();
    static readonly string OSVersion = Environment.OSVersion.VersionString;
    /// <summary>
    /// Tests create keys under this path to drive the .NET version tag; writing under HKLM needs a
    /// process with rights to that hive.
    /// </summary>
    const string NDP = @"SOFTWARE\Microsoft\NET Framework Setup";

    public ASLogTests()
    {
        ASLog.HostName = "localhost";
        ASLog.APPToken = "test-token";
        ASLog.AppName = "Desk";
        ASLog.AppVersion = "2.1";
        ASLog.FirmName = "Acme";
        ASLog.SybaseVersion = "16";
        ASLog.IsEnabled = true;
        // Clearing Instance makes the next read or Initialize build a fresh configuration from the
        // settings above rather than reuse the previous test's tags.
        ASLog.isInitialized = false;
        ASLog.Instance = null;
    }

    public void Dispose()
    {
        // With false as the second argument, a key that the test never created is skipped instead
        // of throwing.
        Registry.LocalMachine.DeleteSubKeyTree(NDP, false);
        Registry.LocalMachine.DeleteSubKeyTree(@"Software\Microsoft\InetStp", false);
    }

    static List<JObject> Sent(Action log)
    {
        var file = Environment.GetEnvironmentVariable("LOGGLY_EVENTS");
        Assert.False(string.IsNullOrEmpty(file), "LOGGLY_EVENTS names the Loggly receiver's events file");
        // Counting the lines first lets Skip(before) return just the events this action produced.
        // The receiver appends the line before it answers, and the upload waits for that answer,
        // so the line is already there when log() returns. A missing file counts as zero lines,
        // and if nothing arrives the result is empty.
        int before = File.Exists(file) ? File.ReadAllLines(file).Length : 0;
        log();
        return File.Exists(file) ? File.ReadAllLines(file).Skip(before).Select(JObject.Parse).ToList() : new List<JObject>();
    }

    static string[] Tags() => ASLog.Instance.TagConfig.Tags.Select(t => t.InputValue).ToArray();

    [Fact]
    public void WindowsAppSendsItsTagsToTheConfiguredHost()
    {
        // The test expects this Release value to give the ".NET Framework Version: 4.8 or later "
        // tag, trailing space included.
        Registry.LocalMachine.CreateSubKey(NDP + @"\NDP\v4\Full").SetValue("Release", 528049);
        ASLog.Initialize(AppType.Windows);
        var sent = Sent(() => ASLog.Info("hello", new Version(1, 2))).Single();
        Assert.Equal("test-token", (string)sent["token"]);
        // Windows tags come in this order: application, client, platform, OS version, .NET
        // version, then Sybase version.
        Assert.Equal(new[] { "Application-Desk_2.1", "Client-Acme", Platform, OSVersion, ".NET Framework Version: 4.8 or later ", "Sybase Version- 16" },
            sent["tags"].ToObject<string[]>());
        Assert.Equal("INFO", (string)sent["event"]["Level"]);
        Assert.Equal("hello", (string)sent["event"]["Message"]);
        Assert.Equal(2, (int)sent["event"]["Version"]["Minor"]);
    }

    [Fact]
    public void WindowsAppFallsBackToTheFixedNameAndAnEmptyClient()
    {
        ASLog.AppVersion = null;
        ASLog.FirmName = null;
        ASLog.Initialize(AppType.Windows);
        // A null AppVersion gives the fixed application name, a null FirmName still gives a
        // "Client-" tag, and with no NDP key written the .NET tag is empty.
        Assert.Equal(new[] { "Application-Needles_5.0.0.0", "Client-", Platform, OSVersion, "", "Sybase Version- 16" }, Tags());
    }

    [Fact]
    public void WebAppAddsTheIISVersionAndOnlyTheNamesItHas()
    {
        ASLog.Initialize(AppType.Web);
        // A web app puts the IIS version where a Windows app has the Sybase version; with no
        // InetStp key it reads "0.0".
        Assert.Equal(new[] { "Application-Desk_2.1", "Client-Acme", Platform, OSVersion, "", "IIS Version-0.0" }, Tags());
        ASLog.AppName = "";
        ASLog.FirmName = "";
        ASLog.Initialize(AppType.Web);
        Assert.Equal(new[] { Platform, OSVersion, "", "IIS Version-0.0" }, Tags());
    }

    [Fact]
    public void OtherAppTypesGetOnlyTheMachineTags()
    {
        // The cast value 2 is expected to get only the platform, OS and .NET tags.
        ASLog.Initialize((AppType)2);
        Assert.Equal(new[] { Platform, OSVersion, "" }, Tags());
    }

    [Fact]
    public void InstanceIsBuiltOnFirstReadForTheCurrentAppType()
    {
        ASLog.AppType = AppType.Web;
        // Reading Instance without Initialize builds the tags for the AppType set just before.
        Assert.Equal("IIS Version-0.0", ASLog.Instance.TagConfig.Tags.Last().InputValue);
        Assert.Same(ASLog.Instance, LogglyConfig.Instance);
        // Building the instance on read leaves isInitialized false.
        Assert.False(ASLog.isInitialized);
    }

    [Fact]
    public void ErrorsAreSentWhenNotInitializedThenTheLoggerIsReset()
    {
        ASLog.IsEnabled = false;
        var sent = Sent(() =>
        {
            // Each of the four Error overloads is sent even though IsEnabled is false and
            // Initialize was never called.
            ASLog.Error(new InvalidOperationException("boom"));
            ASLog.Error("with object", new Version(3, 4));
            ASLog.Error("with exception", new ArgumentException("bad"));
            ASLog.Error("no object");
        });
        Assert.Equal(new[] { "boom", "with object", "with exception", "no object" }, sent.Select(e => (string)e["event"]["Message"]));
        Assert.All(sent, e => Assert.Equal("ERROR", (string)e["event"]["Level"]));
        Assert.Equal("boom", (string)sent[0]["event"]["Exception"]["Message"]);
        Assert.Equal(3, (int)sent[1]["event"]["Version"]["Major"]);
        Assert.Equal("bad", (string)sent[2]["event"]["Exception"]["Message"]);
        // An error without an object or exception carries only the Level and Message keys.
        Assert.Equal(new[] { "Level", "Message" }, ((JObject)sent[3]["event"]).Properties().Select(p => p.Name));
        // After these sends the logger is back to disabled and uninitialized, so the Info call
        // below sends nothing.
        Assert.False(ASLog.IsEnabled);
        Assert.False(ASLog.isInitialized);
        Assert.Empty(Sent(() => ASLog.Info("dropped")));
    }

    [Fact]
    public void ErrorsBeforeInitializeKeepTheCallersSettingAndAddNoTags()
    {
        ASLog.Error(new InvalidOperationException("first"));
        ASLog.Error("second", new Version(1, 0));
        ASLog.Error("third", new ArgumentException("bad"));
        Assert.True(ASLog.IsEnabled);
        ASLog.Initialize();
        // Errors sent before Initialize add no tags of their own: the first later event has the
        // six tags that Initialize builds.
        Assert.Equal(6, Sent(() => ASLog.Info("after")).Single()["tags"].Count());
    }

    [Fact]
    public void ErrorsOfAnInitializedLoggerKeepItInitialized()
    {
        ASLog.Initialize();
        var sent = Sent(() => ASLog.Error("initialized", new Version(1, 0)));
        Assert.Equal("initialized", (string)sent.Single()["event"]["Message"]);
        // An Error on an initialized logger leaves it initialized, so Debug still sends.
        Assert.True(ASLog.isInitialized);
        Assert.Single(Sent(() => ASLog.Debug("kept")));
    }

    [Fact]
    public void InfoAndDebugNeedBothInitializeAndIsEnabled()
    {
        ASLog.Initialize();
        Assert.Equal(new[] { "INFO", "DEBUG" }, Sent(() => { ASLog.Info("i"); ASLog.Debug("d"); }).Select(e => (string)e["event"]["Level"]));
        ASLog.IsEnabled = false;
        Assert.Empty(Sent(() => { ASLog.Info("i"); ASLog.Debug("d"); }));
        ASLog.IsEnabled = true;
        // Either flag alone is enough to stop Info and Debug.
        ASLog.isInitialized = false;
        Assert.Empty(Sent(() => { ASLog.Info("i"); ASLog.Debug("d"); }));
    }

    [Fact]
    public void NETVersionComesFromReleaseBeforeTheOlderKeys()
    {
        var ndp = Registry.LocalMachine.CreateSubKey(NDP + @"\NDP");
        var old = ndp.CreateSubKey("v2.0.50727");
        old.SetValue("Version", "2.0.50727.4927");
        // With only the old version key present, the tag is the key name, a dash, then its Version
        // value.
        Assert.Equal("v2.0.50727-2.0.50727.4927", new NETVersionTag().InputValue);
        old.SetValue("Install", "1");
        old.SetValue("SP", "2");
        // Install set to "1" appends a dash and the SP value: "...4927" becomes "...4927-2".
        Assert.Equal("v2.0.50727-2.0.50727.4927-2", new NETVersionTag().InputValue);
        ndp.CreateSubKey(@"v4\Full").SetValue("Release", 394802);
        // Once a v4\Full Release exists it wins over the older key.
        Assert.Equal(".NET Framework Version: 4.6.2 ", new NETVersionTag().InputValue);
        // CreateSubKey opens the existing key here, so this overwrites Release.
        ndp.CreateSubKey(@"v4\Full").SetValue("Release", 528040);
        Assert.Equal(".NET Framework Version: 4.8 or later ", new NETVersionTag().InputValue);
    }

    [Fact]
    public void IISVersionIsZeroWithoutIISAndEmptyOnABadValue()
    {
        Assert.Equal("IIS Version-0.0", new IISVersionTag().InputValue);
        var iis = Registry.LocalMachine.CreateSubKey(@"Software\Microsoft\InetStp");
        iis.SetValue("MajorVersion", 10);
        iis.SetValue("MinorVersion", 0);
        Assert.Equal("IIS Version-10.0", new IISVersionTag().InputValue);
        iis.SetValue("MinorVersion", "x");
        // A non-numeric MinorVersion leaves nothing after the dash, not "10." or "0.0".
        Assert.Equal("IIS Version-", new IISVersionTag().InputValue);
    }
}
