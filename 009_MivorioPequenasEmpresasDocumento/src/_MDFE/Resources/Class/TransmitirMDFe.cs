/*
 * Sends an MDF-e in two rounds and collects every result in one MDFERetorno. Transmitir first runs
 * the IsValidData checks, which only append messages to mdfeRetorno.Mensagens, and stops if any
 * were added. Otherwise it builds the signed XML (key 0) and sends it through the injected
 * webService. The response goes to key 3 and yields the receipt number. With that receipt it
 * builds a consult request (key 2), sends it through a second web service and stores the reply
 * under key 1. Every step shares mdfeRetorno, so the keys written earlier are the ones the later
 * steps read.
 */
using System;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Classe que representa a funcionalidade do processo de envio de MDF-e.
    /// </summary>
    public class TransmitirMDFe : DocumentoEletronico
    {
        /// <summary>
        /// WebService do MDF-e.
        /// </summary>
        IWebService webService;

        /// <summary>
        /// Classe que armazena os retornos do processo de envio de MDF-e.
        /// </summary>
        MDFERetorno mdfeRetorno = new MDFERetorno();

        /// <summary>
        /// Construtor da classe de envio de MDF-e.
        /// </summary>
        /// <param name="webService">WebService do MDF-e.</param>
        /// <param name="uf">UF do emissor.</param>
        /// <param name="certificado">Certificado da empresa.</param>
        /// <param name="ambiente">Tipo de Ambiente do Emissor.</param>
        public TransmitirMDFe(IWebService webService, UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente) : base(uf, certificado, ambiente)
        {
            this.webService = webService;
        }

        /// <summary>
        /// Processo de validação dos Dados da Identificação.
        /// </summary>
        /// <param name="identificacao">Dados da Identificação.</param>
        void IsValidDataIdentificacao(Identificacao identificacao)
        {
            // The comparison is made directly against da, and both values are printed in the
            // message so the mismatch is visible to the caller.
            if (identificacao.UF != this.da) mdfeRetorno.Mensagens.Add(String.Format("UF do Emitente diferente da UF Emissor: {0} / {1}", identificacao.UF, this.da));
            // An empty list fails here, but a null MunicipiosCarregamento throws at Count before
            // any message is added.
            if (identificacao.MunicipiosCarregamento.Count <= 0) mdfeRetorno.Mensagens.Add("Deve conter pelo menos um município de carregamento.");

            // The loop stops at the first bad name, so at most one message comes from this list,
            // and it names only that first offender.
            foreach (Municipio m in identificacao.MunicipiosCarregamento)
            {
                if(m.Nome.Length < 2 || m.Nome.Length > 60)
                {
                    mdfeRetorno.Mensagens.Add("Município de carregamento deve conter entre 2 e 60 caracteres. " + m.Nome);
                    break;
                }
            }
        }

        /// <summary>
        /// Processo de validação dos Dados do Emitente.
        /// </summary>
        /// <param name="emitente">Dados do Emitente.</param>
        void IsValidDataEmitente(Emitente emitente)
        {
            // The digits returned by GetNumber must number exactly 14, so an 11-digit CPF in
            // CNPJCPF is reported as an invalid CNPJ.
            if (StringExtensions.GetNumber(emitente.CNPJCPF).Length != 14) mdfeRetorno.Mensagens.Add("CNPJ do emitente é inválido. CNPJ:" + emitente.CNPJCPF);
            // IE, NomeRazaoSocial, Logradouro and Bairro are read with Length and no null check,
            // so a null value throws instead of producing a message.
            if (emitente.IE.Length < 2 || emitente.IE.Length > 14) mdfeRetorno.Mensagens.Add("Inscrição Estadual deve conter entre 2 e 14 caracteres. IE: " + emitente.IE);
            if (emitente.NomeRazaoSocial.Length < 2 || emitente.NomeRazaoSocial.Length > 60) mdfeRetorno.Mensagens.Add("Razão Social deve conter entre 2 e 60 caracteres. Razão: " + emitente.NomeRazaoSocial);
            // NomeFantasia and Numero are checked for blank first, so a null value gives a message
            // instead of throwing.
            if (String.IsNullOrWhiteSpace(emitente.NomeFantasia) || emitente.NomeFantasia.Length > 60) mdfeRetorno.Mensagens.Add("Nome Fantasia do Emitente não pode ser branco e deve ter no máximo 60 caracteres. Nome: " + emitente.NomeFantasia);
            if (emitente.Endereco.Logradouro.Length < 2 || emitente.Endereco.Logradouro.Length > 60) mdfeRetorno.Mensagens.Add("Endereço do Emitente deve conter entre 2 e 60 caracteres. Endereço: " + emitente.Endereco.Logradouro);
            if (emitente.Endereco.Bairro.Length < 2 || emitente.Endereco.Bairro.Length > 60) mdfeRetorno.Mensagens.Add("Bairro do Emitente deve conter entre 2 e 60 caracteres. Bairro: " + emitente.Endereco.Bairro);
            if (String.IsNullOrWhiteSpace(emitente.Endereco.Numero) || emitente.Endereco.Numero.Length > 60) mdfeRetorno.Mensagens.Add("Número do Endereço do Emitente não pode ser branco e deve ter no máximo 60 caracteres. Número: " + emitente.Endereco.Numero);
            if (emitente.Endereco.Municipio.Nome.Length < 2 || emitente.Endereco.Municipio.Nome.Length > 60) mdfeRetorno.Mensagens.Add("Município do Emitente deve conter entre 2 e 60 caracteres. Município: " + emitente.Endereco.Municipio.Nome);
            // Both sides are compared by their ToString text, so only the names have to match.
            if (emitente.Endereco.Municipio.UF.ToString() != this.da.ToString()) mdfeRetorno.Mensagens.Add(String.Format("UF do Emitente diferente da UF Emissor: {0} / {1}", emitente.Endereco.Municipio.UF, this.da.ToString()));
            // Telefone is optional: it is checked only when not blank, and then needs 7 to 12
            // characters, e.g. "11987654321" (11) passes.
            if (!String.IsNullOrWhiteSpace(emitente.Telefone)) if (emitente.Telefone.Length < 7 || emitente.Telefone.Length > 12) mdfeRetorno.Mensagens.Add("Número de Telefone do Emitente deve conter entre 7 e 12 caracteres. Fone: " + emitente.Telefone);
            // Email is optional too; null and empty pass, and only lengths above 60 are reported.
            if (emitente.Email != null && emitente.Email.Length > 60) mdfeRetorno.Mensagens.Add("E-mail do Emitente não pode ser maior que 60 caracteres. E-mail: " + emitente.Email);
        }

        /// <summary>
        /// Processo de validação dos Dados do Modal Rodoviario.
        /// </summary>
        /// <param name="modal">Dados do Modal</param>
        void IsValidDataModal(ModalRodoviario modal)
        {
            // A null VeiculoTracao throws here, since the check reads Placa directly.
            if (String.IsNullOrWhiteSpace(modal.VeiculoTracao.Placa)) mdfeRetorno.Mensagens.Add("Placa do Veículo Tracionador é obrigatória.");
            // Renavam is optional; a value of 8 characters fails, while 9, 10 or 11 characters
            // pass.
            if (!String.IsNullOrWhiteSpace(modal.VeiculoTracao.Renavam)) if (modal.VeiculoTracao.Renavam.Length < 9 || modal.VeiculoTracao.Renavam.Length > 11) mdfeRetorno.Mensagens.Add("Renavam deve conter entre 9 e 11 caracteres. Renavam: " + modal.VeiculoTracao.Renavam);
            // The owner block is checked only when Proprietario is present, so a vehicle without
            // one skips all three rules.
            if (modal.VeiculoTracao.Proprietario != null)
            {
                // The check only tests the range, so any length from 11 to 14 is accepted.
                if (modal.VeiculoTracao.Proprietario.CnpjCpf.Length < 11 || modal.VeiculoTracao.Proprietario.CnpjCpf.Length > 14) mdfeRetorno.Mensagens.Add("CNPJ/CPF do Proprietário do Veículo é obrigatório e deve conter 11 ou 14 dígitos. CPF/CNPJ: "
                    + modal.VeiculoTracao.Proprietario.CnpjCpf);
                if (String.IsNullOrWhiteSpace(modal.VeiculoTracao.Proprietario.RNTRC)) mdfeRetorno.Mensagens.Add("A informação do RNTRC para o Proprietário do Veículo é obrigatória.");
                if (modal.VeiculoTracao.Proprietario.Nome.Length < 2 || modal.VeiculoTracao.Proprietario.Nome.Length > 60) mdfeRetorno.Mensagens.Add("Nome do Proprietário do Veículo deve conter entre 2 e 60 caracteres.");
            }
        }

        /// <summary>
        /// Processo de validação dos Dados dos Documentos Fiscais.
        /// </summary>
        /// <param name="docVinculados"> Dados dos Documentos Fiscais.</param>
        void IsValidDataDocumentosFiscais(DocumentosFiscaisVinculados docVinculados)
        {
            // The same rules as the loading municipalities apply: an empty list is reported, and a
            // null list throws.
            if (docVinculados.MunicipiosDescarga.Count <= 0) mdfeRetorno.Mensagens.Add("Deve existir pelo menos um Município de Descarga.");
            foreach (MunicipioDescarga m in docVinculados.MunicipiosDescarga)
            {
                // This loop also breaks on the first bad name, but unlike the loading check it
                // does not append the name to the message.
                if (m.Nome.Length < 2 || m.Nome.Length > 60)
                {
                    mdfeRetorno.Mensagens.Add("Município de Descarga deve conter entre 2 e 60 caracteres.");
                    break;
                }
            }
        }

        /// <summary>
        /// Processo de validação das Informações Adicionais.
        /// </summary>
        /// <param name="infAdicional"> Dados das Informações Adicionais.</param>
        void IsValidDataInforamcoesAdicionais(InformacoesAdicionais infAdicional)
        {
            // InformacoesAdicionais is the only section allowed to be null; it then adds no
            // messages.
            if (infAdicional == null) return;
            // Both texts are optional, and only their upper limits (2000 and 5000 characters) are
            // enforced.
            if (!String.IsNullOrWhiteSpace(infAdicional.InformacaoAdicional)) if (infAdicional.InformacaoAdicional.Length > 2000) mdfeRetorno.Mensagens.Add("Informação Adicional não deve conter mais de 2000 caracteres.");
            if (!String.IsNullOrWhiteSpace(infAdicional.InformacaoComplementar)) if (infAdicional.InformacaoComplementar.Length > 5000) mdfeRetorno.Mensagens.Add("Informação Complementar não deve conter mais de 5000 caracteres.");
        }

        /// <summary>
        /// Função de retorno da consulta do processamento.
        /// </summary>
        void GetReturnProcessing()
        {
            // The processing query uses a fresh service resolved for MDFeRetRecepcao; the injected
            // webService is used only for sending the batch.
            WebServiceMDFe ws = new WebServiceMDFe(Certificado, da);
            IWebService wsMDFe = ws.GetWebService(Static.WsdlService.GetWsdlAndWebservice(Ambiente, TipoOperacaoMDFe.MDFeRetRecepcao));

            // The request sent here is the consult XML stored under key 2 by Transmitir, so this
            // method must run after that step.
            TRetConsReciMDFe r = XmlUtils.Deserializar<TRetConsReciMDFe>(wsMDFe.ExecuteMethod<XmlNode>("mdfeRetRecepcao", mdfeRetorno.Xmls[2]).OuterXml);
            // Exactly one message is added whichever branch runs. Either protMDFe is missing, or
            // its xMotivo is added.
            if(r.protMDFe == null) mdfeRetorno.Mensagens.Add("MDF-e não processado.");
            if(r.protMDFe != null) mdfeRetorno.Mensagens.Add(r.protMDFe.infProt.xMotivo);
            // The consult reply is stored under key 1 even when protMDFe is null, so the caller
            // can inspect what came back.
            mdfeRetorno.Xmls.Add(1, XmlUtils.SerializarToXmlDocument(r, true).DocumentElement);
        }

        /// <summary>
        /// Função de retorno da transmissão.
        /// </summary>
        string GetReturnTransmission()
        {
            // Key 0 holds the signed batch XML; a missing infRec counts as a blank receipt.
            TRetEnviMDFe r = XmlUtils.Deserializar<TRetEnviMDFe>(this.webService.ExecuteMethod<XmlNode>("mdfeRecepcaoLote", mdfeRetorno.Xmls[0]).OuterXml);
            // This message is the signal Transmitir checks to stop before querying; a missing
            // infRec counts the same as a blank receipt.
            if (r.infRec == null || String.IsNullOrWhiteSpace(r.infRec.nRec)) mdfeRetorno.Mensagens.Add("Arquivo não aceito.");
            // The send response is kept under key 3 whether or not it was accepted.
            mdfeRetorno.Xmls.Add(3, XmlUtils.SerializarToXmlDocument(r, true).DocumentElement);
            // A null return only happens together with the message above, so Transmitir never
            // builds a consult request with a null receipt.
            return r.infRec == null ? null : r.infRec.nRec;
        }

        /// <summary>
        /// Processo de transmissão do MDF-e.
        /// </summary>
        /// <param name="mdfeTransmitir">MDF-e a ser processado.</param>
        /// <returns>Retorna classe de retorno com os dados dos resultados do processamento do MDF-e.</returns>
        public MDFERetorno Transmitir(MDFETransmitir mdfeTransmitir)
        {

            //Validação dos dados
            IsValidDataIdentificacao(mdfeTransmitir.Identificacao);
            // All five validators run before the single check below, so the caller gets every
            // problem from one call rather than just the first.
            IsValidDataEmitente(mdfeTransmitir.Emitente);
            IsValidDataDocumentosFiscais(mdfeTransmitir.DocumentosVinculados);
            IsValidDataModal(mdfeTransmitir.Modal);
            IsValidDataInforamcoesAdicionais(mdfeTransmitir.InformacoesAdicionais);

            // The XML is only generated and sent once validation has passed. Because mdfeRetorno
            // lives as long as the object, and processing always leaves a message, a second
            // Transmitir call on the same instance returns here with the earlier result.
            if (mdfeRetorno.Mensagens.Count > 0) return mdfeRetorno;
            else
            {
                //Geração do Xml
                XmlTransmitirMDFe xml = new XmlTransmitirMDFe(Ambiente, "1.00", mdfeTransmitir, Certificado, da);
                // Key 0 is the entry GetReturnTransmission reads and sends.
                mdfeRetorno.Xmls.Add(0, xml.GetXmlTransmitir());

                //Envio e retorno da transmissão
                string recibo = GetReturnTransmission();

                // Validation messages have already caused a return above, so a non-zero count here
                // can only come from the rejection message in GetReturnTransmission.
                if (mdfeRetorno.Mensagens.Count > 0) return mdfeRetorno;
                else
                {
                    //Geração do Xml de Processamento 
                    XmlTransmitirConsultarProcessamento xmlProc = new XmlTransmitirConsultarProcessamento(Ambiente, "1.00", recibo);
                    // The consult request must be stored under key 2 before GetReturnProcessing
                    // runs, because that method reads it from there.
                    mdfeRetorno.Xmls.Add(2, xmlProc.GetXmlConsultar());

                    //Envio e retorno do Processamento
                    GetReturnProcessing();

                    //Retorno
                    return mdfeRetorno;
                }
            }
        }
    }
}
