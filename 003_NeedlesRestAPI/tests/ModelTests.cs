/*
 * Checks how the sign-in, proxy, groups and two-factor models read from and write to JSON through
 * Json.NET. Each test deserializes a literal string, checks the typed values, then serializes back
 * with JObject.FromObject to check the key names and the values written. Two sign-in status enums
 * with the same name live in different namespaces, so aliases keep them apart.
 */
using System;
using System.Linq;
using Needles.WebApi.Security;
using NeedlesRestAPI.Client;
using NeedlesRestAPI.Client.Models;
using NeedlesRestAPI.Models.Login;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Xunit;
using ClientStatus = NeedlesRestAPI.Client.SigninStatus;
using SecurityStatus = Needles.WebApi.Security.SigninStatus;

public class ModelTests
{
    [Fact]
    public void SigninAnswerReadsIntoTheStateAndWritesBackUnderTheSameKeys()
    {
        // The deadline is ISO 8601 with a "Z" suffix; Fragments is an array with one masked entry.
        var json = "{\"AccessToken\":\"t\",\"UserEmail\":\"a@b.c\",\"SigninRequest\":{\"Status\":\"TwoFactorRequired\",\"Message\":\"m\"," +
                   "\"Deadline\":\"2026-12-16T10:30:00Z\",\"Fragments\":[\"***0142\"]},\"ClientKey\":\"k\"}";
        var state = JsonConvert.DeserializeObject<AuthorizationStateModel>(json);
        Assert.Equal(SecurityStatus.TwoFactorRequired, state.SigninRequest.Status);
        // ToUniversalTime keeps the comparison true whatever DateTimeKind the reader gives the
        // parsed deadline.
        Assert.Equal(new DateTime(2026, 12, 16, 10, 30, 0, DateTimeKind.Utc), state.SigninRequest.Deadline.ToUniversalTime());
        Assert.Equal("***0142", state.SigninRequest.Fragments.Single());
        var written = JObject.FromObject(state);
        // The state writes back exactly these four keys, in this order.
        Assert.Equal(new[] { "AccessToken", "UserEmail", "SigninRequest", "ClientKey" }, written.Properties().Select(p => p.Name));
        Assert.Equal("TwoFactorRequired", (string)written["SigninRequest"]["Status"]);
    }

    [Fact]
    public void StatusesGoBothWaysByNameAndOnlyTheClientKnowsFailed()
    {
        foreach (var name in new[] { "OK", "PasswordReset", "TwoFactorRequired" })
        {
            var json = "{\"Status\":\"" + name + "\"}";
            // Both status types must read a name and write the same name back, so each serializes
            // as a string rather than a number.
            Assert.Equal(name, JObject.FromObject(JsonConvert.DeserializeObject<SigninRequestModel>(json))["Status"].ToString());
            Assert.Equal(name, JObject.FromObject(JsonConvert.DeserializeObject<SigninRequest>(json))["Status"].ToString());
        }
        Assert.Equal(ClientStatus.Failed, JsonConvert.DeserializeObject<SigninRequest>("{\"Status\":\"Failed\"}").Status);
        Assert.Equal("\"Failed\"", JsonConvert.SerializeObject(ClientStatus.Failed));
        // Only the client enum has Failed; reading it into the security model throws.
        Assert.Throws<JsonSerializationException>(() => JsonConvert.DeserializeObject<SigninRequestModel>("{\"Status\":\"Failed\"}"));
    }

    [Fact]
    public void ProxyMetaAlwaysWritesItsFixedPortHttpsAndVersion()
    {
        var meta = JsonConvert.DeserializeObject<ProxyMeta>(
            "{\"message\":\"ok\",\"status\":1,\"ip_address\":\"10.0.0.5\",\"port\":80,\"is_https\":false,\"web_service_version\":\"4.0\"}");
        Assert.Equal("10.0.0.5", meta.ip_address);
        var written = JObject.FromObject(meta);
        // Port 443, https and version "5.0" are written whatever was read (80, false, "4.0"),
        // while status keeps the value read.
        Assert.Equal(443, (int)written["port"]);
        Assert.True((bool)written["is_https"]);
        Assert.Equal("5.0", (string)written["web_service_version"]);
        Assert.Equal(1, (int)written["status"]);
    }

    [Fact]
    public void GroupsUseThePropertyNamesAsKeysAndReadThemInAnyCase()
    {
        // Json.NET matches keys to properties ignoring case when no exact match exists, so "case"
        // and "USERTAB10" fill Case and UserTab10.
        var groups = JsonConvert.DeserializeObject<GroupsModel_Groups>("{\"case\":\"Matter\",\"USERTAB10\":\"Tab 10\",\"Staff\":\"Team\"}");
        Assert.Equal("Matter", groups.Case);
        Assert.Equal("Tab 10", groups.UserTab10);
        Assert.Null(groups.Party);
        var written = JObject.FromObject(groups);
        Assert.Equal(typeof(GroupsModel_Groups).GetProperties().Select(p => p.Name), written.Properties().Select(p => p.Name));
        // A group that was never read is written as an explicit null, not left out.
        Assert.Equal(JTokenType.Null, written["Party"].Type);
        Assert.Equal("Team", (string)written["Staff"]);
    }

    [Fact]
    public void TwoFactorMessagesWriteTheirOwnNames()
    {
        var request = JObject.FromObject(new TwoFactorRequest { Token = "t", Fragment = "***0142" });
        Assert.Equal(new[] { "Token", "FirmId", "Fragment" }, request.Properties().Select(p => p.Name));
        // FirmId is written even though it was not set, holding Guid.Empty.
        Assert.Equal(Guid.Empty, (Guid)request["FirmId"]);
        var verification = JsonConvert.DeserializeObject<TwoFactorVerification>("{\"Otp\":\"123456\",\"Otp30\":true,\"IntegrationId\":null}");
        Assert.True(verification.Otp30);
        Assert.Null(verification.IntegrationId);
    }
}
