// Stand-in for SilverTweet.TwitterConnection, not the vendor's library. It makes no network call: a
// status update is recorded as a text file in the folder TWITTER_OUTBOX names (default: <temp>/Twitter).
using System;
using System.IO;

namespace SilverTweet.TwitterConnection
{
    public class AccessToken
    {
        public static AccessToken DeSerialiseAccessToken(string serialised) => string.IsNullOrEmpty(serialised) ? null : new AccessToken();
    }

    public static class AuthToken
    {
        public static AccessToken Parse(string text) => AccessToken.DeSerialiseAccessToken(text?.Trim());
    }

    public class Twitter
    {
        readonly AccessToken token;

        public Twitter(string consumerKey, string consumerSecret, AccessToken token) { this.token = token; }

        // Refuses an update without an access token, as the service would; the token itself is not written.
        public bool UpdateStatus(string status)
        {
            if (token == null || string.IsNullOrEmpty(status)) return false;
            var dir = Environment.GetEnvironmentVariable("TWITTER_OUTBOX") ?? Path.Combine(Path.GetTempPath(), "Twitter");
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".txt"), status);
            return true;
        }
    }
}
