using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>
    /// Cada provedor de NFS-e lê a resposta do serviço com os seus próprios métodos (os que o
    /// Transmitir, o Consultar e o Cancelar chamam); nada vai a um serviço.
    /// </summary>
    public class NFSeRespostasTests
    {
        private static NotaEletronicaServico Provedor(string nome)
        {
            var tipo = typeof(NotaEletronicaServico).Assembly.GetTypes().Single(t => t.Name == nome);
            var construtor = tipo.GetConstructors().OrderBy(c => c.GetParameters().Length).First();
            var provedor = (NotaEletronicaServico)construtor.Invoke(construtor.GetParameters().Select(p =>
                p.ParameterType == typeof(X509Certificate2) ? CertificadoTeste.Certificado
                : p.ParameterType == typeof(Ambiente) ? Ambiente.Homologacao
                : p.ParameterType == typeof(NFSEConfiguracao) ? new NFSEConfiguracao { EnderecoWsdl = "http://127.0.0.1:9/servico.svc" }
                : p.ParameterType == typeof(bool) ? (object)false : null).ToArray());
            typeof(NotaEletronicaServico).GetProperty("NFSETransmitir", BindingFlags.NonPublic | BindingFlags.Instance)
                .SetValue(provedor, new NFSETransmitir { Prestador = new Prestador { CPFCNPJ = "11222333000181", IM = "12345" } });
            return provedor;
        }

        private static object Chamar(object provedor, string metodo, object resposta)
        {
            try
            {
                return provedor.GetType().GetMethod(metodo, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(provedor, new[] { resposta });
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }
        }

        /// <summary>O protocolo do lote é lido do elemento Protocolo da resposta (ItemsElementName).</summary>
        [Theory]
        [InlineData("NotaBhIss", "")]
        [InlineData("NotaGaspar", "")]
        [InlineData("NotaNatalense", "")]
        [InlineData("NotaNfseDuqueCaxias", "")]
        [InlineData("NotaOsasco", "")]
        [InlineData("NotaRecife", "")]
        [InlineData("NotaSaoLeopoldo", "")]
        [InlineData("NotaNfseVitoria", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNotaCarioca", "http://www.abrasf.org.br/ABRASF/arquivos/nfse.xsd")]
        [InlineData("NotaNotaIsIss", "")]
        [InlineData("NotaPublica", "")]
        public void O_protocolo_do_lote_vem_da_resposta_do_envio(string provedor, string ns)
        {
            var resposta = "<EnviarLoteRpsResposta xmlns=\"" + ns + "\"><NumeroLote>5</NumeroLote><DataRecebimento>2024-03-15T09:00:00</DataRecebimento>" +
                "<Protocolo>PROT-77</Protocolo></EnviarLoteRpsResposta>";

            Assert.Equal("PROT-77", Chamar(Provedor(provedor), "GetProtocolo", resposta));
        }
    }
}
