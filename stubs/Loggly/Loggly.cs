// Stand-in for the Loggly C# client library (namespaces Loggly and Loggly.Config), which no
// registry here serves. Only the members that ASLog and its tags call are here. When the
// configuration is enabled, LogglyClient.Log posts the event's data as JSON to
// https://EndpointHostname:EndpointPort/inputs/CustomerToken/tag/<tags>, the tags being each
// tag's InputValue, URL-encoded and comma-separated; when it is disabled nothing is sent.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Loggly.Config;
using Newtonsoft.Json;

namespace Loggly.Config
{
    public enum LogTransport
    {
        Https
    }

    public class TransportConfiguration
    {
        public string EndpointHostname { get; set; }
        public int EndpointPort { get; set; }
        public LogTransport LogTransport { get; set; }
    }

    public class TagConfiguration
    {
        public List<ComplexTag> Tags { get; } = new List<ComplexTag>();
    }

    public interface ILogglyConfig
    {
        bool IsEnabled { get; set; }
        string CustomerToken { get; set; }
        string ApplicationName { get; set; }
        TransportConfiguration Transport { get; }
        TagConfiguration TagConfig { get; }
    }

    public class LogglyConfig : ILogglyConfig
    {
        public static ILogglyConfig Instance { get; } = new LogglyConfig();
        public bool IsEnabled { get; set; }
        public string CustomerToken { get; set; }
        public string ApplicationName { get; set; }
        public TransportConfiguration Transport { get; } = new TransportConfiguration();
        public TagConfiguration TagConfig { get; } = new TagConfiguration();
    }
}

namespace Loggly
{
    public abstract class ComplexTag
    {
        public string Formatter { get; set; }
        public abstract string InputValue { get; }
    }

    /// <summary>
    /// Emits the text its Formatter holds.
    /// </summary>
    public class ApplicationNameTag : ComplexTag
    {
        public override string InputValue => Formatter;
    }

    public class LogglyEvent
    {
        public Dictionary<string, object> Data { get; } = new Dictionary<string, object>();
    }

    public interface ILogglyClient
    {
        void Log(LogglyEvent logglyEvent);
    }

    public class LogglyClient : ILogglyClient
    {
        public void Log(LogglyEvent logglyEvent)
        {
            var config = LogglyConfig.Instance;
            if (!config.IsEnabled)
            {
                return;
            }
            var tags = string.Join(",", config.TagConfig.Tags.Select(t => Uri.EscapeDataString(t.InputValue ?? "")));
            var url = string.Format("https://{0}:{1}/inputs/{2}/tag/{3}", config.Transport.EndpointHostname,
                config.Transport.EndpointPort, Uri.EscapeDataString(config.CustomerToken ?? ""), tags);
            try
            {
                using (var web = new WebClient())
                {
                    web.Headers[HttpRequestHeader.ContentType] = "application/json";
                    web.UploadString(url, JsonConvert.SerializeObject(logglyEvent.Data));
                }
            }
            catch (WebException ex)
            {
                // As with the real client, a failed send is reported, not thrown at the caller.
                Console.Error.WriteLine("Loggly: " + ex.Message);
            }
        }
    }
}
