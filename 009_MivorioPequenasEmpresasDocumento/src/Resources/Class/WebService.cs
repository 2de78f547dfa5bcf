/*
 * Builds a SOAP client at run time from a WSDL address. It downloads the WSDL with the client
 * certificate, inlines imported schemas, generates C# proxy source from the description, compiles
 * it in memory, and instantiates the named class as WebServiceInstance. Calls then go through
 * BaseWebService, which attaches the certificate and invokes methods by reflection. The whole
 * download, generate and compile chain runs on every construction, and the ServicePointManager
 * settings changed here apply to the whole process.
 */
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Description;
using System.Xml;
using System.Xml.Serialization;
using Microsoft.CSharp;
using System.CodeDom;
using System.CodeDom.Compiler;
using System.Linq;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class WebService : BaseWebService {
        public WebService(string wsdl, string serviceName, X509Certificate2 certificado)
            : base(certificado) {
            WebServiceInstance = CreateWebService(wsdl, serviceName);
        }

        private object CreateWebService(string wsdl, string serviceName) {
            // This is an assignment, not an OR, so it replaces whatever protocol set the process
            // had before.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 | SecurityProtocolType.Tls | SecurityProtocolType.Tls12;
            // The callback accepts a server certificate only when SslPolicyErrors is None. It
            // replaces any callback set earlier in the process.
            ServicePointManager.ServerCertificateValidationCallback = (s, c, x, e) => e == SslPolicyErrors.None;
            ServicePointManager.Expect100Continue = true;
            // GetWsdlStream returns the rewritten WSDL when schema inlining succeeds, or the
            // stream it opened when any step throws.
            ServiceDescription serviceSchema = ServiceDescription.Read(GetWsdlStream(wsdl));

            var sw = new StringWriter(CultureInfo.CurrentCulture);
            var codeProvider = new CSharpCodeProvider();
            var schemaImporter = new ServiceDescriptionImporter();

            schemaImporter.AddServiceDescription(serviceSchema, string.Empty, string.Empty);

            // GenerateProperties makes the generated data types expose properties instead of
            // public fields.
            schemaImporter.CodeGenerationOptions = CodeGenerationOptions.GenerateProperties;
            var nspace = new CodeNamespace();
            var unit = new CodeCompileUnit();
            unit.Namespaces.Add(nspace);
            // Import fills nspace with the proxy class and the data types that the WSDL describes.
            schemaImporter.Import(nspace, unit);

            codeProvider.GenerateCodeFromNamespace(nspace, sw, null);

            string codigo = "";
            // Three hard-coded endpoint addresses in the generated source are replaced with HTTPS
            // forms that carry a WSDL query, so compiled proxies for those services post there
            // instead of to the address declared in the WSDL.
            codigo = sw.ToString().Replace("http://producao.ginfes.com.br//ServiceGinfesImpl", "https://producao.ginfes.com.br/ServiceGinfesImpl?wsdl");
            codigo = codigo.Replace("http://s76.asp.srv.br/issonline/servlet/anfse", "https://s76.asp.srv.br/issonline/servlet/anfse?WSDL");
            codigo = codigo.Replace("http://s91.asp.srv.br/issonline/servlet/anfse", "Https://s91.asp.srv.br/issonline/servlet/anfse?wsdl");
            // Only these framework assemblies are referenced, so the generated code can use
            // nothing outside them.
            CompilerParameters parameter = new CompilerParameters(new[] {
                "System.dll", "System.Xml.dll", "System.Web.Services.dll", "System.Data.dll"
            })
            {
                GenerateExecutable = false, GenerateInMemory = true, TreatWarningsAsErrors = false, WarningLevel = 4
            };

            CompilerResults result = codeProvider.CompileAssemblyFromSource(parameter, new[] {
                codigo
            });
            // The namespace was created without a name, so generated types sit in the global
            // namespace and serviceName must be the plain class name. CreateInstance returns null
            // when no type has that name.
            return result.CompiledAssembly.CreateInstance(serviceName);
        }

        /// <summary>
        /// Loads the WSDL and, in each types element, replaces every xsd:import with the content of
        /// the schema it points to, renaming that schema's prefix to xsd. It returns the result as
        /// a rewound memory stream.
        /// </summary>
        private Stream GetWsdlStream(string wsdl) {
            var client = new SecureWebClient(db);
            var stream = client.OpenRead(wsdl);

            try {
                // Load WSDL in temp XML document
                var wsdlXml = new XmlDocument();
                wsdlXml.Load(stream);
                stream.Close();

                var typesNodes = wsdlXml.DocumentElement.GetElementsByTagName("types");

                // Loop element nodes
                for (int i = 0; i < typesNodes.Count; i++) {
                    var oldSchemaContent = new System.Text.StringBuilder();

                    foreach (XmlNode typesNode in typesNodes[i].ChildNodes) {
                        // A child counts as an import only when its first child is named exactly
                        // xsd:import; children using any other prefix are copied unchanged.
                        if (typesNode.FirstChild?.Name == "xsd:import") {
                            var schemaLocation = typesNode.FirstChild.Attributes.Cast<XmlAttribute>()
                                                .Where(atributo => atributo.Name == "schemaLocation")
                                                .Select(atributo => atributo.Value).FirstOrDefault();

                            if (!String.IsNullOrEmpty(schemaLocation)) {
                                var schemasStream = client.OpenRead(schemaLocation);
                                var typesXml = new XmlDocument();
                                typesXml.Load(schemasStream);
                                // The prefix is read from the imported schema root's first child.
                                // For example, a first child named xs:element gives xs, so
                                // xmlns:xs becomes xmlns:xsd and each xs: becomes xsd:. A first
                                // child name without a colon makes Substring throw, which sends
                                // control to the catch.
                                var xsdPrefix = typesXml.DocumentElement.FirstChild?.Name
                                                        .Substring(0, typesXml.DocumentElement.FirstChild.Name.IndexOf(":"));
                                oldSchemaContent.Append(
                                    typesXml.DocumentElement.OuterXml.Replace("xmlns:" + xsdPrefix, "xmlns:xsd")
                                            .Replace(xsdPrefix + ":", "xsd:")
                                );
                            }
                        }
                        else {
                            oldSchemaContent.Append(typesNode.OuterXml);
                        }
                    }

                    // Replacing the inner XML with the collected text drops the import elements
                    // and inlines the fetched schema roots in their place.
                    typesNodes[i].InnerXml = oldSchemaContent.ToString();
                }

                var wsldMemoryStream = new MemoryStream();
                wsdlXml.Save(wsldMemoryStream);
                // The stream is rewound so that ServiceDescription.Read parses from the start of
                // the saved document.
                wsldMemoryStream.Position = 0;

                return wsldMemoryStream;
            }
            catch {
                //ignore exception and returning original Stream.
                return stream;
            }
        }
    }
}
