/*
 * Exercises the MDF-e client. The access key and QR code are built locally, while status,
 * transmission, cancellation and query go to a SefazMdfeApiServer started per test in a using
 * block. Cliente points the homologation service settings at that server before constructing Mdfe.
 * Each call goes through a new client, so any state carried between calls lives in the server.
 * Manifesto and Rodo give a minimal road manifest whose fixed data yields the key asserted in
 * several tests.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using System.Xml.Schema;
using Mivorio.PequenasEmpresas.Mdfe.Class;
using Mivorio.PequenasEmpresas.Mdfe.Properties;
using MivorioPequenasEmpresasDocumento.Tests;
using SefazMdfeApi;
using Xunit;
using ZXing;

namespace MivorioPequenasEmpresasMdfe.Tests
{
    public class MdfeTests
    {
        private static readonly XNamespace Ns = "http://www.portalfiscal.inf.br/mdfe";

        /// <summary>
        /// Built fresh on each call because GetChave writes cMDF and cDV into the object and clears
        /// qCTe; nMDF and ufIni can be overridden to change the key or to break the schema.
        /// </summary>
        private static TMDFeInfMDFe Manifesto(string nMDF = "123", string ufIni = "SC") => new TMDFeInfMDFe
        {
            ide = new TMDFeInfMDFeIde
            {
                cUF = TCodUfIBGE.Item42,
                serie = "1",
                nMDF = nMDF,
                dhEmi = "2024-05-10T14:35:00-03:00",
                tpEmis = TMDFeInfMDFeIdeTpEmis.Item1,
                UFIni = ufIni,
                UFFim = "PR"
            },
            emit = new TMDFeInfMDFeEmit { Item = "11222333000181", ItemElementName = ItemChoiceType6.CNPJ, IE = "251234567", xNome = "EMPRESA TESTE LTDA" },
            seg = new[] { new TMDFeInfMDFeSeg { nApol = "APOL-1", nAver = new[] { "AV-1" } } },
            tot = new TMDFeInfMDFeTot { qCTe = "0", qNFe = "2", vCarga = "1500.00", cUnid = "01", qCarga = "350.5" }
        };

        private static rodo Rodo() => new rodo
        {
            veicTracao = new rodoVeicTracao { placa = "ABC1D23", tara = "8000", tpRod = "02", tpCar = "02", UF = "SC" }
        };

        /// <summary>
        /// Settings.Default is shared by the whole process, so these addresses stay in place after
        /// the test. They are written before Mdfe is constructed, so any proxy it builds reads the
        /// server's address.
        /// </summary>
        private static Mivorio.PequenasEmpresas.Mdfe.Mdfe Cliente(SefazMdfeApiServer servidor)
        {
            Settings.Default["Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoHom_MDFeStatusServico"] = servidor.BaseUrl + "ws/MDFeStatusServico/MDFeStatusServico.asmx";
            Settings.Default["Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoHom_MDFeRecepcaoSinc"] = servidor.BaseUrl + "ws/MDFeRecepcaoSinc/MDFeRecepcaoSinc.asmx";
            Settings.Default["Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoHom_MDFeRecepcaoEvento"] = servidor.BaseUrl + "ws/MDFeRecepcaoEvento/MDFeRecepcaoEvento.asmx";
            Settings.Default["Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaHom_MDFeConsulta"] = servidor.BaseUrl + "ws/MDFeConsulta/MDFeConsulta.asmx";
            return new Mivorio.PequenasEmpresas.Mdfe.Mdfe("42", CertificadoTeste.Certificado);
        }

        [Fact]
        public void Chave_tem_uf_mes_emitente_modelo_serie_numero_emissao_codigo_e_digito()
        {
            var mdfe = new Mivorio.PequenasEmpresas.Mdfe.Mdfe("42", CertificadoTeste.Certificado);
            var manifesto = Manifesto();

            // The key splits as 42, then 2405 from the May 2024 emission date, the CNPJ
            // 11222333000181, 58, series 001, number 000000123, 1, the code 00004305 and the check
            // digit 4, matching the fields asserted next.
            Assert.Equal("42240511222333000181580010000001231000043054", mdfe.GetChave(manifesto, Rodo(), TAmb.Item2));
            Assert.Equal("00004305", manifesto.ide.cMDF);
            Assert.Equal("4", manifesto.ide.cDV);
            // qCTe, given as "0", is null once the key has been built.
            Assert.Null(manifesto.tot.qCTe);
        }

        [Fact]
        public void ConsultarStatusServico_envia_o_cabecalho_da_uf_e_le_o_motivo()
        {
            using (var servidor = new SefazMdfeApiServer())
                Assert.Equal("Serviço em Operação", Cliente(servidor).ConsultarStatusServicoHomologacao());
        }

        [Fact]
        public void Transmitir_envia_o_manifesto_assinado_com_qrcode_e_le_o_protocolo()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                var retorno = Cliente(servidor).TransmitirHomologacao(Manifesto(), Rodo());

                Assert.Equal("100", retorno.CodigoStatus);
                Assert.Equal("42240511222333000181580010000001231000043054", retorno.Chave);
                Assert.False(string.IsNullOrEmpty(retorno.Protocolo));
                Assert.Contains("<Signature", retorno.Xml);
                // Exactly one document reached the server, and its single infModal child is rodo,
                // so the Rodo object was serialized as the modal.
                var enviado = XDocument.Parse(servidor.Recebidos.Single());
                Assert.Equal("rodo", enviado.Descendants(Ns + "infModal").Single().Elements().Single().Name.LocalName);
                // The QR code address ends with the returned key and tpAmb=2 for the homologation
                // call.
                Assert.EndsWith("?chMDFe=" + retorno.Chave + "&tpAmb=2", enviado.Descendants(Ns + "qrCodMDFe").Single().Value);

                // A second client sending the same manifest, and so the same key, gets 204 and an
                // empty protocol. The server keeps keys across clients for its lifetime.
                var repetido = Cliente(servidor).TransmitirHomologacao(Manifesto(), Rodo());
                Assert.Equal("204", repetido.CodigoStatus);
                Assert.Equal("", repetido.Protocolo);
            }
        }

        [Fact]
        public void Transmitir_nao_envia_manifesto_fora_do_schema()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                Assert.Throws<XmlSchemaValidationException>(() => Cliente(servidor).TransmitirHomologacao(Manifesto(ufIni: "Santa Catarina"), Rodo()));
                // The schema check rejects the spelled-out state before any operation reaches the
                // server.
                Assert.Empty(servidor.Operacoes);
            }
        }

        [Fact]
        public void Cancelar_registra_o_evento_e_a_consulta_mostra_o_manifesto_cancelado()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                var autorizado = Cliente(servidor).TransmitirHomologacao(Manifesto(), Rodo());

                // The cancellation cites the authorization protocol. The later query keeps that
                // protocol and returns XML holding the evCancMDFe event.
                var cancelamento = Cliente(servidor).CancelarHomologacao(autorizado.Chave, "11222333000181", TCOrgaoIBGE.Item42, "Viagem cancelada pelo cliente", autorizado.Protocolo, DateTime.Now);
                Assert.Equal("135", cancelamento.CodigoStatus);
                Assert.False(string.IsNullOrEmpty(cancelamento.Protocolo));

                var situacao = Cliente(servidor).ConsultaSituacaoHomologacao(autorizado.Chave);
                Assert.Equal("101", situacao.CodigoStatus);
                Assert.Equal(autorizado.Chave, situacao.Chave);
                Assert.Equal(autorizado.Protocolo, situacao.Protocolo);
                Assert.Contains("evCancMDFe", situacao.Xml);
            }
        }

        [Fact]
        public void QrCode_le_de_volta_o_endereco_da_consulta()
        {
            var mdfe = new Mivorio.PequenasEmpresas.Mdfe.Mdfe("42", CertificadoTeste.Certificado);
            var url = mdfe.GetUrlQrCode("42240511222333000181580010000001231000043054", TAmb.Item1);

            // GetQrCode returns PNG bytes. ZXing decodes the image back to the exact address, and
            // tpAmb=1 follows from TAmb.Item1.
            var png = mdfe.GetQrCode(url);

            using (var imagem = new Bitmap(new MemoryStream(png)))
                Assert.Equal(url, new BarcodeReader().Decode(imagem).Text);
            Assert.EndsWith("?chMDFe=42240511222333000181580010000001231000043054&tpAmb=1", url);
        }
    }
}
