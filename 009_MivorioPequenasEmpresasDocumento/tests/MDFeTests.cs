/*
 * Drives the MDF-e client end to end against a local SefazMdfeApiServer. Each test starts its own
 * server. Cliente points the process-wide SVRS homologation setting at that server and builds an
 * MDFE for SC. Manifesto supplies a small road-transport manifest. Transmitir is checked through
 * the documents it returns in Xmls, read by position: index 0 is the sent batch, index 1 holds the
 * protocol and key, indexes 2 and 3 both hold the receipt, and events put their result at index 8.
 * Closing, cancelling and adding a driver need an authorised manifest, so those tests call
 * Autorizar on the same server first; its state carries over to the clients built later. Operacoes
 * lists the calls the server received, which lets the validation tests prove that nothing was
 * sent.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using SefazMdfeApi;
using Xunit;

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>
    /// MDF-e 1.00 pela entrada MDFE, com os serviços de homologação da SVRS apontados para o
    /// stand-in pela configuração (MDFe_SvrsHomologacao).
    /// </summary>
    public class MDFeTests
    {
        /// <summary>
        /// The emitter CNPJ used by Manifesto, by every event and by the not-closed query. It also
        /// appears in the certificate's CN, so the signer and the emitter carry the same number.
        /// </summary>
        private const string Cnpj = "11222333000181";
        // cUF 42, AAMM 2405, CNPJ, modelo 58, série 001, número 000000123, tpEmis 1, cMDF 00000123 e o dígito.
        private const string Chave = "42240511222333000181580010000001231000001238";

        /// <summary>
        /// Builds a fresh client after overwriting a shared setting. Every client built later in
        /// the process uses this URL until the next test writes its own. That is why the assembly
        /// runs its tests one at a time.
        /// </summary>
        private static MDFE Cliente(SefazMdfeApiServer servidor)
        {
            // The server's base URL is stored without its trailing slash.
            Settings.Default["Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao"] = servidor.BaseUrl.TrimEnd('/');
            // The client is always SC in homologation. The emitter UF in Manifesto is compared
            // against this SC.
            return new MDFE(UnidadeFederativa.SC, CertificadoTeste.Certificado, Ambiente.Homologacao);
        }

        /// <summary>
        /// Builds the smallest manifest these tests need: number 123, series 1, SC to PR, one
        /// loading municipality and one unloading municipality with one NF-e. The optional
        /// ufEmitente changes only the emitter's address UF, so a test can make it differ from the
        /// client's SC.
        /// </summary>
        private static MDFETransmitir Manifesto(UnidadeFederativa ufEmitente = UnidadeFederativa.SC)
        {
            // Carroceria 2 and Rodado 1 are cast from integers. In the sent XML they come out as
            // the two-digit texts "02" in tpCar and "01" in tpRod.
            var veiculo = new VeiculoTracao { Placa = "ABC1234", Tara = 8000, CapacidadeKG = 12000, Carroceria = (TipoCarroceria)2, Rodado = (TipoRodado)1, UF = "SC" };
            // Condutor, Nfe, MunicipiosCarregamento and MunicipiosDescarga are filled with Add on
            // collections the objects already hold. No test creates these lists.
            veiculo.Condutor.Add(new Condutor { Nome = "JOSE DA SILVA", CPF = "52998224725" });
            var curitiba = new MunicipioDescarga { Codigo = 4106902, Nome = "Curitiba" };
            // This NF-e key is expected unchanged in infDoc/infMunDescarga/infNFe/chNFe of the
            // sent batch.
            curitiba.Nfe.Add(new NfeInf { Chave = "42240511222333000181550010000012341000012345" });
            var manifesto = new MDFETransmitir
            {
                Identificacao = new Identificacao
                {
                    UF = UnidadeFederativa.SC,
                    Numero = 123,
                    Serie = 1,
                    Emissao = new DateTime(2024, 5, 10, 14, 35, 0),
                    TipoEmitente = (TipoEmitente)2,
                    ModalidadeTransporte = (ModalidadeTransporte)1,
                    TipoEmissao = (TipoEmissao)1,
                    ProcessoEmissao = (ProcessoEmissao)0,
                    VersaoProcesso = "1.0",
                    UFCarregamento = "SC",
                    UFDescarregamento = "PR",
                    InicioViagem = new DateTime(2024, 5, 10, 15, 0, 0)
                },
                Emitente = new Emitente
                {
                    CNPJCPF = Cnpj, IE = "251234567", NomeRazaoSocial = "EMPRESA TESTE LTDA", NomeFantasia = "TESTE", Telefone = "4833334444", Email = "mdfe@teste.com.br",
                    Endereco = new Endereco { Logradouro = "Rua das Flores", Numero = "100", Bairro = "Centro", CEP = "88010000", Municipio = new MunicipioUF { Codigo = 4205407, Nome = "Florianopolis", UF = ufEmitente } }
                },
                Modal = new ModalRodoviario { RNTRC = "12345678", VeiculoTracao = veiculo },
                DocumentosVinculados = new DocumentosFiscaisVinculados(),
                TotalCargaTransportadaEDocumentos = new TotalCargaTransportadaEDocumentos { NfeQuantidade = 1, ValorTotalCarga = 1500.5, UnidadeMedida = UnidadeMedida.KG, PesoBrutoTotal = 350.25 }
            };
            // The loading municipality goes into the list held by Identificacao, and the unloading
            // municipality goes into the list held by DocumentosVinculados. The objects must exist
            // before these lists can be reached.
            manifesto.Identificacao.MunicipiosCarregamento.Add(new Municipio { Codigo = 4205407, Nome = "Florianopolis" });
            manifesto.DocumentosVinculados.MunicipiosDescarga.Add(curitiba);
            return manifesto;
        }

        /// <summary>Transmite o manifesto e devolve o número do protocolo de autorização.</summary>
        private static string Autorizar(SefazMdfeApiServer servidor)
            => Cliente(servidor).Transmitir(Manifesto()).Xmls[1].SelectSingleNode("//*[local-name()='nProt']").InnerText;

        /// <summary>
        /// Gives XPath the prefix m for the MDF-e namespace and ds for XML-DSig. The other queries
        /// avoid prefixes by matching on local-name().
        /// </summary>
        private static XmlNamespaceManager Namespaces(XmlDocument documento)
        {
            var ns = new XmlNamespaceManager(documento.NameTable);
            ns.AddNamespace("m", "http://www.portalfiscal.inf.br/mdfe");
            ns.AddNamespace("ds", SignedXml.XmlDsigNamespaceUrl);
            return ns;
        }

        /// <summary>
        /// The status query returns one message, made of the service's code and its text joined by
        /// a hyphen.
        /// </summary>
        [Fact]
        public void ConsultarServicoStatus_envia_o_cabecalho_da_UF_e_le_o_motivo()
        {
            using (var servidor = new SefazMdfeApiServer())
                Assert.Equal(new[] { "107-Serviço em Operação" }, Cliente(servidor).ConsultarServicoStatus().Mensagens);
        }

        /// <summary>
        /// Follows one transmission through both calls: the batch goes out first, then the receipt
        /// it returned is used to fetch the protocol.
        /// </summary>
        [Fact]
        public void Transmitir_envia_o_lote_assinado_e_le_o_protocolo_pelo_recibo()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                var retorno = Cliente(servidor).Transmitir(Manifesto());

                Assert.Equal(new[] { "Autorizado o uso do MDF-e" }, retorno.Mensagens);
                // Exactly two operations, in this order. A third call or a reversed order fails
                // the test.
                Assert.Equal(new[] { "MDFeRecepcao", "MDFeRetRecepcao" }, servidor.Operacoes.ToArray());
                // The receipt must be non-empty, and the same value must appear in Xmls[2] and
                // Xmls[3]. This shows the receipt from the first call is the one sent in the
                // second.
                Assert.False(string.IsNullOrEmpty(retorno.Xmls[3].SelectSingleNode("//*[local-name()='nRec']").InnerText));
                Assert.Equal(retorno.Xmls[3].SelectSingleNode("//*[local-name()='nRec']").InnerText, retorno.Xmls[2].SelectSingleNode("//*[local-name()='nRec']").InnerText);
                Assert.Equal(Chave, retorno.Xmls[1].SelectSingleNode("//*[local-name()='chMDFe']").InnerText);

                // The batch is reloaded with whitespace preserved. The digest is computed over the
                // exact text, so normalised whitespace would make the signature fail.
                var lote = new XmlDocument { PreserveWhitespace = true };
                lote.LoadXml(retorno.Xmls[0].OuterXml);
                var ns = Namespaces(lote);
                var infMDFe = (XmlElement)lote.SelectSingleNode("/m:enviMDFe/m:MDFe/m:infMDFe", ns);
                // The signed element's Id is "MDFe" followed by the 44-digit key.
                Assert.Equal("MDFe" + Chave, infMDFe.GetAttribute("Id"));
                // cDV is the key's last digit, 8, and cMDF is the eight-digit code inside the key,
                // 00000123.
                Assert.Equal("8", lote.SelectSingleNode("//m:ide/m:cDV", ns).InnerText);
                Assert.Equal("00000123", lote.SelectSingleNode("//m:ide/m:cMDF", ns).InnerText);
                Assert.Equal("01", lote.SelectSingleNode("//m:infModal/m:rodo/m:veicTracao/m:tpRod", ns).InnerText);
                Assert.Equal("02", lote.SelectSingleNode("//m:infModal/m:rodo/m:veicTracao/m:tpCar", ns).InnerText);
                Assert.Equal("42240511222333000181550010000012341000012345", lote.SelectSingleNode("//m:infDoc/m:infMunDescarga/m:infNFe/m:chNFe", ns).InnerText);
                // Money goes out with two decimals and weight with four: 1500.5 becomes "1500.50"
                // and 350.25 becomes "350.2500".
                Assert.Equal("1500.50", lote.SelectSingleNode("//m:tot/m:vCarga", ns).InnerText);
                Assert.Equal("350.2500", lote.SelectSingleNode("//m:tot/m:qCarga", ns).InnerText);

                // The signature's single reference must point at "#" plus the infMDFe Id, so the
                // signature covers that element. The true argument of CheckSignature checks only
                // the signature value against the certificate's key, without building a chain.
                var signedXml = new SignedXml(lote);
                signedXml.LoadXml((XmlElement)lote.SelectSingleNode("/m:enviMDFe/m:MDFe/ds:Signature", ns));
                Assert.Equal("#" + infMDFe.GetAttribute("Id"), ((Reference)signedXml.SignedInfo.References[0]).Uri);
                Assert.True(signedXml.CheckSignature(CertificadoTeste.Certificado, true));
            }
        }

        /// <summary>
        /// With an 11-digit document the vehicle owner is written under CPF, not CNPJ.
        /// </summary>
        [Fact]
        public void O_proprietario_pessoa_fisica_do_veiculo_vai_com_o_CPF_de_11_digitos()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // The owner is set on the tractor vehicle of the manifest's road modal before
                // sending.
                var manifesto = Manifesto();
                ((ModalRodoviario)manifesto.Modal).VeiculoTracao.Proprietario = new VeiculoProprietario { CnpjCpf = "52998224725", RNTRC = "87654321", Nome = "AGREGADO", IE = "ISENTO", UF = "SC", Tipo = (TipoProprietario)0 };

                var lote = Cliente(servidor).Transmitir(manifesto).Xmls[0];

                Assert.Equal("52998224725", lote.SelectSingleNode("//*[local-name()='veicTracao']/*[local-name()='prop']/*[local-name()='CPF']").InnerText);
            }
        }

        /// <summary>
        /// pt-BR uses a comma as the decimal separator. The apportioned quantities must still be
        /// written with a point: 1.5 as "1.5" and 2.25 as "2.25", with no padding.
        /// </summary>
        [Fact]
        public void As_quantidades_rateadas_vao_com_ponto_decimal_numa_maquina_em_portugues()
        {
            // The thread's culture is saved so the finally block can restore it. Later tests in
            // the same run would otherwise format numbers in pt-BR.
            var cultura = System.Threading.Thread.CurrentThread.CurrentCulture;
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("pt-BR");
            try
            {
                using (var servidor = new SefazMdfeApiServer())
                {
                    var manifesto = Manifesto();
                    var unidade = new UnidadeTransporte { Tipo = (TipoUnidadeTransporte)1, Identificacao = "ABC1234", Quantidade = 1.5 };
                    unidade.UnidadeCarga.Add(new UnidadeCarga { TipoUnidadeCarga = (TipoUnidadeCarga)1, Identificacao = "CONT1", Quantidade = 2.25 });
                    // The transport unit, holding one cargo unit, is attached to the first NF-e of
                    // the first unloading municipality.
                    manifesto.DocumentosVinculados.MunicipiosDescarga[0].Nfe[0].UnidadeTransporte.Add(unidade);

                    var lote = Cliente(servidor).Transmitir(manifesto).Xmls[0];

                    Assert.Equal("1.5", lote.SelectSingleNode("//*[local-name()='infUnidTransp']/*[local-name()='qtdRat']").InnerText);
                    Assert.Equal("2.25", lote.SelectSingleNode("//*[local-name()='infUnidCarga']/*[local-name()='qtdRat']").InnerText);
                }
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        [Fact]
        public void Transmitir_nao_envia_o_manifesto_com_a_UF_do_emitente_diferente_da_UF_emissora()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // The emitter's address is PR while the client is SC.
                var retorno = Cliente(servidor).Transmitir(Manifesto(UnidadeFederativa.PR));

                // The message names the emitter UF first and the issuing client's UF second.
                Assert.Equal(new[] { "UF do Emitente diferente da UF Emissor: PR / SC" }, retorno.Mensagens);
                // The mismatch is caught locally, so the server records no operation.
                Assert.Empty(servidor.Operacoes);
            }
        }

        [Fact]
        public void Consultar_e_ConsultarMDFeNaoEncerrado_leem_o_manifesto_autorizado()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // Authorises the manifest on this server and keeps the protocol number for the
                // comparison below.
                var protocolo = Autorizar(servidor);

                // A new client against the same server finds the authorised manifest, because the
                // state lives in the server.
                Assert.Equal(new[] { "100-Autorizado o uso do MDF-e" }, Cliente(servidor).Consultar(Chave).Mensagens);

                var naoEncerrados = Cliente(servidor).ConsultarMDFeNaoEncerrado(Cnpj);
                // Code 111 means the query found a manifest that was not closed. That manifest's
                // key and the protocol from Autorizar must come back in the first returned
                // document.
                Assert.Equal(new[] { "111-Consulta não encerrados localizou MDF-e nessa situação" }, naoEncerrados.Mensagens);
                Assert.Equal(Chave, naoEncerrados.Xmls[0].SelectSingleNode("//*[local-name()='chMDFe']").InnerText);
                Assert.Equal(protocolo, naoEncerrados.Xmls[0].SelectSingleNode("//*[local-name()='nProt']").InnerText);
            }
        }

        [Fact]
        public void Encerrar_registra_o_encerramento_e_o_manifesto_sai_dos_nao_encerrados()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // Closes in PR, municipality 4106902, at 9:00 on 2024-05-11, with the protocol
                // just obtained from Autorizar.
                var encerrar = new MDFEEventoEncerrar { Cnpj = Cnpj, Chave = Chave, Protocolo = Autorizar(servidor), Encerramento = new DateTime(2024, 5, 11, 9, 0, 0), Uf = UnidadeFederativa.PR, MunicipioCodigo = "4106902" };

                var retorno = Cliente(servidor).Encerrar(encerrar);

                Assert.Equal(new[] { "135-Evento registrado e vinculado a MDF-e" }, retorno.Mensagens);
                // The UF chosen for closing is written in evEncMDFe/cUF as its numeric code, 41
                // for PR here.
                Assert.Equal("41", retorno.Xmls[8].SelectSingleNode("//*[local-name()='evEncMDFe']/*[local-name()='cUF']").InnerText);
                // After closing, the status query reports 132. The not-closed query reports 112
                // because no manifest is left in that state.
                Assert.Equal(new[] { "132-Encerramento de MDF-e homologado" }, Cliente(servidor).Consultar(Chave).Mensagens);
                Assert.Equal(new[] { "112-Consulta não encerrados não localizou MDF-e nessa situação" }, Cliente(servidor).ConsultarMDFeNaoEncerrado(Cnpj).Mensagens);
            }
        }

        [Fact]
        public void Cancelar_registra_o_cancelamento_assinado_do_manifesto()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // Cancels with the protocol from Autorizar and a non-empty justification.
                var cancelar = new MDFEEventoCancelar { Cnpj = Cnpj, Chave = Chave, Protocolo = Autorizar(servidor), Justificativa = "Carga devolvida ao remetente" };

                var retorno = Cliente(servidor).Cancelar(cancelar);

                Assert.Equal(new[] { "135-Evento registrado e vinculado a MDF-e" }, retorno.Mensagens);
                // The event Id is "ID", the event type 110111, the 44-digit key and a two-digit
                // "01", all concatenated.
                Assert.Equal("ID110111" + Chave + "01", ((XmlElement)retorno.Xmls[8].SelectSingleNode("//*[local-name()='infEvento']")).GetAttribute("Id"));
                // The status query after cancelling reports 101.
                Assert.Equal(new[] { "101-Cancelamento de MDF-e homologado" }, Cliente(servidor).Consultar(Chave).Mensagens);
            }
        }

        [Fact]
        public void IncluirCondutor_registra_o_condutor_no_manifesto_autorizado()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // Only the server's state matters here; the protocol is not used by the event.
                Autorizar(servidor);
                var incluir = new MDFEEventoIncluirCondutor { Cnpj = Cnpj, Chave = Chave, Condutor = new Condutor { Nome = "MARIA DE SOUZA", CPF = "11144477735" } };

                var retorno = Cliente(servidor).IncluirCondutor(incluir);

                Assert.Equal(new[] { "135-Evento registrado e vinculado a MDF-e" }, retorno.Mensagens);
                // Adding a driver is event type 110114. The new driver's CPF is written under
                // condutor.
                Assert.Equal("110114", retorno.Xmls[8].SelectSingleNode("//*[local-name()='tpEvento']").InnerText);
                Assert.Equal("11144477735", retorno.Xmls[8].SelectSingleNode("//*[local-name()='condutor']/*[local-name()='CPF']").InnerText);
            }
        }

        [Fact]
        public void Os_eventos_com_dados_invalidos_nao_sao_enviados()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                // A single client serves all three calls. None of them may reach the server.
                var cliente = Cliente(servidor);

                // An empty justification is rejected with the length rule message.
                Assert.Equal(new[] { "Justificativa não pode ser em branca e deve conter no máximo 255 caracteres." },
                    cliente.Cancelar(new MDFEEventoCancelar { Cnpj = Cnpj, Chave = Chave, Protocolo = "424240000000001", Justificativa = "" }).Mensagens);
                // An empty protocol is rejected the same way.
                Assert.Equal(new[] { "Protocolo não pode ser em branco e deve conter no máximo 15 caracteres." },
                    cliente.Encerrar(new MDFEEventoEncerrar { Cnpj = Cnpj, Chave = Chave, Protocolo = "", Encerramento = DateTime.Now, Uf = UnidadeFederativa.PR, MunicipioCodigo = "4106902" }).Mensagens);
                // A 10-digit CPF is rejected before sending.
                Assert.Equal(new[] { "CPF do Condutor inválido." },
                    cliente.IncluirCondutor(new MDFEEventoIncluirCondutor { Cnpj = Cnpj, Chave = Chave, Condutor = new Condutor { Nome = "MARIA DE SOUZA", CPF = "1114447773" } }).Mensagens);
                // All three rejections happen locally, so Operacoes stays empty.
                Assert.Empty(servidor.Operacoes);
            }
        }

        [Fact]
        public void O_manifesto_do_emitente_sem_email_e_autorizado_e_o_encerramento_vai_so_com_a_data()
        {
            using (var servidor = new SefazMdfeApiServer())
            {
                var manifesto = Manifesto();
                // Email is optional: with it null the manifest is still authorised.
                manifesto.Emitente.Email = null;
                var autorizado = Cliente(servidor).Transmitir(manifesto);
                Assert.Equal(new[] { "Autorizado o uso do MDF-e" }, autorizado.Mensagens);

                // The protocol for closing is read straight from this transmission's Xmls[1]
                // instead of from Autorizar.
                var encerrar = new MDFEEventoEncerrar { Cnpj = Cnpj, Chave = Chave, Protocolo = autorizado.Xmls[1].SelectSingleNode("//*[local-name()='nProt']").InnerText,
                    Encerramento = new DateTime(2024, 5, 11, 9, 0, 0), Uf = UnidadeFederativa.PR, MunicipioCodigo = "4106902" };
                var retorno = Cliente(servidor).Encerrar(encerrar);

                // Closing at 09:00 still sends dtEnc as the bare date "2024-05-11", with no time
                // part.
                Assert.Equal("2024-05-11", retorno.Xmls[8].SelectSingleNode("//*[local-name()='evEncMDFe']/*[local-name()='dtEnc']").InnerText);
            }
        }
    }
}
