using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace NeedlesRestAPI.Client
{
    /// <summary>
    /// Used for the verification of a sign-in
    /// </summary>
    [JsonConverter(typeof(StringEnumConverter))]
    public enum SigninStatus
    {
        OK,
        PasswordReset,
        TwoFactorRequired,
        /// <summary>
        /// Added after the shared members; as text it reads "Failed", and the Security enum has no
        /// such member.
        /// </summary>
        Failed
    }
}
