/*
 * Registers a company branch as a customer of the ApiTalsaRo service and drives a sales invoice's
 * NFS-e through the service's queue. Every call builds an ApiTalsaRo authenticated with the
 * branch's NFS-e settings row (inscription, secret key, consumer key). The keys that
 * CadastrarFilial returns are stored by AtualizarDadosConfiguracaoNfse and read back for each
 * later call. Emission, consultation and cancellation all go through Enviar. It builds a FilaDto
 * from the invoice, the customer and the service lines, posts it, maps the queue status, and
 * writes number, protocol, verification code and dates back to the invoice before raising any
 * rejection. Each query opens its own BancoContexto.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Configuracoes;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using Mivorio.Empresarial.TalsaRo;
using Mivorio.Empresarial.TalsaRo.Api;
using Mivorio.Empresarial.TalsaRo.Api.Enums;
using Mivorio.Empresarial.TalsaRo.Entidades.Autenticacao;
using Mivorio.Empresarial.TalsaRo.Entidades.Cliente;
using Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico;
using Mivorio.Empresarial.TalsaRo.Entidades.Municipio;
using Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico;
using Mivorio.Empresarial.TalsaRo.Entidades.Response;

namespace Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
{
    /// <summary>
    /// The DocFiscais NFS-e service (033's ApiTalsaRo) for a company branch: registering the branch and
    /// keeping its keys in its NFS-e settings (TBL_NFSE_CONFIGURACOES: NR_CPFCNPJ the inscription, DS_CHAVE_NFSE
    /// the consumer key, DS_SENHA the secret key, NR_VERSAO_SOFTWARE_NFSE the layout version), and the
    /// emission, consultation and cancellation of a sales invoice's NFS-e through the service's queue. The
    /// database is the login's (BancoContexto).
    /// </summary>
    public class TalsaRoServico
    {
        /// <summary>
        /// Together these two fields select the settings row and the fiscal branch row that every
        /// query of the class filters on.
        /// </summary>
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public TalsaRoServico(int codigoEmpresa, int codigoFilial)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>The layout versions the service offers for the branch's city.</summary>
        public async Task<List<ResultadoVersoesMunicipio>> ObterVersoesIdMunicipio()
        {
            // A branch without a city code asks for city 0.
            return await CriarApi().ObterVersoesDisponivel(ObterFilial().CodigoRaisFilial ?? 0);
        }

        /// <summary>Checks that the service issues NFS-e for the branch's city.</summary>
        public async Task ConsultarFilialMunicipioEmissao()
        {
            // Sends the same city code as text. A null result, not an exception, means the city is
            // not served.
            var municipio = await CriarApi().ConsultarMunicipioEmissao((ObterFilial().CodigoRaisFilial ?? 0).ToString(CultureInfo.InvariantCulture));
            if (municipio == null)
                throw new ApiTalsaRoExcecao("Município da filial não atendido pela emissão de NFS-e.");
        }

        /// <summary>The branch as a customer of the service: the one already registered under its CNPJ, else a new one.</summary>
        public async Task<ClienteDto> CadastrarFilial()
        {
            var filial = ObterFilial();
            var inscricaoFederal = SomenteDigitos(filial.NumeroCpfCnpj);
            var api = CriarApi();

            // A lookup that throws ApiTalsaRoExcecao is treated like a missing customer and falls
            // through to insertion, and a null answer does the same. Other exception types
            // propagate.
            try
            {
                var cliente = await api.ConsultarCliente(inscricaoFederal);
                if (cliente != null)
                    return cliente;
            }
            catch (ApiTalsaRoExcecao)
            {
                // Not registered yet.
            }
            // The customer is registered under the branch description and its CNPJ reduced to
            // digits.
            return await api.InserirCliente(filial.Descricao, inscricaoFederal);
        }

        /// <summary>Keeps the keys the service gave the branch, and the certificate's inscription, in its NFS-e settings.</summary>
        public void AtualizarDadosConfiguracaoNfse(ClienteDto cliente, string inscricaoFederal)
        {
            using (var contexto = new BancoContexto())
            {
                // Only the inscription and the two keys change; the layout version and the
                // environment are left as they are. No row is created here.
                var alteradas = contexto.GetTable<ConfiguracaoNfse>()
                    .Where(x => x.CodigoEmpresa == _codigoEmpresa && x.CodigoFilial == _codigoFilial)
                    .Set(x => x.NumeroCpfCnpj, SomenteDigitos(inscricaoFederal))
                    .Set(x => x.ChaveAcesso, cliente.ChaveConsumidor)
                    .Set(x => x.Senha, cliente.ChaveSecreta)
                    .Update();

                // Zero rows means no settings row exists for the branch, so the keys would be
                // lost; this is raised instead.
                if (alteradas == 0)
                    throw new InvalidOperationException($"Configuração da NFS-e não encontrada para a empresa {_codigoEmpresa}, filial {_codigoFilial}.");
            }
        }

        /// <summary>
        /// Queues the invoice's NFS-e for emission and writes the answer to the invoice (number, protocol,
        /// verification code, status); with consultarAposEmitir the note is then consulted.
        /// </summary>
        public async Task EmitirNotaServico(int codigoLancamento, bool consultarAposEmitir)
        {
            // If the consultation after emission throws, the emission has already been written to
            // the invoice.
            await Enviar(codigoLancamento, ServicoEnum.Emitir);
            if (consultarAposEmitir)
                await ConsultarNotaServico(codigoLancamento);
        }

        /// <summary>
        /// Consults the invoice's NFS-e and writes its situation to the invoice. True once it is issued,
        /// false when it was rejected, cancelled or failed, null while the city hall has not answered.
        /// </summary>
        public async Task<bool?> ConsultarNotaServico(int codigoLancamento)
        {
            // Enviar throws instead of returning ProcessadoComErro, and StatusDaFila yields only
            // four statuses, so the default branch is reached only for Cancelado.
            switch (await Enviar(codigoLancamento, ServicoEnum.Consultar))
            {
                case StatusNfse.Autorizado:
                    return true;
                case StatusNfse.EmProcessamento:
                    return null;
                default:
                    return false;
            }
        }

        /// <summary>Cancels the invoice's NFS-e; true once the service reports it cancelled. A refusal is thrown.</summary>
        public async Task<bool> CancelarNotaServico(string codigoLancamento)
        {
            // The code arrives as text, and int.Parse throws FormatException for anything that is
            // not an integer. Any status other than Cancelado gives false, and a rejection throws
            // inside Enviar.
            return await Enviar(int.Parse(codigoLancamento, CultureInfo.InvariantCulture), ServicoEnum.Cancelar) == StatusNfse.Cancelado;
        }

        /// <summary>
        /// The steps run in order: required settings (throws if missing), the queue payload, the
        /// call, a raise on a null answer, then the invoice update. The rejection check comes only
        /// after that update, so a rejected note is still recorded with its status before the
        /// exception.
        /// </summary>
        private async Task<StatusNfse> Enviar(int codigoLancamento, ServicoEnum servico)
        {
            var configuracao = ObterConfiguracao();
            var fila = MontarFila(codigoLancamento, servico, configuracao);

            var resultado = await CriarApi(configuracao).InserirNotaFila(fila)
                ?? throw new ApiTalsaRoExcecao("A fila de NFS-e não retornou a nota.");

            var status = StatusDaFila(resultado.Status);
            using (var contexto = new BancoContexto())
            {
                var atualizacao = contexto.GetTable<NotaFiscal>()
                    .Where(x => x.Codigo == codigoLancamento)
                    .Set(x => x.StatusNfse, status)
                    .Set(x => x.NumeroNfse, resultado.NumeroNota)
                    .Set(x => x.ProtocoloNfse, resultado.Protocolo)
                    .Set(x => x.CodigoVerificacaoNfse, resultado.CodigoVerificador);

                // A missing or unparsable emission date leaves the stored date untouched instead
                // of clearing it.
                if (DateTime.TryParse(resultado.DataEmissao, CultureInfo.InvariantCulture, DateTimeStyles.None, out var emissao))
                    atualizacao = atualizacao.Set(x => x.DataEmissaoNfse, emissao);
                // Cancellation is stamped with the server's local time, not with a date from the
                // answer.
                if (status == StatusNfse.Cancelado)
                    atualizacao = atualizacao.Set(x => x.CancelamentoNfse, true).Set(x => x.DataCancelamentoNfse, DateTime.Now);

                atualizacao.Update();
            }

            if (status == StatusNfse.ProcessadoComErro)
                throw new ApiTalsaRoExcecao($"NFS-e rejeitada: {resultado.Descricao ?? resultado.RespostaWebService}");
            return status;
        }

        // The queue's status (StatusRetornoFilaEnum) as the invoice's NFS-e status.
        private static StatusNfse StatusDaFila(int status)
        {
            // Substituida counts as authorised and Inutilizada as cancelled. Every other value,
            // including numbers outside the enum, becomes ProcessadoComErro, which makes Enviar
            // throw.
            switch ((StatusRetornoFilaEnum)status)
            {
                case StatusRetornoFilaEnum.Emitir:
                case StatusRetornoFilaEnum.Substituida:
                    return StatusNfse.Autorizado;
                case StatusRetornoFilaEnum.Cancelada:
                case StatusRetornoFilaEnum.Inutilizada:
                    return StatusNfse.Cancelado;
                case StatusRetornoFilaEnum.EmProcessamento:
                    return StatusNfse.EmProcessamento;
                default:
                    return StatusNfse.ProcessadoComErro;
            }
        }

        /// <summary>
        /// Every request, consultation and cancellation included, carries the full note: branch as
        /// provider, customer as taker, one service per line. A missing invoice or customer throws
        /// before anything is sent.
        /// </summary>
        private FilaDto MontarFila(int codigoLancamento, ServicoEnum servico, ConfiguracaoNfse configuracao)
        {
            var filial = ObterFilial();
            using (var contexto = new BancoContexto())
            {
                var nota = contexto.GetTable<NotaFiscal>()
                    .Where(x => x.Codigo == codigoLancamento)
                    .Select(x => new { x.Codigo, x.CodigoEntidade, x.NumeroDocumento, x.CodigoSerieNota, x.DataEmissao })
                    .FirstOrDefault()
                    ?? throw new InvalidOperationException($"Nota {codigoLancamento} não encontrada.");

                var cliente = contexto.GetTable<Entidade>()
                    .Where(x => x.Codigo == nota.CodigoEntidade)
                    .Select(x => new { x.Nome, x.NumeroCPFCNPJ, x.InscricaoMunicipal, x.InscricaoEstadual, x.Endereco, x.NumeroEndereco, x.Bairro, x.CEP, x.DescricaoComplemento, x.Email, x.Telefone, x.NumeroDdd })
                    .FirstOrDefault()
                    ?? throw new InvalidOperationException($"Cliente {nota.CodigoEntidade} não encontrado.");

                var tomador = new Tomador
                {
                    RazaoSocial = cliente.Nome,
                    CpfCnpj = SomenteDigitos(cliente.NumeroCPFCNPJ),
                    Im = cliente.InscricaoMunicipal,
                    Ie = cliente.InscricaoEstadual,
                    Endereco = new Endereco { Logradouro = cliente.Endereco, Numero = cliente.NumeroEndereco?.ToString(CultureInfo.InvariantCulture), Bairro = cliente.Bairro, CEP = cliente.CEP, Complemento = cliente.DescricaoComplemento },
                    Contato = new Contato { Email = cliente.Email, Telefone = cliente.Telefone, TelefoneDdd = cliente.NumeroDdd }
                };

                // Left join on Material: a service code without a material row still yields a
                // line, with a null description.
                var servicos = (from s in contexto.GetTable<NotaFiscalServico>()
                                where s.CodigoLancamento == codigoLancamento
                                from m in contexto.GetTable<Material>().Where(m => m.Codigo == s.CodigoServico).DefaultIfEmpty()
                                orderby s.CodigoItem
                                select new { s.CodigoItem, s.CodigoServico, m.Descricao, s.Quantidade, s.ValorUnitario, s.ValorTotal, s.ValorDesconto, s.AliquotaIss, s.ValorBaseCalculoIss, s.ValorIss, s.ValorIssRetido })
                               .ToList();

                // The invoice code goes out as MivorioId and again as the note's CodigoLancamento.
                // VersaoId throws here when the layout version is not configured.
                return new FilaDto
                {
                    InscricaoFederalCertificado = configuracao.NumeroCpfCnpj,
                    MivorioId = codigoLancamento.ToString(CultureInfo.InvariantCulture),
                    Sistema = SistemaEnum.Nfse,
                    Servico = servico,
                    VersaoId = VersaoId(configuracao.VersaoSoftwareNfse),
                    Nfse = new List<NotaFiscalServicoDto>
                    {
                        new NotaFiscalServicoDto
                        {
                            // Any Ambiente other than 1 is sent as homologation.
                            Homologacao = configuracao.Ambiente != 1,
                            CodigoIbgeCidade = filial.CodigoRaisFilial ?? 0,
                            Prestador = new Prestador
                            {
                                RazaoSocial = filial.Descricao,
                                CpfCnpj = SomenteDigitos(filial.NumeroCpfCnpj),
                                CodigoMunicipio = filial.CodigoRaisFilial?.ToString(CultureInfo.InvariantCulture)
                            },
                            Notas = new List<Nota>
                            {
                                new Nota
                                {
                                    // Totals are sums of the lines, formatted by Valor: lines of
                                    // 100 and 50.5 give ValorTotalNota "150.50". A line is marked
                                    // as ISS retained ("1") only when its retained value is above
                                    // zero, otherwise "2". A null ISS base falls back to the line
                                    // total, and a null rate to 0.
                                    CodigoLancamento = nota.Codigo.ToString(CultureInfo.InvariantCulture),
                                    NumeroRps = nota.NumeroDocumento,
                                    Serie = nota.CodigoSerieNota,
                                    DataEmissao = nota.DataEmissao,
                                    IdentificacaoRps = new IdentificacaoRps { Numero = nota.NumeroDocumento, Serie = nota.CodigoSerieNota },
                                    ValorTotalNota = Valor(servicos.Sum(s => s.ValorTotal)),
                                    ValorDesconto = Valor(servicos.Sum(s => s.ValorDesconto)),
                                    Tomador = tomador,
                                    Servicos = servicos.Select(s => new ServicoNotaFiscal
                                    {
                                        NumeroSequencialItemServico = s.CodigoItem.ToString(CultureInfo.InvariantCulture),
                                        ItemServico = s.CodigoServico.ToString(CultureInfo.InvariantCulture),
                                        Discriminacao = s.Descricao,
                                        DescricaoServico = s.Descricao,
                                        Quantidade = s.Quantidade.ToString(CultureInfo.InvariantCulture),
                                        ValorUnitario = Valor(s.ValorUnitario),
                                        ValorServico = Valor(s.ValorTotal),
                                        DescontoIncondicionado = Valor(s.ValorDesconto),
                                        BaseCalculo = Valor(s.ValorBaseCalculoIss ?? s.ValorTotal),
                                        Aliquota = Valor(s.AliquotaIss ?? 0m),
                                        ValorIss = Valor(s.ValorIss),
                                        ValorIssRetido = Valor(s.ValorIssRetido),
                                        IssRetido = s.ValorIssRetido > 0 ? "1" : "2",
                                        CodigoMunicipioPrestacaoServico = filial.CodigoRaisFilial?.ToString(CultureInfo.InvariantCulture)
                                    }).ToList()
                                }
                            }
                        }
                    }
                };
            }
        }

        // The version is kept on the settings screen as "Descricao (Id)".
        private static decimal VersaoId(string versao)
        {
            // Takes the digits inside the parentheses that end the text, trailing spaces allowed.
            // "Layout X (12) " gives 12, while "Layout X" or "(12) Layout X" fail the match.
            var id = Regex.Match(versao ?? "", @"\((\d+)\)\s*$");
            if (!id.Success)
                throw new InvalidOperationException("Versão do software da NFS-e não configurada. Verifique as configurações da NFS-e.");
            return decimal.Parse(id.Groups[1].Value, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Always a dot decimal separator and two places, whatever the server culture, with no
        /// grouping: 1234.5 becomes "1234.50".
        /// </summary>
        private static string Valor(decimal valor) => valor.ToString("0.00", CultureInfo.InvariantCulture);

        /// <summary>
        /// The emission paths pass the settings they already loaded. The lookups and the
        /// registration pass nothing and use the optional read, so with no settings row the API is
        /// built with null credentials.
        /// </summary>
        private ApiTalsaRo CriarApi(ConfiguracaoNfse configuracao = null)
        {
            configuracao = configuracao ?? ObterConfiguracao(false);
            return new ApiTalsaRo(new Autenticacao(configuracao?.NumeroCpfCnpj, configuracao?.Senha, configuracao?.ChaveAcesso));
        }

        /// <summary>
        /// Only the fields the class uses are projected. With obrigatoria false, a missing row
        /// returns null instead of throwing.
        /// </summary>
        private ConfiguracaoNfse ObterConfiguracao(bool obrigatoria = true)
        {
            using (var contexto = new BancoContexto())
            {
                var configuracao = contexto.GetTable<ConfiguracaoNfse>()
                    .Where(x => x.CodigoEmpresa == _codigoEmpresa && x.CodigoFilial == _codigoFilial)
                    .Select(x => new ConfiguracaoNfse { Ambiente = x.Ambiente, NumeroCpfCnpj = x.NumeroCpfCnpj, ChaveAcesso = x.ChaveAcesso, Senha = x.Senha, VersaoSoftwareNfse = x.VersaoSoftwareNfse })
                    .FirstOrDefault();

                if (configuracao == null && obrigatoria)
                    throw new InvalidOperationException($"Configuração da NFS-e não encontrada para a empresa {_codigoEmpresa}, filial {_codigoFilial}.");
                return configuracao;
            }
        }

        /// <summary>
        /// Projects the branch's description, CNPJ and city code; a missing row throws.
        /// </summary>
        private FilialDadosFiscais ObterFilial()
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<FilialDadosFiscais>()
                    .Where(x => x.CodigoEmpresa == _codigoEmpresa && x.CodigoFilial == _codigoFilial)
                    .Select(x => new FilialDadosFiscais { Descricao = x.Descricao, NumeroCpfCnpj = x.NumeroCpfCnpj, CodigoRaisFilial = x.CodigoRaisFilial })
                    .FirstOrDefault()
                    ?? throw new InvalidOperationException($"Filial {_codigoFilial} da empresa {_codigoEmpresa} não encontrada.");
        }

        /// <summary>
        /// Keeps digits only and leaves null as null: "12.345.678/0001-90" becomes
        /// "12345678000190".
        /// </summary>
        private static string SomenteDigitos(string texto) =>
            texto == null ? null : new string(texto.Where(char.IsDigit).ToArray());
    }
}
