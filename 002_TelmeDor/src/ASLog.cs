/*
 * Sends log events to Loggly through one static facade. GetlogglyConfiguration copies the static
 * settings into the library's shared LogglyConfig and rebuilds its tags for the application type.
 * Those settings are the enabled flag, token, host, application name and version, and firm name.
 * Initialize runs it and marks the facade initialized, and the settings are read only at that
 * moment, so they must be set first. Each Error overload hands its event to a client even when
 * uninitialized: it briefly enables and initializes, then restores both flags. Info and Debug log
 * only when the facade is both initialized and enabled.
 */
using Loggly;
using Loggly.Config;
using System;
using System.ComponentModel;
using TelmeDor.Tags;

namespace TelmeDor
{
    /// <summary>
    /// Chooses which tag set GetlogglyConfiguration builds. A value cast from any number other than
    /// 0 or 1 falls to its last branch, which adds only the machine, OS and .NET tags.
    /// </summary>
    public enum AppType
    {
        [Description("Windows Application")]
        Windows = 0,
        [Description("Web Application")]
        Web = 1
    }
    public static class ASLog
    {
        #region Private Members
        /// <summary>
        /// Holds the configuration last built or assigned through Instance; GetlogglyConfiguration
        /// points it at LogglyConfig.Instance.
        /// </summary>
        private static ILogglyConfig _config = null;
        /// <summary>
        /// Guards only the lazy build inside the Instance getter.
        /// </summary>
        private static object mLock = new object();
        /// <summary>
        /// Set by Initialize. Error uses it to choose between the current settings and a one-off
        /// initialization, and Info and Debug require it.
        /// </summary>
        public static bool isInitialized = false;
        /// <summary>
        /// Fallback host, restored by the HostName getter whenever the stored value is null or
        /// blank.
        /// </summary>
        private static string _hostname = "logs-01.loggly.com";
        /// <summary>
        /// Fallback token, restored by the APPToken getter whenever the stored value is null or
        /// blank.
        /// </summary>
        private static string _appToken = "YOUR-LOGGLY-CUSTOMER-TOKEN";
        /// <summary>
        /// Copied into the Loggly configuration only when it is built, so a later change needs
        /// another Initialize to reach the library. Info and Debug also check it directly.
        /// </summary>
        private static bool _isEnabled = false;
        #endregion

        #region Public Members
        /// <summary>
        /// Set Application Name
        /// </summary>
        public static string AppName { set; get; }
        /// <summary>
        /// Sybase Version
        /// </summary>
        public static string SybaseVersion { set; get; }
        /// <summary>
        /// Set Application Version
        /// </summary>
        public static string AppVersion { set; get; }
        /// <summary>
        /// Firm Name
        /// </summary>
        public static string FirmName { set; get; }
        /// <summary>
        /// Set Application Type
        /// </summary>
        public static AppType AppType { get; set; }
        /// <summary>
        /// Log is Enabled or not
        /// </summary>
        public static bool IsEnabled { get { return _isEnabled; } set { _isEnabled = value; } }
        /// <summary>
        /// Set Loggly Host Name
        /// </summary>
        public static string HostName { get { if (string.IsNullOrWhiteSpace(_hostname)) { _hostname = "logs-01.loggly.com"; } return _hostname; } set { _hostname = value; } }
        /// <summary>
        /// Set Loggly App Token
        /// </summary>
        public static string APPToken { get { if (string.IsNullOrWhiteSpace(_appToken)) { _appToken = "YOUR-LOGGLY-CUSTOMER-TOKEN"; } return _appToken; } set { _appToken = value; } }
        /// <summary>
        /// Get Loggly Configuraion Settings
        /// </summary>
        /// <param name="AppType"></param>
        /// <param name="AppToken"></param>
        /// <returns></returns>
        private static ILogglyConfig GetlogglyConfiguration(AppType AppType, string AppToken = "")
        {
            // A blank argument falls back to APPToken, which in turn falls back to the default
            // when its own field is blank.
            if (string.IsNullOrWhiteSpace(AppToken))
            {
                AppToken = APPToken;
            }
            // Each call overwrites fields of the same library configuration object rather than
            // creating a new one.
            _config = LogglyConfig.Instance;
            _config.IsEnabled = IsEnabled;
            _config.CustomerToken = AppToken;
            // AppName "Billing" and AppVersion "2.1" give "Billing_2.1". If either is null or
            // empty the name is empty, which the Web branch then skips.
            _config.ApplicationName = !string.IsNullOrEmpty(AppName) && !string.IsNullOrEmpty(AppVersion) ? string.Format("{0}_{1}", AppName, AppVersion) : "";
            _config.Transport.EndpointHostname = HostName;
            // Port 443 matches the HTTPS transport set next.
            _config.Transport.EndpointPort = 443;
            _config.Transport.LogTransport = LogTransport.Https;
            // The tags are rebuilt on each call, so repeated calls don't add them twice.
            _config.TagConfig.Tags.Clear();
            // Web: the application and client tags are added only when their values are non-empty,
            // and this is the only branch that adds the IIS version tag.
            if (AppType == AppType.Web)
            {
                if (!string.IsNullOrEmpty(_config.ApplicationName))
                {
                    var tag = new ApplicationNameTag();
                    tag.Formatter = "Application-" + _config.ApplicationName;
                    _config.TagConfig.Tags.Add(tag);
                }
                if (!string.IsNullOrEmpty(FirmName))
                {
                    var firmtag = new Tags.ClientNameTag();
                    firmtag.Formatter = "Client-" + FirmName;
                    _config.TagConfig.Tags.Add(firmtag);
                }
                var opsystemplatformtag = new OperatingSystemPlatformTag();
                opsystemplatformtag.Formatter = "Machine Name-" + System.Environment.MachineName;
                _config.TagConfig.Tags.Add(opsystemplatformtag);
                var opsystemtag = new OperatingSystemVersionTag();
                opsystemtag.Formatter = "OS Version-" + System.Environment.OSVersion.VersionString;
                _config.TagConfig.Tags.Add(opsystemtag);
                var netversiontag = new Tags.NETVersionTag();
                _config.TagConfig.Tags.Add(netversiontag);
                var iisversiontag = new Tags.IISVersionTag();
                _config.TagConfig.Tags.Add(iisversiontag);
            }
            else if (AppType == AppType.Windows)
            {
                var tag = new ApplicationNameTag();
                // Windows: a blank application name is replaced by a fixed default name, so this
                // tag is always present.
                tag.Formatter = "Application-" + (!string.IsNullOrWhiteSpace(_config.ApplicationName) ? _config.ApplicationName : "Needles_5.0.0.0");
                _config.TagConfig.Tags.Add(tag);

                var firmtag = new Tags.ClientNameTag();
                // Added even when FirmName is null or empty, giving just "Client-", unlike the Web
                // branch.
                firmtag.Formatter = "Client-" + FirmName;
                _config.TagConfig.Tags.Add(firmtag);

                var opsystemplatformtag = new OperatingSystemPlatformTag();
                opsystemplatformtag.Formatter = "Machine Name-" + System.Environment.MachineName;
                _config.TagConfig.Tags.Add(opsystemplatformtag);

                var opsystemtag = new OperatingSystemVersionTag();
                opsystemtag.Formatter = "OS Version-" + System.Environment.OSVersion.VersionString;
                _config.TagConfig.Tags.Add(opsystemtag);

                var netversiontag = new Tags.NETVersionTag();
                _config.TagConfig.Tags.Add(netversiontag);

                var sybasetag = new Tags.SybaseVersionTag();
                // Unlike the other prefixes, this one has a space after the hyphen. A null
                // SybaseVersion leaves only the prefix.
                sybasetag.Formatter = "Sybase Version- " + SybaseVersion;
                _config.TagConfig.Tags.Add(sybasetag);
            }
            else
            {
                // Fallback for any other AppType value: only machine name, OS version and .NET
                // version tags.
                var opsystemplatformtag = new OperatingSystemPlatformTag();
                opsystemplatformtag.Formatter = "Machine Name-" + System.Environment.MachineName;
                _config.TagConfig.Tags.Add(opsystemplatformtag);
                var opsystemtag = new OperatingSystemVersionTag();
                opsystemtag.Formatter = "OS Version-" + System.Environment.OSVersion.VersionString;
                _config.TagConfig.Tags.Add(opsystemtag);
                var netversiontag = new Tags.NETVersionTag();
                _config.TagConfig.Tags.Add(netversiontag);
            }
            return _config;
        }
        /// <summary>
        /// Initailize Log Provider
        /// </summary>
        public static void Initialize(AppType type = AppType.Windows)
        {
            // Uses the given type, not the AppType property; with no argument it builds the
            // Windows tag set.
            GetlogglyConfiguration(type);
            isInitialized = true;
        }
        /// <summary>
        /// Instance Object
        /// </summary>
        public static ILogglyConfig Instance
        {
            get
            {
                // Double-checked lazy build using the AppType property. It does not set
                // isInitialized, so the logging methods still treat the facade as uninitialized
                // after it.
                if (_config == null)
                {
                    lock (mLock)
                    {
                        if (_config == null)
                        {
                            GetlogglyConfiguration(AppType);
                        }
                    }
                }
                return _config;
            }
            set
            {
                // The assigned object is replaced by LogglyConfig.Instance the next time the
                // configuration is built.
                _config = value;
            }
        }
        /// <summary>
        ///   Log Error
        /// </summary>
        /// <param name="ex"></param>
        public static void Error(Exception ex)
        {
            // A new client is created on every call.
            ILogglyClient client = new LogglyClient();
            // Already initialized: the event is logged with the current settings and IsEnabled is
            // left alone.
            if (isInitialized)
            {
                var data = new LogglyEvent();
                data.Data.Add("Level", "ERROR");
                // A null ex throws NullReferenceException here. Otherwise the message is stored
                // alongside the whole exception object.
                data.Data.Add("Message", ex.Message);
                data.Data.Add("Exception", ex);
                client.Log(data);
            }
            else
            {
                // IsEnabled must be set before Initialize, because the configuration copies it
                // into the Loggly settings at that point; the caller's value is kept to restore.
                bool wasEnabled = IsEnabled;
                IsEnabled = true;
                // Always builds the Windows tag set, whatever the AppType property holds.
                Initialize();
                var data = new LogglyEvent();
                data.Data.Add("Level", "ERROR");
                data.Data.Add("Message", ex.Message);
                data.Data.Add("Exception", ex);
                client.Log(data);
                // IsEnabled gets the caller's value back and isInitialized is reset, so a later
                // Info or Debug call is still dropped until Initialize is called.
                IsEnabled = wasEnabled;
                isInitialized = false;
            }
        }
        /// <summary>
        /// Log Error
        /// </summary>
        /// <param name="message"></param>
        /// <param name="obj"></param>
        public static void Error(string message, object obj = null)
        {
            ILogglyClient client = new LogglyClient();
            if (isInitialized)
            {
                var data = new LogglyEvent();
                data.Data.Add("Level", "ERROR");
                data.Data.Add("Message", message);
                if (obj != null)
                {
                    // Stored under the runtime type's simple name, e.g. a List<int> goes under
                    // "List`1".
                    data.Data.Add(obj.GetType().Name, obj);
                }
                client.Log(data);
            }
            else
            {
                // Same temporary enable, initialize and restore sequence as the exception
                // overload.
                bool wasEnabled = IsEnabled;
                IsEnabled = true;
                Initialize();
                var data = new LogglyEvent();
                data.Data.Add("Level", "ERROR");
                data.Data.Add("Message", message);
                if (obj != null)
                {
                    data.Data.Add(obj.GetType().Name, obj);
                }
                client.Log(data);
                IsEnabled = wasEnabled;
                isInitialized = false;
            }
        }
        /// <summary>
        /// Log Error
        /// </summary>
        /// <param name="message"></param>
        /// <param name="ex"></param>
        public static void Error(string message, Exception ex)
        {
            // Error("text", someException) binds here rather than to the object overload, because
            // Exception is the more specific parameter type. The caller's message replaces
            // ex.Message.
            ILogglyClient client = new LogglyClient();
            if (isInitialized)
            {
                var data = new LogglyEvent();
                data.Data.Add("Level", "ERROR");
                data.Data.Add("Message", message);
                data.Data.Add("Exception", ex);
                client.Log(data);
            }
            else
            {
                bool wasEnabled = IsEnabled;
                IsEnabled = true;
                Initialize();
                var data = new LogglyEvent();
                data.Data.Add("Level", "ERROR");
                data.Data.Add("Message", message);
                data.Data.Add("Exception", ex);
                client.Log(data);
                IsEnabled = wasEnabled;
                isInitialized = false;
            }
        }
        /// <summary>
        /// Log Info
        /// </summary>
        /// <param name="info"></param>
        /// <param name="obj"></param>
        public static void Info(string info, object obj = null)
        {
            ILogglyClient client = new LogglyClient();
            // Both flags are required. Otherwise the event is dropped silently, and unlike Error
            // there is no forced initialization.
            if (isInitialized && IsEnabled)
            {
                var data = new LogglyEvent();
                data.Data.Add("Level", "INFO");
                data.Data.Add("Message", info);
                if (obj != null)
                {
                    data.Data.Add(obj.GetType().Name, obj);
                }
                client.Log(data);
            }
        }
        /// <summary>
        /// Log Debug
        /// </summary>
        /// <param name="info"></param>
        /// <param name="obj"></param>
        public static void Debug(string info, object obj = null)
        {
            ILogglyClient client = new LogglyClient();
            // Same gating as Info; only the level differs.
            if (isInitialized && IsEnabled)
            {
                var data = new LogglyEvent();
                data.Data.Add("Level", "DEBUG");
                data.Data.Add("Message", info);
                if (obj != null)
                {
                    data.Data.Add(obj.GetType().Name, obj);
                }
                client.Log(data);
            }
        }
        #endregion
    }
}
