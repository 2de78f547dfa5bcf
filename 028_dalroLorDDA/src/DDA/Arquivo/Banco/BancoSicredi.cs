/*
 * Parses the text of a bank return file into typed segment records. LerRetorno splits the text
 * into lines and sorts each line into a bucket by the segment letter in column 14, with J lines
 * split into J and J52 by columns 18-19. It then turns each bucket into records in a fixed order:
 * A, then J, then J52, then O. Every field is read by 1-based, inclusive column positions through
 * ExtrairSubstring, and an occurrence code in columns 231-240 of A, J and O lines is translated
 * through _ocorrencias. J lines also trigger two lookups through the connection string to find the
 * matching posting code. The line buckets and result lists are never cleared, so a second
 * LerRetorno on the same instance parses the earlier lines again and appends their records once
 * more.
 */
using System;
using System.Collections.Generic;
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Servico;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.ServicosBancarios.Segmento_J52;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;

namespace dalroLor_DDA.DDA.Arquivo.Banco
{
   public class BancoSicredi
    {
        /// <summary>
        /// Connection string, used only to build the lookup objects in BuscarNumeroParcelaTransacao
        /// and BuscarDocumentoTransacao.
        /// </summary>
        private string _conexao;
        private clsUtils _utilitarios;
        /// <summary>
        /// Raw lines per segment, filled by SepararSegmentos and read by the matching Carrega
        /// method; lines from every call accumulate here.
        /// </summary>
        private List<string> _linhaSegmentoA;
        private List<string> _linhaSegmentoJ;
        private List<string> _linhaSegmentoJ52;
        private List<string> _linhaSegmentoO;
        /// <summary>
        /// Parsed results, exposed as public fields and only ever appended to; each record gets its
        /// own new control and service objects.
        /// </summary>
        public List<clsSegmentoA> _segmentosA;
        public List<clsSegmentoJ> _segmentosJ;
        public List<clsSegmentoJ52> _segmentosJ52;
        public List<SegmentoO>  _segmentosO;

        /// <summary>
        /// Maps a trimmed occurrence field to its description; for example "BD" followed by eight
        /// spaces trims to "BD" and yields "INCLUSÃO EFETUADA COM SUCESSO" after ToUpper. A field
        /// holding more than one code, such as "00BD", matches no key. Because collection
        /// initializers call Add, a repeated key here would throw ArgumentException whenever an
        /// instance is built.
        /// </summary>
        private Dictionary<string, string> _ocorrencias = new Dictionary<string, string>()
                                        {{"00", "Crédito ou Débito Efetivado"},
                                         {"01", "Insuficiência de Fundos - Débito Não Efetuado"},
                                         {"02", "Crédito ou Débito Cancelado pelo Pagador/Credor"},
                                         {"03", "Débito Autorizado pela Agência - Efetuado"},
                                         {"AA", "Controle Inválido"},
                                         {"AB", "Tipo de Operação Inválido"},
                                         {"AC", "Tipo de Serviço Inválido"},
                                         {"AD", "Forma de Lançamento Inválida"},
                                         {"AE", "Tipo/Número de Inscrição Inválido (gerado na crítica ou para informar rejeição)*"},
                                         {"AF", "Código de Convênio Inválido"},
                                         {"AG", "Agência/Conta Corrente/DV Inválido"},
                                         {"AH", "Número Sequencial do Registro no Lote Inválido"},
                                         {"AI", "Código de Segmento de Detalhe Inválido"},
                                         {"AJ", "Tipo de Movimento Inválido"},
                                         {"AK", "Código da Câmara de Compensação do Banco do Favorecido/Depositário Inválido"},
                                         {"AL", "Código do Banco do Favorecido, Instituição de Pagamento ou Depositário Inválido"},
                                         {"AM", "Agência Mantenedora da Conta Corrente do Favorecido Inválida"},
                                         {"AN", "Conta Corrente/DV /Conta de Pagamento do Favorecido Inválido"},
                                         {"AO", "Nome do Favorecido não Informado"},
                                         {"AP", "Data Lançamento Inválida/Vencimento Inválido/Data de Pagamento não permitida."},
                                         {"AQ", "Tipo/Quantidade da Moeda Inválido"},
                                         {"AR", "Valor do Lançamento Inválido/Divergente/Zerado"},
                                         {"AS", "Aviso ao Favorecido - Identificação Inválida"},
                                         {"AT", "Tipo/Número de Inscrição do Favorecido/Contribuinte Inválido"},
                                         {"AU", "Logradouro do Favorecido não Informado"},
                                         {"AV", "Número do Local do Favorecido não Informado"},
                                         {"AW", "Cidade do Favorecido não Informada"},
                                         {"AX", "CEP/Complemento do Favorecido Inválido"},
                                         {"AY", "Sigla do Estado do Favorecido Inválido"},
                                         {"AZ", "Código/Nome do Banco Depositário Inválido"},
                                         {"A1", "Sequencial De Arq. Diverge Do Esperado"},
                                         {"A2", "Finalidade Do Doc/Ted Invalida"},
                                         {"A3", "Banco/Tipo Registro/Cod Rem-Ret Invalido"},
                                         {"A4", "Registro Do Arquivo Remessa Não Identificado"},
                                         {"A5", "Registro Header Não Encontrado"},
                                         {"A6", "Registro Trailler Não Encontrado"},
                                         {"A7", "Remessa Sem Registros Detalhe"},
                                         {"A8", "Arquivo Com Mais De Um Registro Header"},
                                         {"A9", "Arquivo Com Mais De Um Registro Trailler"},
                                         {"BB", "Número do Documento Inválido(Seu Número)"},
                                         {"BC", "Nosso Número Invalido"},
                                         {"BD", "Inclusão Efetuada com Sucesso"},
                                         {"BE", "Alteração Efetuada com Sucesso"},
                                         {"BF", "Exclusão Efetuada com Sucesso"},
                                         {"BG", "Agência/Conta Impedida Legalmente"},
                                         {"B1", "Bloqueado Pendente de Autorização"},
                                         {"B3", "Bloqueado pelo cliente"},
                                         {"B4", "Bloqueado pela captura de título da cobrança"},
                                         {"B8", "Bloqueado pela Validação de Tributos"},
                                         {"CA", "Código de barras - Código do Banco Inválido"},
                                         {"CB", "Código de barras - Código da Moeda Inválido"},
                                         {"CC", "Código de barras - Dígito Verificador Geral Inválido"},
                                         {"CD", "Código de barras - Valor do Título Inválido"},
                                         {"CE", "Código de barras - Campo Livre Inválido"},
                                         {"CF", "Valor do Documento/Principal/menor que o mínimo Inválido"},
                                         {"CH", "Valor do Desconto Inválido"},
                                         {"CI", "Valor de Mora Inválido"},
                                         {"CJ", "Valor da Multa Inválido"},
                                         {"CK", "Valor do IR Inválido"},
                                         {"CL", "Valor do ISS Inválido"},
                                         {"CG", "Valor do Abatimento inválido"},
                                         {"CM", "Valor do IOF Inválido"},
                                         {"CN", "Valor de Outras Deduções Inválido"},
                                         {"CO", "Valor de Outros Acréscimos Inválido"},
                                         {"HA", "Lote Não Aceito"},
                                         {"HB", "Inscrição da Empresa Inválida para o Contrato"},
                                         {"HC", "Convênio com a Empresa Inexistente/Inválido para o Contrato"},
                                         {"HD", "Agência/Conta Corrente da Empresa Inexistente/Inválida para o Contrato"},
                                         {"HE", "Tipo de Serviço Inválido para o Contrato"},
                                         {"HF", "Conta Corrente da Empresa com Saldo Insuficiente"},
                                         {"HG", "Lote de Serviço fora de Sequência"},
                                         {"HH", "Lote de Serviço Inválido"},
                                         {"HI", "Arquivo não aceito"},
                                         {"HJ", "Tipo de Registro Inválido"},
                                         {"HL", "Versão de Layout Inválida"},
                                         {"HU", "Data / hora de Envio Inválida"},
                                         {"IA", "Pagamento exclusive em Cartório."},
                                         {"IJ", "Competência ou Período de Referência ou Número da Parcela invalido"},
                                         {"IL", "Código Pagamento / Receita não numérico ou com zeros"},
                                         {"IM", "Município Invalido"},
                                         {"IN", "Número Declaração Invalido"},
                                         {"IO", "Número Etiqueta invalido"},
                                         {"IP", "Número Notificação invalido"},
                                         {"IQ", "Inscrição Estadual invalida"},
                                         {"IR", "Dívida Ativa Invalida"},
                                         {"IS", "Valor Honorários ou Outros Acréscimos invalido"},
                                         {"IT", "Período Apuração invalido"},
                                         {"IU", "Valor ou Percentual da Receita invalido"},
                                         {"IV", "Número referência invalida"},
                                         {"PA", "Pix não efetivado"},
                                         {"PB", "Transação interrompida devido a erro no PSP do Recebedor"},
                                         {"PC", "Número da conta transacional encerrada no PSP do Recebedor"},
                                         {"PD", "Tipo incorreto para a conta transacional especificada"},
                                         {"PE", "Tipo de transação não é suportado/autorizado na conta transacional especificada"},
                                         {"PF", "CPF/CNPJ do usuário recebedor não é consistente com o titular da conta transacional especificada"},
                                         {"PG", "CPF/CNPJ do usuário recebedor incorreto"},
                                         {"PH", "Ordem rejeitada pelo PSP do Recebedor"},
                                         {"PI", "ISPB do PSP do Pagador inválido ou inexistente"},
                                         {"PJ", "Chave não cadastrada no DICT"},
                                         {"PK", "Qr Code Invalido/Vencido"},
                                         {"PL", "Forma De Iniciação Invalida"},
                                         {"PM", "Chave inválida ou inválida para o Favorecido"},
                                         {"PN", "Chave De Pagamento Não Informada"},
                                         {"SC", "Validação parcial"},
                                         {"TA", "Lote não Aceito - Totais do Lote com Diferença"},
                                         {"W1", "Sequencial De Arq. Diverge Do Esperado"},
                                         {"WW", "Duplicidade De Sequencial De Arquivo"},
                                         {"XB", "Número de Inscrição do Contribuinte Inválido"},
                                         {"XC", "Código do Pagamento ou Competência ou Número de Inscrição Inválido"},
                                         {"XF", "Código do Pagamento, Competência não Numérico ou igual a zeros"},
                                         {"YA", "Título não Encontrado"},
                                         {"YB", "Identificação Registro Opcional Inválido"},
                                         {"YC", "Código Padrão Inválido"},
                                         {"YD", "Código de Ocorrência Inválido"},
                                         {"YE", "Complemento de Ocorrência Inválido"},
                                         {"YF", "Alegação já Informada"},
                                         {"ZA", "Transferência Devolvida"},
                                         {"ZB", "Transferência mesma titularidade não permitida"},
                                         {"ZC", "Código pagamento Tributo inválido"},
                                         {"ZD", "Competência Inválida"},
                                         {"ZE", "Título Bloqueado na base"},
                                         {"ZF", "Sistema em Contingência – Título com valor maior que referência"},
                                         {"ZG", "Sistema em Contingência – Título vencido (pagamento de cobrança)"},
                                         {"ZH", "Sistema em contingência - Título indexado"},
                                         {"ZI", "Beneficiário divergente"},
                                         {"ZJ", "Limite de pagamentos parciais excedido"},
                                         {"ZK", "Título já liquidado"},
                                         {"ZT", "Valor “outras entidades” inválido"},
                                         {"ZU", "Sistema Origem Inválido"},
                                         {"ZW", "Banco Destino não recebe DOC"},
                                         {"ZX", "Banco Destino inoperante para DOC"},
                                         {"ZY", "Código do Histórico de Crédito Invalido"},
                                         {"ZV", "Autorização iniciada no Internet Banking"},
                                         {"Z0", "Conta com bloqueio*"},
                                         {"Z1", "Conta fechada. É necessário ativar a conta*"},
                                         {"Z2", "Conta com movimento controlado*"},


                                         {"Z3", "Conta cancelada*"},
                                         {"Z4", "Registro inconsistente (Título)*"},
                                         {"Z5", "Apresentação indevida (Título)*"},
                                         {"Z6", "Dados do destinatário inválidos*"},
                                         {"Z7", "Agência ou conta destinatária do crédito inválida*"},
                                         {"Z8", "Divergência na titularidade*"},
                                         {"Z9", "Conta destinatária do crédito encerrada*"},
                                         {"99", "Bloqueado Outros Motivos"}};

        /// <summary>
        /// Only stores the connection string and creates empty lists; no database work happens
        /// until CarregaSegmentoJ runs.
        /// </summary>
        public BancoSicredi(string conexao)
        {
            _conexao = conexao;
            _utilitarios = new clsUtils();
            _linhaSegmentoA = new List<string>();
            _linhaSegmentoJ = new List<string>();
            _linhaSegmentoJ52 = new List<string>();
            _linhaSegmentoO = new List<string>();
            _segmentosA = new List<clsSegmentoA>();
            _segmentosJ = new List<clsSegmentoJ>();
            _segmentosJ52 = new List<clsSegmentoJ52>();
            _segmentosO = new List<SegmentoO>();
        }

        /// <summary>
        /// The order matters: the buckets must be filled before the Carrega methods read them. If a
        /// Carrega method throws, the later ones do not run, but records already parsed stay in
        /// their lists.
        /// </summary>
        public void LerRetorno(string arquivo)
        {
            var listaLinhas = SepararLinhas(arquivo);
            SepararSegmentos(listaLinhas);
            CarregaSegmentoA();
            CarregaSegmentoJ();
            CarregaSegmentoJ52();
            CarregaSegmentoO();
        }

        /// <summary>
        /// Lines shorter than 14 characters are skipped, as are lines whose column 14 holds any
        /// other letter. For example, header, trailer and B lines match no case. The letter test
        /// ignores case, but the segment stored later keeps the original character.
        /// </summary>
        public void SepararSegmentos(List<string> listaLinhas)
        {
            foreach (var linha in listaLinhas)
            {
                if (linha.Length >= 14)
                {
                    var charVerificador = char.ToUpperInvariant(linha[13]);
                    switch (charVerificador)
                    {
                        case 'A':
                            _linhaSegmentoA.Add(linha);
                            break;
                        case 'J':
                            // A J line shorter than 19 characters makes Substring throw
                            // ArgumentOutOfRangeException here, and nothing catches it before
                            // LerRetorno returns.
                            if (ExtrairSubstring(linha, 18, 19) == "52")
                            {
                                _linhaSegmentoJ52.Add(linha);
                            }
                            else
                            {
                                _linhaSegmentoJ.Add(linha);
                            }
                            break;
                        case 'O':
                            _linhaSegmentoO.Add(linha);
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Virtual, so a subclass can replace the database lookup. CarregaSegmentoJ passes the
        /// untrimmed 20-character SeuNumero field as the id.
        /// </summary>
        public virtual FinanceiroTitulosAPagarParcelas BuscarNumeroParcelaTransacao(string id)
        {
            var parcela = new TitulosAPagarParcelas(_conexao);
            return parcela.BuscarRegistroParcelaTransacaoDDA(id);
        }
        /// <summary>
        /// Also virtual; it receives the cdLancamento found on the installment and returns the
        /// title record whose cdLancamento CarregaSegmentoJ copies.
        /// </summary>
        public virtual FinanceiroTitulosAPagar BuscarDocumentoTransacao(int lancamento)
        {
            var documento = new TitulosAPagar(_conexao);
            return documento.BuscarRegistroTituloAPagar(lancamento);
        }
        /// <summary>
        /// Splits only on "\r\n": text with bare "\n" endings stays one long line and is classified
        /// by its column 14 alone. RemoveEmptyEntries drops blank lines and the empty entry after a
        /// trailing line break.
        /// </summary>
        private List<string> SepararLinhas(string arquivo)
        {
            var linhas = arquivo.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
            return new List<string>(linhas);
        }

        /// <summary>
        /// Turns 1-based inclusive positions into Substring's 0-based start and length. For
        /// example, (231, 240) becomes Substring(230, 10), which needs a line of at least 240
        /// characters. If the end is past the line, it throws ArgumentOutOfRangeException.
        /// </summary>
        private string ExtrairSubstring(string input, int startIndex, int endIndex)
        {
            return input.Substring(startIndex - 1 , (endIndex + 1) - startIndex);
        }


        /// <summary>
        /// Builds one clsSegmentoA per A line. Any failure is wrapped in a general Exception with
        /// the original as InnerException. The lines after the failing one are not parsed, while
        /// records added before it remain in _segmentosA.
        /// </summary>
        public void CarregaSegmentoA()
        {
            try
            {
                foreach (var linha in _linhaSegmentoA)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade favorecido = new clsEntidade();
                    clsConta contaFavorecido = new clsConta();
                    clsCredito lancamento = new clsCredito();
                    // Columns 1-17 share one layout across A, J and O lines: bank 1-3, batch 4-7,
                    // record type 8, sequence 9-13, segment 14, movement type 15, movement code
                    // 16-17.
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);
                    servico.TipoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 15, 15));
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));
                    // Columns 18-43 describe the payee's account: clearing house, bank, branch and
                    // check digit, account and check digit, and a combined branch/account digit.
                    contaFavorecido.CamaraCentralizadora = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 18, 20));
                    contaFavorecido.NrBanco = ExtrairSubstring(linha, 21, 23);
                    contaFavorecido.NrAgencia = ExtrairSubstring(linha, 24, 28);
                    contaFavorecido.DVAgencia = ExtrairSubstring(linha, 29, 29);
                    contaFavorecido.NrConta = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 30, 41));
                    contaFavorecido.DVConta = ExtrairSubstring(linha, 42, 42);
                    contaFavorecido.DVAgConta = ExtrairSubstring(linha, 43, 43);
                    favorecido.Nome = ExtrairSubstring(linha, 44, 73);
                    // Trimmed here, unlike the SeuNumero read by CarregaSegmentoJ, and reused as
                    // NrDocumentoRetorno.
                    lancamento.SeuNumero = ExtrairSubstring(linha, 74, 93).Trim();
                    lancamento.DataPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 94, 101), true);
                    lancamento.TipoMoeda = ExtrairSubstring(linha, 102, 104);
                    lancamento.QtdMoeda = _utilitarios.convertToDouble(ExtrairSubstring(linha, 105, 119));
                    lancamento.ValorPagamento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 120, 134));
                    lancamento.NossoNumero = ExtrairSubstring(linha, 135, 154);
                    lancamento.DataRealPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 155, 162), true);
                    lancamento.ValorRealPagamento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 163, 177));
                    // Columns 178-230 are kept as raw strings with any padding; none of them is
                    // converted or checked.
                    var informacao = ExtrairSubstring(linha, 178, 217);
                    var CodigoFinalidadeDOC = ExtrairSubstring(linha, 218, 219);
                    var CodigoFinalidadeTED = ExtrairSubstring(linha, 220, 224);
                    var CodigoFinalidadeComplementar = ExtrairSubstring(linha, 225, 226);
                    var CNAB = ExtrairSubstring(linha, 227, 229);
                    var Aviso = ExtrairSubstring(linha, 230, 230);
                    string mensagem;
                    string ocorrencia;
                    // A known code gives its description in upper case. An unknown code keeps the
                    // raw 10-character field with its padding; for example, "ZZ" followed by eight
                    // spaces is stored exactly as read.
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha,231,240).Trim(), out ocorrencia))
                    {
                        mensagem = ocorrencia.ToUpper();
                    }
                    else
                    {
                        mensagem = ExtrairSubstring(linha, 231, 240);
                    }
                    // NrDocumentoRetorno and Credito.SeuNumero hold the same trimmed value.
                    _segmentosA.Add(new clsSegmentoA
                    {
                        Controle = controle,
                        Servico = servico,
                        Favorecido = favorecido,
                        ContaFavorecido = contaFavorecido,
                        Credito = lancamento,
                        NrDocumentoRetorno = lancamento.SeuNumero,
                        Informacao = informacao,
                        CodigoFinalidadeDOC = CodigoFinalidadeDOC,
                        CodigoFinalidadeTED = CodigoFinalidadeTED,
                        CodigoFinalidadeComplementar = CodigoFinalidadeComplementar,
                        CNAB = CNAB,
                        Aviso = Aviso,
                        Ocorrencia = mensagem
                    });

                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Builds one clsSegmentoJ per J line and fills its fields directly. Each line may cost two
        /// database lookups before the record is added, and failures are wrapped the same way as in
        /// CarregaSegmentoA.
        /// </summary>
        public void CarregaSegmentoJ()
        {
            try
            {
                foreach (var linha in _linhaSegmentoJ)
                {
                    var controle = new clsControle();
                    var servico = new clsServico();
                    var beneficiario = new clsEntidade();
                    var lancamento = new clsSegmentoJ();
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);
                    servico.TipoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 15, 15));
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));
                    // Columns 18-61 are taken as one 44-character block; CarregaSegmentoO reads
                    // the same span as its barcode.
                    lancamento.NrBancoCodigoBarra = ExtrairSubstring(linha, 18, 61);
                    lancamento.NomeCedente = ExtrairSubstring(linha, 62, 91);
                    lancamento.DataDeVencimento = _utilitarios.convertToDate(ExtrairSubstring(linha,92, 99), true);
                    lancamento.ValorTitulo = _utilitarios.convertToDouble(ExtrairSubstring(linha, 100, 114));
                    lancamento.Desconto = _utilitarios.convertToDouble(ExtrairSubstring(linha, 115, 129));
                    lancamento.Multa = _utilitarios.convertToDouble(ExtrairSubstring(linha, 130, 144));
                    lancamento.DataPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 145, 152), true);
                    lancamento.ValorPagamento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 153, 167));
                    // Uses Convert.ToInt64 instead of the utility converters, so a blank or
                    // non-numeric field throws FormatException. That exception ends the loop
                    // through the catch below.
                    lancamento.QtdMoeda = Convert.ToInt64(ExtrairSubstring(linha, 168, 182));
                    lancamento.SeuNumero = ExtrairSubstring(linha, 183, 202);
                    lancamento.NossoNumero = ExtrairSubstring(linha, 203, 222);
                    lancamento.CodigoMoeda = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 223, 224));
                    // CodigoLancamento is set only when the installment is found with a non-zero
                    // cdLancamento and the title found from that code also has a non-zero
                    // cdLancamento. Otherwise the field keeps whatever value clsSegmentoJ starts
                    // with.
                    var parcela = BuscarNumeroParcelaTransacao((lancamento.SeuNumero));
                    if (parcela != null)
                    {
                        if (parcela.cdLancamento != 0)
                        {
                            var documento = BuscarDocumentoTransacao(parcela.cdLancamento);
                            if (documento != null)
                            {
                                if (documento.cdLancamento != 0)
                                {
                                    lancamento.CodigoLancamento = documento.cdLancamento.ToString();
                                }
                            }
                        }
                    }
                    string ocorrencia;
                    // Unlike segment A, an unknown code leaves Ocorrencia untouched instead of
                    // storing the raw field.
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha, 231, 240).Trim(), out ocorrencia))
                    {
                        lancamento.Ocorrencia = ocorrencia.ToUpper();
                    }
                    // Control and service are attached only after every field parsed and the
                    // lookups returned, so a line that throws adds nothing.
                    lancamento.Controle = controle;
                    lancamento.Servico = servico;
                    _segmentosJ.Add(lancamento);

                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex);
            }
        }


        /// <summary>
        /// Builds one clsSegmentoJ52 per J52 line with three parties, each laid out as a
        /// 1-character inscription type, a 15-character document and a 40-character name. These sit
        /// in columns 20-75, 76-131 and 132-187. No occurrence lookup is done, so these lines only
        /// need 187 characters.
        /// </summary>
        public void CarregaSegmentoJ52()
        {
            try
            {
                foreach (var linha in _linhaSegmentoJ52)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsFornecedor sacado = new clsFornecedor();
                    clsFornecedor cedente = new clsFornecedor();
                    clsFornecedor sacador = new clsFornecedor();
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    // Joins column 14 with columns 18-19, so a line sorted here stores "J52" as
                    // its segment.
                    servico.Segmento = ExtrairSubstring(linha, 14, 14) + ExtrairSubstring(linha, 18, 19);
                    // Column 15 (movement type) is not read for J52 lines, so
                    // servico.TipoMovimento keeps its initial value.
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));
                    sacado.DadosPessoais.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 20, 20));
                    sacado.DadosPessoais.NrCpfCnpj = ExtrairSubstring(linha, 21, 35);
                    sacado.DadosPessoais.Nome = ExtrairSubstring(linha, 36, 75);
                    cedente.DadosPessoais.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 76, 76));
                    cedente.DadosPessoais.NrCpfCnpj = ExtrairSubstring(linha, 77, 91);
                    cedente.DadosPessoais.Nome = ExtrairSubstring(linha, 92, 131);
                    sacador.DadosPessoais.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 132, 132));
                    sacador.DadosPessoais.NrCpfCnpj = ExtrairSubstring(linha, 133, 147);
                    sacador.DadosPessoais.Nome = ExtrairSubstring(linha, 148, 187);
                    _segmentosJ52.Add(new clsSegmentoJ52
                    {
                        Controle = controle,
                        Servico = servico,
                        Sacado = sacado,
                        Cedente = cedente,
                        Sacador = sacador
                    });

                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J52.", ex);
            }
        }

        /// <summary>
        /// Builds one SegmentoO per O line, using the same control and service layout and the same
        /// failure wrapping as the other Carrega methods.
        /// </summary>
        public void CarregaSegmentoO()
        {
            try
            {
                foreach (var linha in _linhaSegmentoO)
                {
                    var controle = new clsControle();
                    var servico = new clsServico();
                    var concessionaria = new SegmentoO();
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);
                    servico.TipoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 15, 15));
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));
                    concessionaria.CodigoBarras = ExtrairSubstring(linha, 18, 61);
                    concessionaria.NomeConcessionaria = ExtrairSubstring(linha, 62, 91);
                    // Both dates are stored as the ToString text of the parsed value rather than
                    // as dates, so their format follows that type's default formatting.
                    concessionaria.DataVencimento = _utilitarios.convertToDate(ExtrairSubstring(linha, 92, 99), true).ToString();
                    concessionaria.DataPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 100, 107), true).ToString();
                    concessionaria.ValorPago = _utilitarios.convertToDouble(ExtrairSubstring(linha, 108, 122));
                    concessionaria.SeuNumero = ExtrairSubstring(linha, 123, 142);
                    concessionaria.NossoNumero = ExtrairSubstring(linha, 143, 162);
                    string ocorrencia;
                    // As in segment J, an unknown code leaves Ocorrencia unset. Reading columns
                    // 231-240 means an O line must be at least 240 characters long.
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha, 231, 240).Trim(), out ocorrencia))
                    {
                        concessionaria.Ocorrencia = ocorrencia.ToUpper();
                    }
                    // Attached after parsing, so a line that fails partway leaves no partial
                    // record in _segmentosO.
                    concessionaria.Controle = controle;
                    concessionaria.Servico = servico;                 
                    _segmentosO.Add(concessionaria);

                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento O.", ex);
            }
        }
    }
}
