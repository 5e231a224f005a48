// Stands in for System.DirectoryServices.AccountManagement, the .NET Framework's access to the
// Windows account stores (the local machine's accounts and the domain's), which Mono does not
// have. It holds only what the 021 sign-in calls when the policy allows Windows or LDAP sign-in.
// There is no Windows account store on this machine, so checking credentials raises the same
// kind of error as a Windows machine whose store cannot be reached; the sign-in code catches it
// and goes on with the database password.
using System;

namespace System.DirectoryServices.AccountManagement
{
    public enum ContextType
    {
        Machine = 0,
        Domain = 1,
        ApplicationDirectory = 2
    }

    /// <summary>The account store cannot be reached.</summary>
    public class PrincipalServerDownException : Exception
    {
        public PrincipalServerDownException(string message) : base(message)
        {
        }
    }

    /// <summary>A Windows account store: the local machine's or a domain's.</summary>
    public class PrincipalContext : IDisposable
    {
        public PrincipalContext(ContextType contextType) : this(contextType, null)
        {
        }

        public PrincipalContext(ContextType contextType, string name)
        {
            ContextType = contextType;
            Name = name;
        }

        public ContextType ContextType { get; }

        public string Name { get; }

        /// <summary>Checks a user's password against the store.</summary>
        public bool ValidateCredentials(string userName, string password)
        {
            throw new PrincipalServerDownException("No Windows account store (" + ContextType + ") can be reached on this machine to check [" + userName + "].");
        }

        public void Dispose()
        {
        }
    }
}
