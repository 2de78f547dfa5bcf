using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
{
    /// <summary>
    /// NFS-e of a sales invoice (TBL_NOTAS_FATURAMENTO, by CD_LANCAMENTO) through the third-party API:
    /// the id the API gives the note is kept in IdRetornoTecnoSpeed and every later call uses it; the
    /// API's answers are written back to the invoice's NFS-e columns.
    /// </summary>
    public class TecnoSpeedNfseServico
    {
        private readonly TecnoSpeedServico _servico;
        private readonly IMetodosNfse _requisicoes;

        internal TecnoSpeedNfseServico(TecnoSpeedServico servico, IMetodosNfse requisicoes)
        {
            _servico = servico;
            _requisicoes = requisicoes;
        }

        /// <summary>
        /// Sends the invoice and its services as one NFS-e (idIntegracao: the invoice's code) and keeps
        /// the id and protocol the API gives it; the note is then in processing until it is consulted,
        /// at once when consultarAposEmitir is set. A note the API already holds under this idIntegracao
        /// (409) is taken back by its id instead of being sent twice.
        /// </summary>
        public void EmitirNotaFiscal(int codigoLancamento, bool consultarAposEmitir)
        {
            var nfse = MontarNfse(codigoLancamento);
            var retorno = _requisicoes.Emitir(new[] { nfse });

            string id, protocolo;
            if (retorno.Sucesso)
            {
                var emitidas = JsonConvert.DeserializeObject<RetornoNfseDTo>((string)retorno.Dados);
                id = emitidas.Documentos.First(d => d.IdIntegracao == nfse.IdIntegracao).Id;
                protocolo = emitidas.Protocol;
            }
            else if (retorno.StatusRetorno == StatusRetornoEnum.Conflito && retorno.Dados is RetornoConflitoDTo conflito && conflito.Error?.Data?.Current?.Id != null)
            {
                id = conflito.Error.Data.Current.Id;
                protocolo = conflito.Error.Data.Current.Protocolo;
            }
            else
            {
                throw TecnoSpeedServico.Falha("emitir a NFS-e", retorno);
            }

            _servico.Contexto.GetTable<NotaFiscal>()
                .Where(x => x.Codigo == codigoLancamento)
                .Set(x => x.IdRetornoTecnoSpeed, id)
                .Set(x => x.ProtocoloNfse, protocolo)
                .Set(x => x.StatusNfse, StatusNfse.EmProcessamento)
                .Update();

            if (consultarAposEmitir)
                ConsultarNotaFiscal(codigoLancamento);
        }

        /// <summary>
        /// Asks the API for the note's situation and writes it to the invoice: number, city hall
        /// protocol, verification code and status (authorised, cancelled, rejected or still in
        /// processing). The work is done before the task is returned.
        /// </summary>
        public Task ConsultarNotaFiscal(int codigoLancamento)
        {
            var id = ObterIdRetorno(codigoLancamento);
            var retorno = _requisicoes.Consultar(id);
            if (!retorno.Sucesso)
                throw TecnoSpeedServico.Falha("consultar a NFS-e", retorno);

            var nota = JsonConvert.DeserializeObject<RetornoConsultaNfseDTo[]>((string)retorno.Dados).First(n => n.Id == id);
            var situacao = nota.RetornoNfse?.Situacao ?? nota.Status;
            var status = StatusDaSituacao(situacao);

            var atualizacao = _servico.Contexto.GetTable<NotaFiscal>()
                .Where(x => x.Codigo == codigoLancamento)
                .Set(x => x.StatusNfse, status);

            if (status == StatusNfse.Autorizado || status == StatusNfse.Cancelado)
            {
                atualizacao = atualizacao
                    .Set(x => x.NumeroNfse, nota.RetornoNfse?.NumeroNfse ?? nota.NumeroNfse)
                    .Set(x => x.CodigoVerificacaoNfse, nota.RetornoNfse?.CodigoVerificacao)
                    .Set(x => x.ProtocoloNfse, nota.RetornoNfse?.ProtocoloPrefeitura ?? nota.Protocolo);
                if (nota.RetornoNfse != null && nota.RetornoNfse.DataAutorizacao != default)
                    atualizacao = atualizacao.Set(x => x.DataEmissaoNfse, nota.RetornoNfse.DataAutorizacao.LocalDateTime);
            }
            atualizacao.Update();

            if (status == StatusNfse.ProcessadoComErro)
                throw new EstruturaBaseApi.Excecoes.ApiRequisicaoExcecao($"NFS-e rejeitada: {nota.RetornoNfse?.MensagemRetorno ?? situacao}");

            return Task.CompletedTask;
        }

        /// <summary>
        /// Asks the API to cancel the note; once it accepts, the invoice's NFS-e is marked cancelled.
        /// A refusal is thrown, so the caller's local cancellation does not go on.
        /// </summary>
        public void CancelarNotaFiscal(int codigoLancamento)
        {
            var retorno = _requisicoes.SolicitarCancelamentoNota(ObterIdRetorno(codigoLancamento));
            if (!retorno.Sucesso)
                throw TecnoSpeedServico.Falha("cancelar a NFS-e", retorno);

            _servico.Contexto.GetTable<NotaFiscal>()
                .Where(x => x.Codigo == codigoLancamento)
                .Set(x => x.StatusNfse, StatusNfse.Cancelado)
                .Set(x => x.CancelamentoNfse, true)
                .Set(x => x.DataCancelamentoNfse, DateTime.Now)
                .Update();
        }

        /// <summary>
        /// The note's PDF. It is saved as the session's NFS-e attachment (RelatoriosPDF\NFSE_{sessao}.pdf,
        /// the file the e-mail of the NFS-e attaches) and, when salvarArquivo is set, also as
        /// RelatoriosPDF\NFSE_{codigo}_{id}.pdf under the program's folder.
        /// </summary>
        public byte[] BaixarPdf(int codigoLancamento, string sessaoId, bool salvarArquivo)
        {
            var id = ObterIdRetorno(codigoLancamento);
            var retorno = _requisicoes.BaixarPdf(id);
            if (!retorno.Sucesso)
                throw TecnoSpeedServico.Falha("baixar o PDF da NFS-e", retorno);

            var pdf = retorno.Dados as byte[] ?? new byte[0];
            if (pdf.Length == 0)
                return pdf;

            var pasta = Pasta("RelatoriosPDF");
            File.WriteAllBytes(Path.Combine(pasta, $"NFSE_{sessaoId}.pdf"), pdf);
            if (salvarArquivo)
                File.WriteAllBytes(Path.Combine(pasta, $"NFSE_{codigoLancamento}_{id}.pdf"), pdf);
            return pdf;
        }

        /// <summary>
        /// Saves the note's XML as Arquivos\NFSE_{codigo}_{id}.xml under the program's folder and
        /// returns the file's name (relative to Arquivos); empty when the API gave no XML.
        /// </summary>
        public string BaixarXml(int codigoLancamento)
        {
            var id = ObterIdRetorno(codigoLancamento);
            var retorno = _requisicoes.BaixarXml(id);
            if (!retorno.Sucesso)
                throw TecnoSpeedServico.Falha("baixar o XML da NFS-e", retorno);

            var xml = retorno.Dados as string;
            if (string.IsNullOrEmpty(xml))
                return "";

            var arquivo = $"NFSE_{codigoLancamento}_{id}.xml";
            File.WriteAllText(Path.Combine(Pasta("Arquivos"), arquivo), xml);
            return arquivo;
        }

        private static string Pasta(string nome)
        {
            var pasta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, nome);
            Directory.CreateDirectory(pasta);
            return pasta;
        }

        private string ObterIdRetorno(int codigoLancamento)
        {
            var id = _servico.Contexto.GetTable<NotaFiscal>()
                .Where(x => x.Codigo == codigoLancamento)
                .Select(x => x.IdRetornoTecnoSpeed)
                .FirstOrDefault();

            if (string.IsNullOrWhiteSpace(id))
                throw new InvalidOperationException($"A nota {codigoLancamento} ainda não foi enviada à API de NFS-e.");
            return id;
        }

        private static StatusNfse StatusDaSituacao(string situacao)
        {
            switch ((situacao ?? "").ToUpperInvariant())
            {
                case "CONCLUIDO":
                case "AUTORIZADO":
                    return StatusNfse.Autorizado;
                case "CANCELADO":
                    return StatusNfse.Cancelado;
                case "REJEITADO":
                case "DENEGADO":
                    return StatusNfse.ProcessadoComErro;
                default:
                    return StatusNfse.EmProcessamento;
            }
        }

        /// <summary>The NFS-e of the invoice: the branch as provider, the customer as taker, one service per line.</summary>
        private NfseDTo MontarNfse(int codigoLancamento)
        {
            var contexto = _servico.Contexto;
            var nota = contexto.GetTable<NotaFiscal>()
                .Where(x => x.Codigo == codigoLancamento)
                .Select(x => new { x.Codigo, x.CodigoEntidade })
                .FirstOrDefault()
                ?? throw new InvalidOperationException($"Nota {codigoLancamento} não encontrada.");

            var cnpjPrestador = contexto.GetTable<FilialDadosFiscais>()
                .Where(x => x.CodigoEmpresa == _servico.CodigoEmpresa && x.CodigoFilial == _servico.CodigoFilial)
                .Select(x => x.NumeroCpfCnpj)
                .FirstOrDefault();

            var servicos = (from s in contexto.GetTable<NotaFiscalServico>()
                            where s.CodigoLancamento == codigoLancamento
                            from m in contexto.GetTable<Material>().Where(m => m.Codigo == s.CodigoServico).DefaultIfEmpty()
                            from n in contexto.GetTable<NaturezaMaterial>().Where(n => n.Codigo == s.CodigoCme).DefaultIfEmpty()
                            orderby s.CodigoItem
                            select new
                            {
                                s.CodigoServico,
                                Descricao = m.Descricao,
                                SituacaoTributariaIss = (int?)n.CodigoSituacaoTributariaIss,
                                s.Quantidade,
                                s.ValorUnitario,
                                s.ValorTotal,
                                s.ValorDesconto,
                                s.AliquotaIss,
                                s.ValorBaseCalculoIss,
                                s.ValorIss,
                                s.ValorIssRetido
                            }).ToList();

            return new NfseDTo
            {
                IdIntegracao = nota.Codigo.ToString(),
                Prestador = new PrestadorNfseDTo { CpfCnpj = SomenteDigitos(cnpjPrestador) },
                Tomador = TecnoSpeedTomadorServico.MontarTomador(contexto, nota.CodigoEntidade),
                Servico = servicos.Select(s => new ServicoDTo
                {
                    Codigo = s.CodigoServico.ToString(),
                    Discriminacao = s.Descricao,
                    Quantidade = (int)Math.Round(s.Quantidade),
                    Iss = new IssDTo
                    {
                        Aliquota = s.AliquotaIss ?? 0m,
                        Valor = s.ValorIss,
                        Retido = s.ValorIssRetido > 0,
                        ValorRetido = s.ValorIssRetido,
                        SituacaoTributaria = s.SituacaoTributariaIss ?? 0
                    },
                    Valor = new ValorDTo
                    {
                        Servico = s.ValorTotal,
                        BaseCalculo = s.ValorBaseCalculoIss ?? s.ValorTotal,
                        DescontoIncondicionado = s.ValorDesconto,
                        Unitario = s.ValorUnitario
                    }
                }).ToArray()
            };
        }

        internal static string SomenteDigitos(string texto) =>
            texto == null ? null : new string(texto.Where(char.IsDigit).ToArray());
    }
}
