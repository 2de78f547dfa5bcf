using System.Collections.Generic;
using System.Reflection;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract;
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
            var provedor = NFSeSchemasTests.Provedor(nome);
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

        /// <summary>A recusa do serviço volta com as mensagens (ListaMensagemRetorno) que o provedor lê da resposta.</summary>
        [Theory]
        [InlineData("NotaAgili", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaAgili", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaDeiss", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaDeiss", "GetMensagensRetorno", "ConsultarNfseRpsResposta", "")]
        [InlineData("NotaDeiss", "GetMensagensRetorno", "GerarNfseResposta", "")]
        [InlineData("NotaIsse", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaIsse", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaIsse", "GetMensagensRetorno", "EnviarLoteRpsSincronoResposta", "")]
        [InlineData("NotaNatalense", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNatalense", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNatalense", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaNfseDuqueCaxias", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNfseDuqueCaxias", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNfseDuqueCaxias", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaPublica", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaPublica", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaPublica", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaNfseJoaoPessoa", "GetMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseJoaoPessoa", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseJoaoPessoa", "GetMensagensRetorno", "EnviarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaErechim", "ObterMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaErechim", "ObterMensagensRetorno", "ConsultarNfseFaixaResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaErechim", "ObterMensagensRetorno", "EnviarLoteRpsSincronoResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaOsasco", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaOsasco", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaSantana", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaSantana", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaSantana", "GetMensagensRetorno", "EnviarLoteRpsSincronoResposta", "")]
        [InlineData("NotaSaoLeopoldo", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaSaoLeopoldo", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNfseVitoria", "GetMensagensRetorno", "CancelarNfseResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNfseVitoria", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNotaIsIss", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "CancelarNfseResposta", "")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "GerarNfseResposta", "")]
        [InlineData("NotaProdata", "GetMensagensRetorno", "EnviarLoteRpsResposta", "")]
        [InlineData("NotaNfseVitoria", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "http://www.abrasf.org.br/nfse.xsd", "ListaMensagemRetornoLote")]
        [InlineData("NotaNotaLegal", "GetMensagensRetorno", "ConsultarLoteRpsResposta", "", "ListaMensagemRetornoLote")]
        public void A_recusa_volta_com_as_mensagens_do_servico(string provedor, string metodo, string raiz, string ns, string lista = "ListaMensagemRetorno")
        {
            var resposta = "<" + raiz + " xmlns=\"" + ns + "\"><" + lista + "><MensagemRetorno><Codigo>E10</Codigo><Mensagem>RPS já informado</Mensagem>" +
                "<Correcao>Informe outro número</Correcao></MensagemRetorno></" + lista + "></" + raiz + ">";

            var mensagens = (Dictionary<string, string>)Chamar(Provedor(provedor), metodo, resposta);

            Assert.StartsWith("RPS já informado", Assert.Contains("E10", mensagens));
        }

        /// <summary>A consulta do lote que volta com as notas (ListaNfse) deixa a resposta em Xml.</summary>
        [Theory]
        [InlineData("NotaAgili", "")]
        [InlineData("NotaNatalense", "")]
        [InlineData("NotaPublica", "")]
        [InlineData("NotaOsasco", "")]
        [InlineData("NotaSantana", "")]
        [InlineData("NotaSaoLeopoldo", "")]
        [InlineData("NotaNfseVitoria", "http://www.abrasf.org.br/nfse.xsd")]
        [InlineData("NotaNotaIsIss", "")]
        [InlineData("NotaNotaLegal", "")]
        public void A_consulta_do_lote_com_as_notas_fica_em_Xml(string provedor, string ns)
        {
            var resposta = "<ConsultarLoteRpsResposta xmlns=\"" + ns + "\"><ListaNfse><CompNfse /></ListaNfse></ConsultarLoteRpsResposta>";
            var nota = Provedor(provedor);

            Assert.Empty((Dictionary<string, string>)Chamar(nota, "GetMensagensRetorno", resposta));
            Assert.Equal(resposta, NFSeSchemasTests.Xml(nota));
        }
    }
}
