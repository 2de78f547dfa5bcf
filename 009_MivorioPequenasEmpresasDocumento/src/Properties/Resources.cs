/*
 * Loads the XSD schemas of the service-note layouts as text from resources embedded in this
 * assembly. Each property calls GetSchema on every access. GetSchema builds the resource name from
 * this class's namespace, ".Schemas.", the given name and ".xsd", then opens that stream and reads
 * it to the end. Nothing is cached, so each read opens the resource again. For example, Agili_nfse
 * looks up Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties.Schemas.Agili_nfse.xsd. Every
 * signature-schema property, whatever its provider prefix, passes the one Xmldsig name and so
 * returns the same text.
 */
using System.IO;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties
{
    /// <summary>
    /// Os schemas XSD dos layouts, embutidos como Properties/Schemas/&lt;nome&gt;.xsd. Um schema que
    /// não é embutido dá null, e a validação segue com os demais.
    /// </summary>
    internal static class Resources
    {
        /// <summary>O schema XML-DSig (W3C), um só arquivo para as assinaturas de todos os provedores.</summary>
        private const string Xmldsig = "xmldsig_core_schema20020212";

        /// <summary>
        /// Returns the whole schema text, or null when the assembly holds no resource under the
        /// built name; that null reaches callers as the property value.
        /// </summary>
        private static string GetSchema(string nome)
        {
            // The parts are joined with dots, so a schema file whose name differs from the
            // argument in spelling or case is not found and yields null.
            using (var stream = typeof(Resources).Assembly.GetManifestResourceStream(typeof(Resources).Namespace + ".Schemas." + nome + ".xsd"))
            {
                // GetManifestResourceStream gives null for an unknown name, and returning here
                // avoids passing null to StreamReader, which would throw.
                if (stream == null) return null;
                // StreamReader detects a byte-order mark and otherwise reads UTF-8; disposing it
                // also closes the resource stream.
                using (var reader = new StreamReader(stream))
                    return reader.ReadToEnd();
            }
        }

        /// <summary>
        /// Most providers come in pairs: a property for the provider's own XSD, then a signature
        /// property that reads the shared Xmldsig file.
        /// </summary>
        internal static string Agili_nfse => GetSchema("Agili_nfse");
        /// <summary>
        /// Each call reads the same embedded file as every other signature property, so the strings
        /// are equal but come from separate reads.
        /// </summary>
        internal static string Agili_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string BhIss_nfse => GetSchema("BhIss_nfse");
        internal static string BhIss_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string BoaNota_nfse => GetSchema("BoaNota_nfse");
        internal static string BoaNota_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// Canoas_core has no xmldsig in its name, yet it also loads the shared Xmldsig schema.
        /// </summary>
        internal static string Canoas_core => GetSchema(Xmldsig);
        internal static string Canoas_nfse => GetSchema("Canoas_nfse");
        internal static string Caxias_nfse => GetSchema("Caxias_nfse");
        internal static string Caxias_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Coplan_nfse => GetSchema("Coplan_nfse");
        internal static string Coplan_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string DbSeller_nfse => GetSchema("DbSeller_nfse");
        internal static string DbSeller_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Digifred_nfse => GetSchema("Digifred_nfse");
        internal static string Digifred_xmldsig_core_schema => GetSchema(Xmldsig);
        internal static string Dueto_nfse => GetSchema("Dueto_nfse");
        internal static string Dueto_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// DuqueCaxias has two schemas of its own, a types file and the nfse file, besides the
        /// shared signature schema.
        /// </summary>
        internal static string DuqueCaxias_Tipos_NFSe => GetSchema("DuqueCaxias_Tipos_NFSe");
        internal static string DuqueCaxias_nfse => GetSchema("DuqueCaxias_nfse");
        internal static string DuqueCaxias_xmldsig_core_schema => GetSchema(Xmldsig);
        internal static string Fiorilli_nfse => GetSchema("Fiorilli_nfse");
        internal static string Fiorilli_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Florianopolis_nfse => GetSchema("Florianopolis_nfse");
        internal static string FlyNota_nfse_v01 => GetSchema("FlyNota_nfse_v01");
        internal static string FlyNota_xmldsig_core_schema_v01 => GetSchema(Xmldsig);
        internal static string Gaspar_nfse => GetSchema("Gaspar_nfse");
        /// <summary>
        /// Ginfes has one schema per request (consultar lote, consultar situação, enviar lote) plus
        /// a types file, and each of these comes back null on its own if not embedded.
        /// </summary>
        internal static string Ginfes_servico_consultar_lote_rps_envio_v03 => GetSchema("Ginfes_servico_consultar_lote_rps_envio_v03");
        internal static string Ginfes_servico_consultar_situacao_lote_rps_envio_v03 => GetSchema("Ginfes_servico_consultar_situacao_lote_rps_envio_v03");
        internal static string Ginfes_servico_enviar_lote_rps_envio_v03 => GetSchema("Ginfes_servico_enviar_lote_rps_envio_v03");
        internal static string Ginfes_tipos_v03 => GetSchema("Ginfes_tipos_v03");
        internal static string Ginfes_xmldsig_core_schema20020212_v03 => GetSchema(Xmldsig);
        /// <summary>
        /// IPM_schema has no signature property here.
        /// </summary>
        internal static string IPM_schema => GetSchema("IPM_schema");
        internal static string Indaiatuba_nfse => GetSchema("Indaiatuba_nfse");
        internal static string Indaiatuba_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string IsIss_nfse => GetSchema("IsIss_nfse");
        internal static string IsIss_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// IssNet splits its schemas by request, plus separate simple-type and complex-type files.
        /// </summary>
        internal static string IssNet_servico_cancelar_nfse_envio => GetSchema("IssNet_servico_cancelar_nfse_envio");
        internal static string IssNet_servico_consultar_lote_rps_envio => GetSchema("IssNet_servico_consultar_lote_rps_envio");
        internal static string IssNet_servico_consultar_situacao_lote_rps_envio => GetSchema("IssNet_servico_consultar_situacao_lote_rps_envio");
        internal static string IssNet_servico_enviar_lote_rps_envio => GetSchema("IssNet_servico_enviar_lote_rps_envio");
        internal static string IssNet_tipos_complexos => GetSchema("IssNet_tipos_complexos");
        internal static string IssNet_tipos_simples => GetSchema("IssNet_tipos_simples");
        internal static string IssNet_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Isse_nfse_v2_01 => GetSchema("Isse_nfse_v2_01");
        internal static string Isse_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Jaguariuna_nfse => GetSchema("Jaguariuna_nfse");
        internal static string JoaoPessoa_xmldsig_core => GetSchema(Xmldsig);
        internal static string Natalense_nfse => GetSchema("Natalense_nfse");
        internal static string Natalense_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Osasco_nfse => GetSchema("Osasco_nfse");
        internal static string Osasco_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// Paulistana also has one schema per request plus a types file.
        /// </summary>
        internal static string Paulistana_PedidoCancelamentoNFe_v01 => GetSchema("Paulistana_PedidoCancelamentoNFe_v01");
        internal static string Paulistana_PedidoConsultaLote_v01 => GetSchema("Paulistana_PedidoConsultaLote_v01");
        internal static string Paulistana_PedidoEnvioLoteRPS_v01 => GetSchema("Paulistana_PedidoEnvioLoteRPS_v01");
        internal static string Paulistana_TiposNFe_v01 => GetSchema("Paulistana_TiposNFe_v01");
        internal static string Paulistana_xmldsig_core_schema_v01 => GetSchema(Xmldsig);
        internal static string Prodata_nfse => GetSchema("Prodata_nfse");
        internal static string Prodata_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Pronin_nfse => GetSchema("Pronin_nfse");
        internal static string Pronin_nfse_tipos_complexos => GetSchema("Pronin_nfse_tipos_complexos");
        internal static string Pronin_nfse_tipos_simples => GetSchema("Pronin_nfse_tipos_simples");
        internal static string Pronin_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// Publica_nfse pairs with publica_xmldsig_core_schema20020212 further down.
        /// </summary>
        internal static string Publica_nfse => GetSchema("Publica_nfse");
        internal static string Recife_tipos_nfse_v01 => GetSchema("Recife_tipos_nfse_v01");
        internal static string Recife_xmldsig_core_schema_v01 => GetSchema(Xmldsig);
        /// <summary>
        /// Salvador's signature property is here, while its own schema is nfse_salvador further
        /// down; the names follow no single pattern, so look a provider up under both forms.
        /// </summary>
        internal static string Salvador_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Santana_nfse => GetSchema("Santana_nfse");
        internal static string Santana_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Sao_Jose_Pinhais_Enviar_lote_rps_envio_v03 => GetSchema("Sao_Jose_Pinhais_Enviar_lote_rps_envio_v03");
        internal static string Sao_Jose_Pinhais_tipos_v03 => GetSchema("Sao_Jose_Pinhais_tipos_v03");
        internal static string Sao_Jose_Pinhais_xmldsig_core_schema20020212_v03 => GetSchema(Xmldsig);
        internal static string Sao_Leopoldo_nfse => GetSchema("Sao_Leopoldo_nfse");
        internal static string Sao_Leopoldo_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Simpliss_nfse => GetSchema("Simpliss_nfse");
        internal static string Simpliss_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// Smarapd has an envio and a saida schema and no signature property.
        /// </summary>
        internal static string Smarapd_spd_envio => GetSchema("Smarapd_spd_envio");
        internal static string Smarapd_spd_saida => GetSchema("Smarapd_spd_saida");
        internal static string Thema_nfse => GetSchema("Thema_nfse");
        internal static string Thema_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Tinus_nfse => GetSchema("Tinus_nfse");
        internal static string Tinus_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        internal static string Tiplan_nfse => GetSchema("Tiplan_nfse");
        /// <summary>
        /// Lowercase names go into the resource name exactly as written.
        /// </summary>
        internal static string anchieta_nfse => GetSchema("anchieta_nfse");
        internal static string anchieta_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// This is the signature partner of Gaspar_nfse.
        /// </summary>
        internal static string gaspar_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// nfse_JoaoPessoa pairs with JoaoPessoa_xmldsig_core, while nfse_londrina has no signature
        /// property.
        /// </summary>
        internal static string nfse_JoaoPessoa => GetSchema("nfse_JoaoPessoa");
        internal static string nfse_londrina => GetSchema("nfse_londrina");
        internal static string nfse_salvador => GetSchema("nfse_salvador");
        /// <summary>
        /// proninv2_nfse and proninv2_xmldsig_core form a set apart from the Pronin properties.
        /// </summary>
        internal static string proninv2_nfse => GetSchema("proninv2_nfse");
        internal static string proninv2_xmldsig_core => GetSchema(Xmldsig);
        internal static string publica_xmldsig_core_schema20020212 => GetSchema(Xmldsig);
        /// <summary>
        /// tiplan_nfse2 is a second Tiplan schema besides Tiplan_nfse, and
        /// tiplan_xmldsig_core_schema_v01 is its signature property.
        /// </summary>
        internal static string tiplan_nfse2 => GetSchema("tiplan_nfse2");
        internal static string tiplan_xmldsig_core_schema_v01 => GetSchema(Xmldsig);
    }
}
