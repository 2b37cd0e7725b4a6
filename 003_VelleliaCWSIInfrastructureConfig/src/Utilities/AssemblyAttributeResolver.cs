/*
 * Returns the first attribute of type T declared on an assembly, or null when there is none.
 */
using System.Linq;
using System.Reflection;

namespace Vellelia.CWSI.Infrastructure.Configuration.Utilities
{
    public static class AssemblyAttributeResolver<T>
    {
        public static T GetAttributeFromAssembly(Assembly assembly)
        {
            return (T) assembly.GetCustomAttributes(typeof (T), false).FirstOrDefault();
        }
    }
}
