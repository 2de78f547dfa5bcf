/*
 * Reads the MDF-e XSD schemas embedded in the assembly and returns each one as text.
 */
using System.IO;

namespace Mivorio.PequenasEmpresas.Mdfe.Properties
{
    /// <summary>Os schemas XSD do MDF-e 3.00, embutidos como Properties/Schemas/&lt;nome&gt;.xsd.</summary>
    internal static class Resources
    {
        private static string GetSchema(string nome)
        {
            // The resource name is this class's namespace followed by .Schemas.<nome>.xsd. If no
            // resource has that name, the stream is null and the StreamReader constructor throws
            // ArgumentNullException.
            using (var stream = typeof(Resources).Assembly.GetManifestResourceStream(typeof(Resources).Namespace + ".Schemas." + nome + ".xsd"))
            using (var reader = new StreamReader(stream))
                return reader.ReadToEnd();
        }

        /// <summary>
        /// Each property reads the resource again on every access, since nothing is cached.
        /// </summary>
        internal static string mdfe_v3_00 => GetSchema("mdfe_v3_00");
        internal static string mdfeTiposBasico_v3_00 => GetSchema("mdfeTiposBasico_v3_00");
        internal static string tiposGeralMDFe_v3_00 => GetSchema("tiposGeralMDFe_v3_00");
        internal static string xmldsig_core_schema_v1_01 => GetSchema("xmldsig_core_schema_v1_01");
    }
}
