/*
 * Data shapes for sign-in state. AuthorizationStateModel pairs an access token, user email and
 * client key with a nested SigninRequestModel that carries the outcome status, message, deadline
 * and fragment list.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Needles.WebApi.Security
{
    public class AuthorizationStateModel
    {
        public string AccessToken { get; set; }
        public string UserEmail { get; set; }
        public SigninRequestModel SigninRequest { get; set; }
        public string ClientKey { get; set; }
    }

    /// <summary>
    /// StringEnumConverter writes and reads the member name, so TwoFactorRequired travels in JSON
    /// as "TwoFactorRequired" rather than 2.
    /// </summary>
    [JsonConverter(typeof(StringEnumConverter))]
    public enum SigninStatus 
    {
        OK,
        PasswordReset,
        TwoFactorRequired
    }

    public class SigninRequestModel
    {
        public SigninStatus Status { get; set; }
        public string Message { get; set; }
        public DateTime Deadline { get; set; }
        public List<string> Fragments { get; set; }
    }
}
