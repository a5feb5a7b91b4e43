/*
 * Payloads for the two-factor login steps: the contact mobile number, a request naming a fragment,
 * and the one-time-password verification. Each payload carries a token and a firm id.
 */
using System;

namespace NeedlesRestAPI.Models.Login
{
    public class TwoFactorContact
    {
        public string Token { get; set; }
        public Guid FirmId { get; set; }
        public string Mobile { get; set; }
    }

    public class TwoFactorRequest
    {
        public string Token { get; set; }
        /// <summary>
        /// Guid.Empty is already the default value of a Guid, so an unset FirmId reads as all
        /// zeros.
        /// </summary>
        public Guid FirmId { get; set; } = Guid.Empty;
        public string Fragment { get; set; }
    }

    public class TwoFactorVerification
    {
        public string Token { get; set; }
        public Guid FirmId { get; set; }
        public string Otp { get; set; }
        public bool Otp30 { get; set; }
        /// <summary>
        /// Being nullable, this property can be omitted and read as null, which stays distinct from
        /// Guid.Empty.
        /// </summary>
        public Guid? IntegrationId { get; set; }
    }
}
