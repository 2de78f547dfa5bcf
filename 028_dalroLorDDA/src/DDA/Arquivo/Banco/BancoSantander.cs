namespace dalroLor_DDA.DDA.Arquivo.Banco
{
    using global::System;
    using global::System.Collections.Generic;
    using dalroLor_DDA.Utilidades;
    using dalroLor_DDA.Layout.ControleServico;
    using dalroLor_DDA.Entidade;
    using dalroLor_DDA.ContaBancaria;
    using dalroLor_DDA.ServicosBancarios.Segmento_A;
    using Mivorio.Empresarial.Dominio.Entidades;
    using global::System.Globalization;
    using Mivorio.Empresarial.Servico;
    using dalroLor_DDA.ServicosBancarios.Segmento_B;
    using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
    using dalroLor_DDA.ServicosBancarios.Segmento_C;
    using dalroLor_DDA.ServicosBancarios.Segmento_J;
    using dalroLor_DDA.ServicosBancarios.Segmento_J52;
    using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
    using dalroLor_DDA.DDA.ServicosBancarios.Segmento_Z;

    /// <summary>
    /// Classe responsável por realizar a leitura do arquivo de retorno DDA do Santander.
    /// </summary>
    public class BancoSantander 
    {
        /// <summary>
        /// Utilizada para passar o banco de dados de conexão.
        /// </summary>
        private string _conexao;

        /// <summary>
        /// Utilitários para conversão dos valores extraídos das linhas do arquivo de retorno.
        /// </summary>
        private clsUtils _utilitarios;

        // Utilizados para carregar os arrays com os segmentos a serem processados.
        private List<string> _linhaSegmentoA;
        private List<string> _linhaSegmentoB;
        private List<string> _linhaSegmentoC;
        private List<string> _linhaSegmentoJ;
        private List<string> _linhaSegmentoJ52;
        private List<string> _linhaSegmentoO;
        private List<string> _linhaSegmentoN;
        private List<string> _linhaSegmentoZ;

        // Utilizados para colocar os segmentos processados da linha na lista dos segmentos específicos.
        public List<clsSegmentoA> _segmentosA;
        public List<clsSegmentoB> _segmentosB;
        public List<clsSegmentoC> _segmentosC;
        public List<clsSegmentoJ> _segmentosJ;
        public List<clsSegmentoJ52> _segmentosJ52;
        public List<SegmentoO> _segmentosO;
        public List<SegmentoN> _segmentosN;
        public List<SegmentoZ> _segmentosZ;

        // Dicionário de ocorrencias padrão do Santander.
        private System.Collections.Generic.Dictionary<string, string> _ocorrencias = new Dictionary<string, string>
        {
            {"00", "Crédito ou Débito Efetivado"},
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
            {"99", "Bloqueado Outros Motivos"}
        };

        public BancoSantander(string conexao)
        {
            _conexao = conexao;

            _utilitarios = new clsUtils();

            _linhaSegmentoA = new List<string>();
            _linhaSegmentoB = new List<string>();
            _linhaSegmentoC = new List<string>();
            _linhaSegmentoJ = new List<string>();
            _linhaSegmentoJ52 = new List<string>();
            _linhaSegmentoO = new List<string>();
            _linhaSegmentoN = new List<string>();
            _linhaSegmentoZ = new List<string>();

            _segmentosA = new List<clsSegmentoA>();
            _segmentosB = new List<clsSegmentoB>();
            _segmentosC = new List<clsSegmentoC>();
            _segmentosJ = new List<clsSegmentoJ>();
            _segmentosJ52 = new List<clsSegmentoJ52>();
            _segmentosO = new List<SegmentoO>();
            _segmentosN = new List<SegmentoN>();
            _segmentosZ = new List<SegmentoZ>();

        }

        /// <summary>
        /// Lê o arquivo de retorno do DDA para o banco Santander.
        /// </summary>
        /// <param name="arquivo">Caminho do arquivo que será lido.</param>
        public void LerRetorno(string arquivo)
        {
            // The whole file text is expected here, not a path, because SepararLinhas splits this
            // string directly. Lines are separated only on "\r\n"; a file with bare "\n" endings
            // arrives as one long line.
            List<string> listaLinhas = SepararLinhas(arquivo);

            // Lines must be sorted into the per-segment lists before any Carrega method runs,
            // because each Carrega method reads only its own list.
            SepararSegmentos(listaLinhas);

            // The lists filled here are fields that are never cleared, so calling LerRetorno twice
            // on one instance adds the second file's records to the first file's.
            CarregaSegmentoA();
            CarregaSegmentoB();
            CarregaSegmentoJ();
            CarregaSegmentoJ52();
            CarregaSegmentoO();
            CarregaSegmentoZ();
        }

        /// <summary>
        /// Separa as linhas do arquivo de retorno de acordo com o segmento.
        /// </summary>
        /// <param name="listaLinhas">Lista de linhas do arquivo a ser processado.</param>
        public void SepararSegmentos(List<string> listaLinhas)
        {
            // Only the segment letter at position 14 decides where a line goes. Header, trailer
            // and any line with an unknown letter fall to the default case and are dropped.
            foreach (string linha in listaLinhas)
            {
                // This guards the read of index 13 (position 14). A longer line can still be too
                // short for the positions read later, and that case is not checked here.
                if (linha.Length >= 14)
                {
                    // The letter is upper-cased, so a lower-case segment code is still routed.
                    char segmento = char.ToUpperInvariant(linha[13]);

                    switch (segmento)
                    {
                        case 'A':
                            _linhaSegmentoA.Add(linha);
                            break;
                        case 'B':
                            _linhaSegmentoB.Add(linha);
                            break;
                        case 'C':
                            _linhaSegmentoC.Add(linha);
                            break;
                        // J and J52 share the letter J and differ only in positions 18–19. A J
                        // line shorter than 19 characters throws here, and because this method has
                        // no catch, that exception ends the whole read.
                        case 'J':
                            // Verificando se é o caso de leitura do Segmento J52 pelo tipo de registro da linha.
                            if (ExtrairSubstring(linha, 18, 19) == "52")
                                _linhaSegmentoJ52.Add(linha);
                            else
                                _linhaSegmentoJ.Add(linha);
                            break;
                        case 'O':
                            _linhaSegmentoO.Add(linha);
                            break;
                        case 'N':
                            _linhaSegmentoN.Add(linha);
                            break;
                        case 'Z':
                            _linhaSegmentoZ.Add(linha);
                            break;
                        default:
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Busca o número da parcela através da transação.
        /// </summary>
        /// <param name="id">Código da transação.</param>
        public virtual FinanceiroTitulosAPagarParcelas BuscarNumeroParcelaTransacao(string id)
        {
            // This is virtual, so the database lookup can be replaced. A blank "Seu Número"
            // reaches it as "0", never as an empty string, as arranged in CarregaSegmentoJ.
            return new TitulosAPagarParcelas(_conexao).BuscarRegistroParcelaTransacaoDDA(id);
        }

        /// <summary>
        /// Busca o código do lançamento de a pagar através da parcela.
        /// </summary>
        /// <param name="lancamento">Código do lançamento de a pagar que será buscado.</param>
        public virtual FinanceiroTitulosAPagar BuscarDocumentoTransacao(int lancamento)
        {
            // This is virtual, for the same reason as BuscarNumeroParcelaTransacao. It is called
            // only with a nonzero cdLancamento.
            return new TitulosAPagar(_conexao).BuscarRegistroTituloAPagar(lancamento);
        }

        /// <summary>
        /// Realiza a separação de cada linha a partir do arquivo de retorno do banco.
        /// </summary>
        /// <param name="arquivo">Arquivo do retorno do banco.</param>
        private List<string> SepararLinhas(string arquivo)
        {
            // RemoveEmptyEntries drops blank lines, so a trailing CRLF adds no empty record.
            return new List<string>(arquivo.Split(new[] { "\r\n" }, System.StringSplitOptions.RemoveEmptyEntries));
        }

        /// <summary>
        /// Extrai um trecho da linha do arquivo de retorno a partir das posições informadas.
        /// </summary>
        /// <param name="input">Linha do arquivo de retorno a ser interpretado.</param>
        /// <param name="startIndex">Indice de início que será retirado da linha.</param>
        /// <param name="endIndex">Indice de fim que será retirado da linha.</param>
        private string ExtrairSubstring(string input, int startIndex, int endIndex)
        {
            // Positions are 1-based and both ends are inclusive, as in the bank layout. For
            // example, (18, 19) becomes Substring(17, 2) and returns two characters, and (231,
            // 240) returns ten. If the line ends before endIndex, this throws
            // ArgumentOutOfRangeException.
            return input.Substring(startIndex - 1, endIndex + 1 - startIndex);
        }

        /// <summary>
        /// Carrega o Segmento A a partir das linhas de retorno informadas.
        /// </summary>
        public void CarregaSegmentoA()
        {
            // The try wraps the whole loop, so one bad line stops every line after it. Lines
            // already processed stay in _segmentosA. The original error is kept as the inner
            // exception.
            try
            {
                foreach (string linha in _linhaSegmentoA)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEntidade favorecido = new clsEntidade();
                    clsConta contaFavorecido = new clsConta();
                    clsCredito credito = new clsCredito();

                    /// Parte de CONTROLE

                    // Nº do Banco do DDA Banco Santander
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);

                    // Nº Lote utilizado no pacote recebido
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));

                    // Nº Registro dentro do segmento
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));

                    /// Parte de SERVIÇO

                    // Nº Registro total
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));

                    // Nº Segmento - O sistema considera apenas linhas na menor codificação de segmentação
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);

                    //Tipo de movimento - Inclusão
                    servico.TipoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 15, 15));

                    // Código de Movimento - Normal
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));

                    /// Parte de Endereço, complemento para o SAP

                    // Câmara centralizadora para os segmentos A || Contas do Santander
                    contaFavorecido.CamaraCentralizadora = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 18, 20));

                    // Nº Banco do Arquivo DDA
                    contaFavorecido.NrBanco = ExtrairSubstring(linha, 21, 23);

                    // Nº Agencia do Arquivo DDA
                    contaFavorecido.NrAgencia = ExtrairSubstring(linha, 24, 28);

                    // Dígito verificador de agencia
                    contaFavorecido.DVAgencia = ExtrairSubstring(linha, 29, 29);

                    // Nº Conta do Mercantil de Pagamento
                    contaFavorecido.NrConta = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 30, 41));

                    // Dígito verificador de conta
                    contaFavorecido.DVConta = ExtrairSubstring(linha, 42, 42);

                    // Dígito verificador de agencia/conta
                    contaFavorecido.DVAgConta = ExtrairSubstring(linha, 43, 43);

                    // Nome do Agendador do DDA

                    favorecido.Nome = ExtrairSubstring(linha, 44, 73);

                    /// Informações específicas para o segmento A de tabela de pagamentos

                    // Número que identifica o documento na empresa
                    credito.SeuNumero = ExtrairSubstring(linha, 74, 93).Trim();

                    // Data de pagamento pelo banco comprador(antes de ser pago)
                    credito.DataPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 94, 101), true);

                    // Tipo de moéda do título
                    credito.TipoMoeda = ExtrairSubstring(linha, 102, 104);

                    // Se codigo de moeda prefenrenciar 0
                    credito.QtdMoeda = _utilitarios.convertToDouble(ExtrairSubstring(linha, 105, 119));

                    // Valor do título antes de ser pago
                    credito.ValorPagamento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 120, 134));

                    // Nº que o banco identificou no título
                    credito.NossoNumero = ExtrairSubstring(linha, 135, 154);

                    // Data de pagamento pelo banco comprador(após ser pago)
                    credito.DataRealPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 155, 162), true);

                    // Valor do título após ser pago
                    credito.ValorRealPagamento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 163, 177));

                    // Informações adiconais para outras empresas, normalmente não há
                    string informacao = ExtrairSubstring(linha, 178, 217);

                    // Codigo para finalidade DOC
                    string codFinalidadeDOC = ExtrairSubstring(linha, 218, 219);

                    // Codigo para finalidade TED
                    string codFinalidadeTED = ExtrairSubstring(linha, 220, 224);

                    // Código para finalidade complementar
                    string codFinalidadeComplementar = ExtrairSubstring(linha, 225, 226);

                    // Informação reservada para o banco
                    string cnab = ExtrairSubstring(linha, 227, 229);

                    // Aviso ao favorecido, se houver, ou não
                    string aviso = ExtrairSubstring(linha, 230, 230);

                    // Ocorrencia registrada com o título
                    string ocorrencia;

                    // The whole ten-character field, after trimming, must equal a dictionary key
                    // exactly. A field holding several codes, such as "00BD", finds nothing and
                    // falls back to the raw text.
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha, 231, 240).Trim(), out string ocorrenciaEncontrada))
                    {
                        // A known code is stored as its upper-cased description, not as the code
                        // itself.
                        ocorrencia = ocorrenciaEncontrada.ToUpper();
                    }
                    else
                    {
                        // An unknown code keeps the untrimmed ten-character field, trailing spaces
                        // included.
                        ocorrencia = ExtrairSubstring(linha, 231, 240);
                    }

                    // NrDocumentoRetorno holds the same trimmed "Seu Número" as Credito.SeuNumero.
                    _segmentosA.Add(new clsSegmentoA()
                    {
                        Controle = controle,
                        Servico = servico,
                        Favorecido = favorecido,
                        ContaFavorecido = contaFavorecido,
                        Credito = credito,
                        NrDocumentoRetorno = credito.SeuNumero,
                        Informacao = informacao,
                        CodigoFinalidadeDOC = codFinalidadeDOC,
                        CodigoFinalidadeTED = codFinalidadeTED,
                        CodigoFinalidadeComplementar = codFinalidadeComplementar,
                        CNAB = cnab,
                        Aviso = aviso,
                        Ocorrencia = ocorrencia
                    });

                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento A.", ex);
            }
        }

        /// <summary>
        /// Carrega o Segmento B apartir da linha de arquivo de retorno informada.
        /// </summary>
        public void CarregaSegmentoB()
        {
            // As in Segmento A, the first failing line aborts the rest, and earlier records stay
            // in _segmentosB.
            try
            {
                foreach (string linha in _linhaSegmentoB)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsEmpresa dadosFavorecido = new clsEmpresa();
                    clsEndereco enderecoFavorecido = new clsEndereco();
                    clsConta contaFavorecido = new clsConta();
                    dalroLor_DDA.ServicosBancarios.Segmento_B.clsPagamento pagamento = new dalroLor_DDA.ServicosBancarios.Segmento_B.clsPagamento();

                    /// Parte de CONTROLE

                    // Nº do Banco do DDA Banco Santander
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    // Nº Lote utilizado no pacote recebido
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    // Nº Registro dentro do segmento
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));

                    /// Parte de SERVIÇO

                    // Nº Registro total
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    // Nº Segmento - O sistema considera apenas linhas na menor codificação de segmentação
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);

                    /// Parte de DADOS DE FAVORECIDO

                    // Tipo de movimento
                    ExtrairSubstring(linha, 15, 17);
                    /// Dono da conta
                    // Tipo de identificador (1-CPF, 2-CNPJ) 
                    dadosFavorecido.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 18, 18));
                    // CPF ou CNPJ do favorecido
                    dadosFavorecido.NrCpfCnpj = ExtrairSubstring(linha, 19, 32);

                    /// Parte de ENDEREÇO
                    // Logradouro 
                    enderecoFavorecido.Logradouro = ExtrairSubstring(linha, 33, 62);
                    // Número da casa
                    enderecoFavorecido.Numero = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 63, 67));
                    // Complemento do endereço
                    enderecoFavorecido.Complemento = ExtrairSubstring(linha, 68, 82);
                    // Bairro  
                    enderecoFavorecido.Bairro = ExtrairSubstring(linha, 83, 97);
                    // Cidade 
                    enderecoFavorecido.Cidade = ExtrairSubstring(linha, 98, 117);
                    // CEP
                    enderecoFavorecido.CEP = ExtrairSubstring(linha, 118, 125);
                    // UF
                    enderecoFavorecido.UF = ExtrairSubstring(linha, 126, 127);

                    /// Parte de PAGAMENTO

                    // Data do vencimento
                    pagamento.DataVencimento = _utilitarios.convertToDate(ExtrairSubstring(linha, 128, 135), true).ToString();
                    // Valor do documento
                    pagamento.ValorDocumento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 136, 150));
                    // Valor de abatimento
                    pagamento.Abatimento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 151, 165));
                    // Valor do desconto
                    pagamento.Desconto = _utilitarios.convertToDouble(ExtrairSubstring(linha, 166, 180));
                    // Valor de mora
                    pagamento.Mora = _utilitarios.convertToDouble(ExtrairSubstring(linha, 181, 195));
                    // Valor de multa
                    pagamento.Multa = _utilitarios.convertToDouble(ExtrairSubstring(linha, 196, 210));
                    //Código de uma possível deducção
                    ExtrairSubstring(linha, 211, 214);
                    //Valor total de dedução
                    ExtrairSubstring(linha, 215, 225);
                    //Indicador se é pagamento exclusivamente de CNPJ
                    _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 226, 226));
                    //Funcionalidade Scredst
                    ExtrairSubstring(linha, 231, 231);
                    //Indicador de autorização acima 30.000 para PIX
                    _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 232, 232));
                    // ISPB do PSP do pagador
                    int identificacaoDoBancoISPB = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 233, 240));

                    // Segmento B records are kept as a separate list. Nothing here links them to
                    // the A or J record that precedes them in the file, apart from the lote and
                    // registro numbers.
                    _segmentosB.Add(new clsSegmentoB()
                    {
                        Controle = controle,
                        Servico = servico,
                        EnderecoFavorecido = enderecoFavorecido,
                        DadosFavorecido = dadosFavorecido,
                        Pagamento = pagamento,
                        IdentificacaoDoBancoISPB = identificacaoDoBancoISPB
                    });
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento B.", ex);
            }
        }

        /// <summary>
        /// Carrega o Segmento C a partir das linhas recebidas do arquivo de retorno informado.
        /// </summary>
        public void CarregaSegmentoC()
        {
            // CarregaSegmentoC is not part of LerRetorno's sequence, so _segmentosC stays empty
            // unless this is called separately.
            try
            {
                foreach (string linha in _linhaSegmentoC)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsSubstituicao substituicao = new clsSubstituicao();
                    dalroLor_DDA.ServicosBancarios.Segmento_C.clsPagamento pagamento = new dalroLor_DDA.ServicosBancarios.Segmento_C.clsPagamento();

                    /// Parte de CONTROLE

                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    // Positions 15–17 (movement type and code) are not read for Segmento C.
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));

                    /// Parte de SERVIÇO

                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);

                    /// Parte de PAGAMENTO

                    // Imposto de Renda Retido na Fonte
                    pagamento.IR = _utilitarios.convertToDouble(ExtrairSubstring(linha, 18, 32));
                    // ISS
                    pagamento.ISS = _utilitarios.convertToDouble(ExtrairSubstring(linha, 33, 47));
                    // IOF
                    pagamento.IOF = _utilitarios.convertToDouble(ExtrairSubstring(linha, 48, 62));
                    // Outras Deduções
                    pagamento.OutrasDeducoes = _utilitarios.convertToDouble(ExtrairSubstring(linha, 63, 77));
                    // Outros Acrescimos
                    pagamento.OutrosAcrecimos = _utilitarios.convertToDouble(ExtrairSubstring(linha, 78, 92));

                    /// Parte de SUBSTITUIÇÃO

                    substituicao.Agencia = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 93, 97));
                    // The digit fields are kept as strings so that a letter check digit, such as
                    // "X", survives.
                    substituicao.DvAgencia = ExtrairSubstring(linha, 98, 98);
                    substituicao.ContaCorrente = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 99, 110));
                    substituicao.DvConta = ExtrairSubstring(linha, 111, 111);
                    substituicao.DvAgenciaConta = ExtrairSubstring(linha, 112, 112);

                    // Valor do INSS
                    double valorINSS = _utilitarios.convertToDouble(ExtrairSubstring(linha, 113, 127));
                    // Conta onde foi creditado o pagamento
                    string contaPagamentoCreditada = ExtrairSubstring(linha, 128, 147);

                    // As in the other segments, one failing line aborts the remaining C lines.
                    _segmentosC.Add(new clsSegmentoC()
                    {
                        Controle = controle,
                        Servico = servico,
                        Pagamento = pagamento,
                        Substituicao = substituicao,
                        ValorINSS = valorINSS,
                        ContaPagamentoCreditada = contaPagamentoCreditada
                    });
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento C.", ex);
            }
        }

        /// <summary>
        /// Carrega o Segmento J a partir das linhas recebidas do arquivo de retorno informado.
        /// </summary>
        public void CarregaSegmentoJ()
        {
            // This try also covers the two database lookups, so a lookup failure is reported as a
            // Segment J processing error.
            try
            {
                foreach (string linha in _linhaSegmentoJ)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsSegmentoJ segmentoJ = new clsSegmentoJ();

                    // Parte de CONTROLE 
                    // Nº do Banco
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    // Nº Lote do mercantil de pagamento
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    // Nº Registro dentro do segmento
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));

                    // Parte de SERVIÇO 
                    // Nº Registro dentro do arquivo do mercantil de pagamento
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    // Nº Segmento 
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);
                    // Movimento de inclusão
                    servico.TipoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 15, 15));
                    // Movimento normal
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));

                    // Parte de SEGMENTO J 
                    // Codigo de barras do pagamento de convenio
                    segmentoJ.NrBancoCodigoBarra = ExtrairSubstring(linha, 18, 61);
                    // Nome do cedente exclusivo do segmento J
                    segmentoJ.NomeCedente = ExtrairSubstring(linha, 62, 91);
                    // Data do vencimento
                    segmentoJ.DataDeVencimento = _utilitarios.convertToDate(ExtrairSubstring(linha, 92, 99), true);
                    // Valor do titulo convênio
                    segmentoJ.ValorTitulo = _utilitarios.convertToDouble(ExtrairSubstring(linha, 100, 114));
                    // Valor do desconto convênio
                    segmentoJ.Desconto = _utilitarios.convertToDouble(ExtrairSubstring(linha, 115, 129));
                    // Valor da multa convênio
                    segmentoJ.Multa = _utilitarios.convertToDouble(ExtrairSubstring(linha, 130, 144));
                    // Data do pagamento caso seja efetivado
                    segmentoJ.DataPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 145, 152), true);
                    // Valor de pagamento caso seja efetivado
                    segmentoJ.ValorPagamento = _utilitarios.convertToDouble(ExtrairSubstring(linha, 153, 167));
                    // Quantidade de moeda, caso haja conversão, ou 0
                    segmentoJ.QtdMoeda = Convert.ToInt64(ExtrairSubstring(linha, 168, 182));
                    // Número do título da empresar
                    segmentoJ.SeuNumero = ExtrairSubstring(linha, 183, 202);
                    //Nosso número, gerado pelo banco
                    segmentoJ.NossoNumero = ExtrairSubstring(linha, 203, 222);
                    // Código da moeda referente ao titulo de convênio 
                    segmentoJ.CodigoMoeda = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 223, 224));

                    // A blank "Seu Número" is sent as "0" so the lookup always gets a non-empty
                    // id. The untrimmed value stays in segmentoJ.SeuNumero.
                    FinanceiroTitulosAPagarParcelas parcela = BuscarNumeroParcelaTransacao(
                        string.IsNullOrWhiteSpace(segmentoJ.SeuNumero.Trim()) ? "0" : segmentoJ.SeuNumero.Trim());
                    // A zero cdLancamento is treated like no match. In that case CodigoLancamento
                    // is left unset and the record is still added.
                    if (parcela != null && parcela.cdLancamento != 0)
                    {
                        // The payable title is looked up by the installment's cdLancamento.
                        // CodigoLancamento is filled only when both lookups return a nonzero code.
                        FinanceiroTitulosAPagar lancamento = BuscarDocumentoTransacao(parcela.cdLancamento);
                        if (lancamento != null && lancamento.cdLancamento != 0)
                        {
                            segmentoJ.CodigoLancamento = lancamento.cdLancamento.ToString();
                        }
                    }
                    // Unlike Segments A and Z, an unknown code leaves Ocorrencia unset here
                    // instead of copying the raw field.
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha, 231, 240).Trim(), out string ocorrencia))
                    {
                        segmentoJ.Ocorrencia = ocorrencia.ToUpper();
                    }

                    segmentoJ.Controle = controle;
                    segmentoJ.Servico = servico;
                    _segmentosJ.Add(segmentoJ);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J.", ex);
            }
        }

        /// <summary>
        /// Carrega o Segmento J52 a partir das linhas recebidas do arquivo de retorno informado.
        /// </summary>
        public void CarregaSegmentoJ52()
        {
            // As in the other segments, the first failing line aborts the remaining J52 lines.
            try
            {
                foreach (string linha in _linhaSegmentoJ52)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    clsFornecedor sacado = new clsFornecedor();
                    clsFornecedor cedente = new clsFornecedor();
                    clsFornecedor sacador = new clsFornecedor();
                    clsSegmentoJ52 segmentoJ52 = new clsSegmentoJ52();

                    // Parte de CONTROLE 
                    // Nº do Banco
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    // Nº Lote do mercantil de pagamento
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    // Nº Registro dentro do segmento
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));

                    // Parte de SERVIÇO 
                    // Nº Registro dentro do arquivo do mercantil de pagamento
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    // Nº Segmento 
                    servico.Segmento = ExtrairSubstring(linha, 14, 14) + ExtrairSubstring(linha, 18, 19);
                    // Movimento normal
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));

                    // Parte de SACADO 
                    // Tipo de identificador (1-CPF, 2-CNPJ)  
                    sacado.DadosPessoais.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 20, 20));
                    // CPF do favorecido 
                    sacado.DadosPessoais.NrCpfCnpj = ExtrairSubstring(linha, 21, 35);
                    // Nome do cedente 
                    sacado.DadosPessoais.Nome = ExtrairSubstring(linha, 36, 75);

                    // Parte de CEDENTE
                    // Tipo de identificador (1-CPF, 2-CNPJ)  
                    cedente.DadosPessoais.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 76, 76));
                    // CPF do favorecido 
                    cedente.DadosPessoais.NrCpfCnpj = ExtrairSubstring(linha, 77, 91);
                    // Nome do cedente
                    cedente.DadosPessoais.Nome = ExtrairSubstring(linha, 92, 131);

                    // Parte de SACADOR
                    // Tipo de identificador (1-CPF, 2-CNPJ)
                    sacador.DadosPessoais.TipoInscricao = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 132, 132));
                    // CPF do favorecido
                    sacador.DadosPessoais.NrCpfCnpj = ExtrairSubstring(linha, 133, 147);
                    // Nome do sacador
                    sacador.DadosPessoais.Nome = ExtrairSubstring(linha, 148, 187);


                    // The sacado, cedente and sacador objects are created for each line, so no two
                    // records share them.
                    segmentoJ52.Controle = controle;
                    segmentoJ52.Servico = servico;
                    segmentoJ52.Sacado = sacado;
                    segmentoJ52.Cedente = cedente;
                    segmentoJ52.Sacador = sacador;
                    _segmentosJ52.Add(segmentoJ52);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento J52.", ex);
            }
        }

        /// <summary>
        /// Reads the Segmento O lines. The dates are kept as text made by DateTime.ToString(), so
        /// their format follows the current culture.
        /// </summary>
        public void CarregaSegmentoO()
        {
            // As in the other segments, the first failing line aborts the remaining O lines.
            try
            {
                foreach (string linha in _linhaSegmentoO)
                {
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();
                    SegmentoO segmentoO = new SegmentoO();

                    /// Parte de CONTROLE
                    // Nº do Banco
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    // Nº Lote do mercantil de pagamento
                    controle.Lote = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 4, 7));
                    // Nº Registro dentro do segmento
                    controle.Registro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 8, 8));

                    /// Parte de SERVIÇO
                    // Nº Registro dentro do arquivo do mercantil de pagamento
                    servico.NrRegistro = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 9, 13));
                    // Nº Segmento (tipo do registro da linha, Ex: J, B, O, A)
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);
                    // Movimento de inclusão = 0, Movimento de exclusão = 5 
                    servico.TipoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 15, 15));
                    // Movimento normal
                    servico.CodigoMovimento = _utilitarios.ConvertToInt32(ExtrairSubstring(linha, 16, 17));

                    // Parte específica da concessionária
                    // Codigo de barras do pagamento de convênio
                    segmentoO.CodigoBarras = ExtrairSubstring(linha, 18, 61);
                    // Nome do cedente exclusivo do segmento O
                    segmentoO.NomeConcessionaria = ExtrairSubstring(linha, 62, 91);
                    // Data do vencimento
                    segmentoO.DataVencimento = _utilitarios.convertToDate(ExtrairSubstring(linha, 92, 99), true).ToString();
                    // Data do pagamento
                    segmentoO.DataPagamento = _utilitarios.convertToDate(ExtrairSubstring(linha, 100, 107), true).ToString();
                    // Valor pago
                    segmentoO.ValorPago = _utilitarios.convertToDouble(ExtrairSubstring(linha, 108, 122));
                    // Número do título da empresa
                    segmentoO.SeuNumero = ExtrairSubstring(linha, 123, 142);
                    //Nosso número, gerado pelo banco
                    segmentoO.NossoNumero = ExtrairSubstring(linha, 143, 162);

                    // Ocorrencia registrada com o título
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha, 231, 240).Trim(), out string ocorrencia))
                    {
                        // As in Segmento J, an unknown code leaves Ocorrencia unset.
                        segmentoO.Ocorrencia = ocorrencia.ToUpper();
                    }

                    segmentoO.Controle = controle;
                    segmentoO.Servico = servico;
                    _segmentosO.Add(segmentoO);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento O.", ex);
            }
        }

        /// <summary>
        /// Reads the Segmento Z lines, taking the authentication text and the return code.
        /// </summary>
        public void CarregaSegmentoZ()
        {
            // As in the other segments, the first failing line aborts the remaining Z lines.
            try
            {
                foreach (string linha in _linhaSegmentoZ)
                {
                    SegmentoZ segmentoZ = new SegmentoZ();
                    clsControle controle = new clsControle();
                    clsServico servico = new clsServico();

                    // Parte de CONTROLE 
                    controle.NrBanco = ExtrairSubstring(linha, 1, 3);
                    // Convert.ToInt32 is used here instead of the clsUtils helper, so a blank or
                    // non-numeric lote or registro throws and aborts the remaining Z lines.
                    controle.Lote = Convert.ToInt32(ExtrairSubstring(linha, 4, 7));
                    // Nº Registro dentro do segmento
                    controle.Registro = Convert.ToInt32(ExtrairSubstring(linha, 8, 8));

                    // Parte de SERVIÇO 
                    // Nº Registro dentro do arquivo do mercantil de pagamento
                    servico.NrRegistro = Convert.ToInt32(ExtrairSubstring(linha, 9, 13));
                    // Nº Segmento 
                    servico.Segmento = ExtrairSubstring(linha, 14, 14);

                    // Positions 15–78 are kept as raw text, with padding spaces included.
                    string autenticacao = ExtrairSubstring(linha, 15, 78);
                    // Código de barras
                    ExtrairSubstring(linha, 79, 103);

                    // Ocorrencia registrada com o título
                    string ocorrencia;
                    // Lookup works as in Segmento A: a trimmed exact key match gives the
                    // upper-cased description, and anything else keeps the raw field.
                    if (_ocorrencias.TryGetValue(ExtrairSubstring(linha, 231, 240).Trim(), out string ocorrenciaEncontrada))
                    {
                        ocorrencia = ocorrenciaEncontrada.ToUpper();
                    }
                    else
                    {
                        ocorrencia = ExtrairSubstring(linha, 231, 240);
                    }

                    // This replaces the instance created at the top of the loop, so only this
                    // object is stored.
                    segmentoZ = new SegmentoZ()
                    {
                        Controle = controle,
                        Servico = servico,
                        Autenticacao = autenticacao,
                        Ocorrencia = ocorrencia,
                    };
                    _segmentosZ.Add(segmentoZ);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Erro durante o processamento da linha de retorno do Segmento Z.", ex);
            }
        }
    }
}
