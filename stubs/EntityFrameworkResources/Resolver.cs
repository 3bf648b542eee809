// Stands in for the embedded resources that Mono's System.Data.Entity (EF4) lacks: the CSDL, SSDL and
// MSL schemas, the provider-services schema files and the SqlClient provider manifest. The build takes
// them from the EntityFramework 6.4.4 package under the same names (see the project file and
// LICENSE.txt); this class hands them to System.Data.Entity when it asks for them.
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;

namespace EntityFrameworkResources
{
    public static class Resolver
    {
        private static int registered;

        // Hooks AppDomain.ResourceResolve once per process; later calls do nothing.
        public static void Register()
        {
            if (Interlocked.Exchange(ref registered, 1) == 1) return;
            Assembly self = typeof(Resolver).Assembly;
            var names = new HashSet<string>(self.GetManifestResourceNames());
            AppDomain.CurrentDomain.ResourceResolve += (sender, args) => names.Contains(args.Name) ? self : null;
        }
    }
}
