/*
 * Names under which the two custom sections are looked up in configuration.
 */
namespace Vellelia.CWSI.Infrastructure.Configuration.CustomSections
{
    public static class CustomSectionNames
    {
        public static string VelleliaClient = "VelleliaClient";
        public static string VelleliaServer = "CWSIServer";
    }
}
