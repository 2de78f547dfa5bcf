using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento;
using VelmeZa;
using VelmeZa.Contracts.NotificationHandle;
using Dados = VelmeZa.Entities.Edoc.Dados;
using Registro = VelmeZa.Entities.Q_Drive.Registro;
using DocFiscais = VelmeZa.Utils.Enums.DocFiscais;
using Movimentos = VelmeZa.Utils.Enums.Movimentos;

namespace Mivorio.Empresarial.Negocios.Integracoes.Zen
{
    /// <summary>
    /// The branch's documents in the Zen (VelmeZa) API: its folders, the user of the company, and the XML of
    /// the fiscal documents registered for the branch's CNPJ in a period. The API's address is the branch's
    /// DS_URL_INTEGRACAO_ZEN; the program's id is TBL_CONFIGURACOES_PERSONALIZACAO.CD_ID_MIVORIO.
    /// </summary>
    public class IntegracaoZenServico
    {
        private const string SemRegistros = "Não foi encontrado registros.";

        private readonly BancoContextoBase _contexto;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;
        private readonly int _codigoUsuario;

        public IntegracaoZenServico(BancoContextoBase contexto, int codigoFilial, int codigoEmpresa, int codigoUsuario)
        {
            _contexto = contexto;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>The folders (with their subfolders) enabled for the company.</summary>
        public List<Dados> ConsultarPastasIntegracaoZen()
        {
            return Resultado<List<Dados>>(Api().ConsultarPastas()) ?? new List<Dados>();
        }

        /// <summary>The id of the current user in the company's Zen users, found by the user's e-mail; null when none.</summary>
        public string BuscarCodigoIdUsuarioEmpresa()
        {
            var email = _contexto.Consultar<string>("SELECT DS_EMAIL FROM TBL_USUARIOS WHERE CD_CODUSUARIO = @usuario", new DataParameter("usuario", _codigoUsuario)).FirstOrDefault();
            if (string.IsNullOrWhiteSpace(email))
                return null;
            var usuarios = Resultado<IEnumerable<object>>(Api().ConsultarUsuarioEmpresa(email.Trim()));
            return usuarios?.Select(u => u.GetType().GetProperty("Id")?.GetValue(u) as string).FirstOrDefault(id => !string.IsNullOrEmpty(id));
        }

        /// <summary>The XML of the documents of the type registered for the branch in the period; null when there are none.</summary>
        public List<string> RetornarListaRegistrosZen(DateTime dataInicial, DateTime dataFinal, DocFiscais documento)
        {
            var xmls = Registros(dataInicial, dataFinal, documento).Select(r => r.Xml).Where(x => !string.IsNullOrWhiteSpace(x)).ToList();
            return xmls.Count == 0 ? null : xmls;
        }

        /// <summary>
        /// The branch's NFS-e of the period for the import screen: those it issued (Saida) or received
        /// (Entrada; Ambos takes both). Throws "Não foi encontrado registros." when there are none.
        /// </summary>
        public List<NfseImportacao> RetornarListaRegistrosNfseFaturamentoZen(DateTime dataInicial, DateTime dataFinal, Movimentos movimento)
        {
            var cnpj = CnpjFilial();
            var notas = Registros(dataInicial, dataFinal, DocFiscais.Nfse)
                .Where(r => (movimento != Movimentos.Entrada && SoDigitos(r.InscFederalEmitente) == cnpj) || (movimento != Movimentos.Saida && SoDigitos(r.InscFederalDestinatario) == cnpj))
                .Select((r, i) =>
                {
                    var emitida = SoDigitos(r.InscFederalEmitente) == cnpj;
                    var outraParte = SoDigitos(emitida ? r.InscFederalDestinatario : r.InscFederalEmitente);
                    return new NfseImportacao
                    {
                        Id = r.Id ?? i + 1,
                        IdNaGrid = i + 1,
                        Codigo = r.Numero ?? 0,
                        ChaveNfse = r.Chave,
                        BoolCnpj = outraParte.Length == 14,
                        NomeCliente = emitida ? r.NomeDestinatario : r.NomeEmitente,
                        CnpjTomador = outraParte,
                        DadosCadastrarCliente = new DadosCadastrarParte { CpfCnpj = outraParte },
                    };
                }).ToList();
            if (notas.Count == 0)
                throw new InvalidOperationException(SemRegistros);
            return notas;
        }

        private List<Registro> Registros(DateTime dataInicial, DateTime dataFinal, DocFiscais documento)
        {
            return Resultado<List<Registro>>(Api().ConsultaRegistroXml(dataInicial, dataFinal, CnpjFilial(), documento)) ?? new List<Registro>();
        }

        private VelmeZaLoad Api()
        {
            var url = _contexto.Consultar<string>("SELECT DS_URL_INTEGRACAO_ZEN FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = @filial AND CD_EMPRESA = @empresa",
                new DataParameter("filial", _codigoFilial), new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault();
            if (string.IsNullOrWhiteSpace(url))
                throw new InvalidOperationException("Endereço da integração Zen não configurado na filial.");
            var mivorioId = _contexto.Consultar<string>("SELECT CD_ID_MIVORIO FROM TBL_CONFIGURACOES_PERSONALIZACAO ORDER BY CD_ID").FirstOrDefault();
            return new VelmeZaLoad(url.Trim(), mivorioId);
        }

        private string CnpjFilial()
        {
            return SoDigitos(_contexto.Consultar<string>(
                "SELECT E.NR_CPFCNPJ FROM TBL_EMPRESAS_FILIAIS F INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ENTIDADE WHERE F.CD_FILIAL = @filial",
                new DataParameter("filial", _codigoFilial)).FirstOrDefault());
        }

        /// <summary>The call's value; its failures become an exception with their messages.</summary>
        private static T Resultado<T>(INotificationHandle retorno) where T : class
        {
            if (retorno.ExistingFailure)
                throw new InvalidOperationException(string.Join(Environment.NewLine, retorno.Notifications.Select(n => n.Value)));
            return retorno.Value as T;
        }

        private static string SoDigitos(string texto) => new string((texto ?? "").Where(char.IsDigit).ToArray());
    }
}

