/*
 * Request and response shapes for the REST client. They cover staff-modification results, patch
 * operations, proxy authorization metadata, and the sign-in outcome used after two-factor
 * authorization.
 */
using System;
using System.Collections.Generic;

namespace NeedlesRestAPI.Client
{
    public class ModifyStaffResponse
    {
        public Guid Id { get; set; }
        public bool MaxLoginsExceeded { get; set; }
    }

    /// <summary>
    /// The lower-case property names become the JSON keys as written. Because value is a string,
    /// each operation can carry only string values.
    /// </summary>
    class PatchRequestModel
    {
        public string op { get; set; }
        public string path { get; set; }
        public string value { get; set; }
    }

    /// <summary>
    /// Metadata fields for a proxy authorization request
    /// </summary>
    public class ProxyMeta
    {
        public string message { get; set; }
        public int status { get; set; }
        public string ip_address { get; set; }
        public Guid firmId { get; set; }
        /// <summary>
        /// These three members are get-only constants. Every serialized ProxyMeta therefore carries
        /// port 443, is_https true and version "5.0", whatever the caller sets.
        /// </summary>
        public int port => 443;
        public bool is_https => true;
        public string web_service_version => "5.0";
    }

    /// <summary>
    /// For post-authorization with Two-Factor
    /// </summary>
    public class SigninRequest
    {
        /// <summary>
        /// This uses the Client SigninStatus, which is serialized by name. A JSON value such as
        /// "Failed" therefore maps to its member.
        /// </summary>
        public SigninStatus Status { get; set; }
        public string Message { get; set; }
        public DateTime Deadline { get; set; }
        public List<string> Fragments { get; set; }
    }
}
