// Stand-in for System.DirectoryServices.AccountManagement.UserPrincipal (not Microsoft's code): there is no
// directory server here, so Current answers for the local account the program runs under, from /etc/passwd:
// its full name, no e-mail address, and a SID made of a machine domain drawn from the machine's name and the
// account's user id as the relative id.
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Principal;
using System.Text;

namespace System.DirectoryServices.AccountManagement
{
    public class UserPrincipal
    {
        public string DisplayName { get; private set; }
        public string EmailAddress { get; private set; }
        public SecurityIdentifier Sid { get; private set; }

        // The account's passwd line: name:password:uid:gid:full name,other fields:home:shell.
        public static UserPrincipal Current
        {
            get
            {
                string[] f = File.ReadLines("/etc/passwd").Select(l => l.Split(':')).First(p => p[0] == Environment.UserName);
                string fullName = f[4].Split(',')[0];
                byte[] h = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(Environment.MachineName));
                string domain = $"S-1-5-21-{BitConverter.ToUInt32(h, 0)}-{BitConverter.ToUInt32(h, 4)}-{BitConverter.ToUInt32(h, 8)}";
                return new UserPrincipal { DisplayName = fullName == "" ? f[0] : fullName, Sid = new SecurityIdentifier(domain + "-" + f[2]) };
            }
        }
    }
}
