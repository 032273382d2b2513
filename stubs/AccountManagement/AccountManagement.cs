// Stands in for Windows sign-in (namespace System.DirectoryServices.AccountManagement): accounts and groups listed in a file.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;

namespace System.DirectoryServices.AccountManagement
{
    public enum ContextType { Machine = 0, Domain = 1 }
    public enum IdentityType { SamAccountName = 0 }

    /// <summary>
    /// The accounts file named by the appSettings key "AccountsFile" of the running program's config
    /// (relative paths from the program's folder), else Accounts.txt beside the program. One account a
    /// line: name,password,display name,group;group... Names are matched without case, passwords exactly;
    /// the same accounts serve every machine and domain context.
    /// </summary>
    internal static class AccountsFile
    {
        internal static List<string[]> Accounts()
        {
            string strFile = ConfigurationManager.AppSettings["AccountsFile"];
            strFile = Path.Combine(System.Windows.Forms.Application.StartupPath, string.IsNullOrEmpty(strFile) ? "Accounts.txt" : strFile);
            if (!File.Exists(strFile)) return new List<string[]>();
            return File.ReadAllLines(strFile).Select(l => l.Split(',')).Where(f => f.Length >= 2).Select(f => f.Concat(new[] { "", "" }).Take(4).ToArray()).ToList();
        }

        internal static string[] Find(string strName)
        {
            return Accounts().FirstOrDefault(f => string.Equals(f[0].Trim(), strName, StringComparison.OrdinalIgnoreCase));
        }

        internal static string[] GroupsOf(string[] strAccount)
        {
            return strAccount[3].Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(g => g.Trim()).ToArray();
        }
    }

    public class PrincipalContext : IDisposable
    {
        /// <summary>
        /// Both constructors ignore their arguments, so every context reads the same accounts file.
        /// The real PrincipalContext binds to the machine or domain store that is named.
        /// </summary>
        public PrincipalContext(ContextType contextType) { }
        public PrincipalContext(ContextType contextType, string name) { }

        /// <summary>
        /// This checks the name and password only against the accounts file. The real method has
        /// the bound machine or domain authenticate them.
        /// </summary>
        public bool ValidateCredentials(string userName, string password)
        {
            string[] strAccount = AccountsFile.Find(userName);
            return strAccount != null && strAccount[1] == password;
        }

        public void Dispose() { }
    }

    public abstract class Principal : IDisposable
    {
        public string Name { get; internal set; }
        public string SamAccountName { get; set; }
        public override string ToString() { return Name; }
        public void Dispose() { }
    }

    public class GroupPrincipal : Principal
    {
        /// <summary>Nothing unless some account of the file belongs to the group.</summary>
        public static GroupPrincipal FindByIdentity(PrincipalContext context, string identityValue)
        {
            string strGroup = AccountsFile.Accounts().SelectMany(AccountsFile.GroupsOf).FirstOrDefault(g => string.Equals(g, identityValue, StringComparison.OrdinalIgnoreCase));
            return strGroup == null ? null : new GroupPrincipal { Name = strGroup, SamAccountName = strGroup };
        }
    }

    public class UserPrincipal : Principal
    {
        public UserPrincipal(PrincipalContext context) { }

        public string DisplayName { get; private set; }

        internal static UserPrincipal FromAccount(string[] strAccount)
        {
            if (strAccount == null) return null;
            string strName = strAccount[0].Trim();
            return new UserPrincipal(null) { Name = strName, SamAccountName = strName, DisplayName = strAccount[2].Trim() == "" ? strName : strAccount[2].Trim() };
        }

        /// <summary>Nothing when the file lists no such account.</summary>
        public static UserPrincipal FindByIdentity(PrincipalContext context, IdentityType identityType, string identityValue)
        {
            return FromAccount(AccountsFile.Find(identityValue));
        }

        public PrincipalSearchResult<Principal> GetGroups()
        {
            string[] strAccount = AccountsFile.Find(SamAccountName);
            string[] strGroups = strAccount == null ? new string[0] : AccountsFile.GroupsOf(strAccount);
            return new PrincipalSearchResult<Principal>(strGroups.Select(g => (Principal)new GroupPrincipal { Name = g, SamAccountName = g }));
        }

        public bool IsMemberOf(GroupPrincipal group)
        {
            return GetGroups().Any(g => string.Equals(g.Name, group.Name, StringComparison.OrdinalIgnoreCase));
        }
    }

    public class PrincipalSearchResult<T> : IEnumerable<T>, IDisposable
    {
        private readonly List<T> lstItems;
        internal PrincipalSearchResult(IEnumerable<T> items) { lstItems = items.ToList(); }
        public IEnumerator<T> GetEnumerator() { return lstItems.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return lstItems.GetEnumerator(); }
        public void Dispose() { }
    }

    /// <summary>Finds the account whose name is the filter's SamAccountName.</summary>
    public class PrincipalSearcher : IDisposable
    {
        private readonly Principal objFilter;
        public PrincipalSearcher(Principal queryFilter) { objFilter = queryFilter; }
        /// <summary>
        /// Only the filter's SamAccountName is used, and a user is looked up even for a group
        /// filter. The real searcher matches the properties set on the filter and returns
        /// principals of the filter's type.
        /// </summary>
        public Principal FindOne() { return UserPrincipal.FromAccount(AccountsFile.Find(objFilter.SamAccountName)); }
        public void Dispose() { }
    }
}
