using System;
using System.IO;
using Needles.WebApi.Security;
using NeedlesRestAPI.Client.Models;
using NeedlesRestAPI.Models.Login;
using Newtonsoft.Json;

// Reads a sign-in answer and a groups answer of the service, prints what it read, and writes the
// two-factor request (or, given a one-time password, the verification) that follows from them:
//   NeedlesRestAPIExample <sign-in answer .json> <groups answer .json> [one-time password]
class Program
{
    static void Main(string[] args)
    {
        var state = JsonConvert.DeserializeObject<AuthorizationStateModel>(File.ReadAllText(args[0]));
        var groups = JsonConvert.DeserializeObject<GroupsModel_Groups>(File.ReadAllText(args[1]));
        var signin = state.SigninRequest;

        Console.WriteLine("User {0}: {1} ({2}), deadline {3:u}", state.UserEmail, signin.Status, signin.Message, signin.Deadline);
        Console.WriteLine("Groups: case '{0}', party '{1}', staff '{2}', provider '{3}'", groups.Case, groups.Party, groups.Staff, groups.Provider);

        if (signin.Status != SigninStatus.TwoFactorRequired)
        {
            Console.WriteLine("No two-factor step is needed.");
        }
        else if (args.Length > 2)
        {
            var verification = new TwoFactorVerification { Token = state.AccessToken, Otp = args[2] };
            Console.WriteLine(JsonConvert.SerializeObject(verification, Formatting.Indented));
        }
        else
        {
            var request = new TwoFactorRequest { Token = state.AccessToken, Fragment = signin.Fragments[0] };
            Console.WriteLine(JsonConvert.SerializeObject(request, Formatting.Indented));
        }
    }
}
