' Turns a saved purchase invoice entry into an accounts-payable title with one installment per
' invoice installment, and then stamps the user's cash-register code onto the result.
' Gera_Contas_APagar first looks for an existing title and stops there if one exists. Otherwise it
' creates the header, either through the purchase-invoice repository or by an INSERT…SELECT that
' takes its projection code from VerificarOrdemCompraPossuiProjecaoFinanceira. It then reads back
' the header key and copies each invoice installment into the title, and finally calls
' AtualizarCodigoCaixa. Shared state comes from the Variaveis globals, the txt_Carteira and
' txt_Fornecedor text boxes, the main form's status label and service fields that are created
' lazily on the form.
Imports Infragistics.Win.UltraWinGrid
Imports ADODB
Imports Mivorio.Empresarial.Relatorios
Imports System.Math
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.FacilitesDF
Imports Mivorio.Empresarial.Negocios.Nfe
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports System.Linq
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Repositorio.Servicos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.DeclaracaoImportacao.Negocios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Entities.DocumentosEletronicos
Imports Mivorio.Empresarial.IntegracaoBigData.Servicos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Ninject.Syntax
Imports nMivorio.ServicosBancarios.Negocios.Repositorios

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Declarando Objetos/Variaveis"


#End Region

#Region " Gerar Contas A Pagar "
    ''' <summary>
    ''' Returns True in two cases: when a title already exists for the entry, which writes nothing,
    ''' and when generation finishes. Any exception is reported through Trata_Erros and gives False.
    ''' Rows inserted before the exception are not removed here, because each Execute runs on its
    ''' own.
    ''' </summary>
    Public Function Gera_Contas_APagar(ByVal codigoLancamento As Integer, ByVal codigoFormaPagamento As Integer, cdCarteira As Integer, cdFornecedor As Integer, xImportacao As Boolean) As Boolean
        Try
            ' Sets the shared searched-code variable before Localizar runs. Imports skip
            ' Localizar, so the form is not reloaded for them.
            Variaveis.Codigo_Pesquisado = codigoLancamento
            'INICIO DA PESQUISA PARA VER SE O LANCAMENTO JÁ FOI GERADO ALGUM TITULO A PAGAR.
            'O SISTEMA NÃO DEVE DUPLICAR TITULOS 

            If Not xImportacao Then Localizar()

            Dim wlanctopagar As Long
            Dim rst As New Recordset

            Dim Sql As String = ""
            With rst
                ' A client-side cursor makes ADO fill RecordCount with the real row count. The
                ' checks below rely on that, since a server-side forward-only cursor reports -1.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With


            Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                      "WHERE CD_ENTRADA_COMPRA  = " & codigoLancamento

            Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Sql)
            Sql = String.Empty

            ' Returning True here makes a repeated call look like success to the caller while
            ' adding no second header or installments.
            If rst.RecordCount > 0 Then
                rst.Close()
                rst = Nothing
                Return True
            End If

            'FIM DA VERIFICAÇÃO

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
            ' DoEvents lets the status label repaint before the slower database work that follows.
            Application.DoEvents()

            ' The flag is read per company and branch from the purchase configuration. It decides
            ' which of the two header-creation paths below runs.
            Dim xTitGeradosPorIntegracao As Boolean = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_DESCONSIDERAR_FINANCEIRO_XML_IMPORTACAO FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), False, False)

            ' Item1 tells whether the entry's purchase order has a financial projection. Item2 is
            ' that projection's code, which feeds CD_LANCAMENTO_PROJECAO; otherwise the literal
            ' NULL is written.
            Dim possuiProjecaoFinanc = VerificarOrdemCompraPossuiProjecaoFinanceira(codigoLancamento)

            If xTitGeradosPorIntegracao Then
                ' The repository path receives only the entry code and the user; the projection
                ' tuple is not passed to it.
                _notaCompraRepositorio.GerarContasAPagarDesconsiderandoXMLImportacao(CInt(codigoLancamento), CInt(Variaveis.Codigo_Usuario))
            Else

                ' Copies the header from the view row for this entry. Origin is fixed at 16, the
                ' current user fills both user columns, DT_ENTRADA becomes DT_LANCAMENTO and
                ' VL_TOTAL becomes VL_TITULO. If the view has no row for the entry, nothing is
                ' inserted.
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO, " &
                                         "              CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS, " &
                                         "        CD_USUARIO, CD_USUARIOAT      ,  CD_PORTADOR, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_LANCAMENTO_PROJECAO                                                                                  , DS_ESPECIE) " &
                            String.Format("SELECT                        CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO_CP_AUTOMATICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA,        16             ,{0}, {1},  CD_PORTADOR, DT_EMISSAO, DT_ENTRADA,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL , {2}, DS_ESPECIE FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ", Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, If(possuiProjecaoFinanc.Item1, possuiProjecaoFinanc.Item2, "NULL")) & codigoLancamento)

            End If

            ' This recordset was still open from the duplicate check, which found no rows when
            ' execution reaches this point.
            rst.Close()
            rst = Nothing


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            'PESQUISAR CÓDIGO GERADO NO CABEÇALHO
            Dim rstCodigo As New Recordset
            With rstCodigo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Runs the same query as the duplicate check to learn the key of the header just
            ' created. When several headers match, the first row's key is used.
            Sql = "Select CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                      "WHERE CD_ENTRADA_COMPRA  = " & codigoLancamento

            Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rstCodigo, Sql)
            Sql = String.Empty

            ' With no header found, wlanctopagar stays 0, and the installments below are still
            ' inserted under CD_LANCAMENTO 0.
            If rstCodigo.RecordCount = 0 Then
                wlanctopagar = 0
            Else
                wlanctopagar = rstCodigo.Fields("CD_LANCAMENTO").Value   ' Atribui a Variavel o Conteudo do Campo CD_LANCAMENTO
            End If

            rstCodigo.Close()
            rstCodigo = Nothing


            ' Preenchendo as Parcelas do Titulo 
            Dim wrStatus As String = ""
            Dim WPDescontaRetencao As Boolean = False

            Dim Wrs As New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
            Application.DoEvents()

            With Wrs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Of the two columns, only X_DESCONTA_RETENCAO_PARCELAS is consulted. An unknown
            ' payment form leaves WPDescontaRetencao False.
            Sql = "Select X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                     "WHERE (CD_FORMA_PAGAMENTO = " & codigoFormaPagamento & ")"
            Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Wrs, Sql)
            Sql = String.Empty

            If Wrs.RecordCount > 0 Then
                WPDescontaRetencao = Wrs.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
            End If

            Wrs.Close()

            Wrs = Nothing


            'Se o Sistema estiver configurado para descontar o Retidos, verificar existencia e descontar das parcelas

            If X_Descontar_Retidos Then

                ' Withheld taxes are totalled only when the form-level X_Descontar_Retidos and the
                ' payment form's flag are both True.
                If WPDescontaRetencao Then

                    Dim rs_VL_Retido As New Recordset
                    With rs_VL_Retido
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' ISNULL on each tax and on the SUM makes an entry with no withholding rows
                    ' return 0 instead of NULL. For example, INSS 10, ISSQN null and IRRF 5 give
                    ' 15.
                    Sql = "SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) AS VL_RETIDO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO " &
                             "WHERE (CD_ENTRADA = " & codigoLancamento & ")"
                    Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_VL_Retido, Sql)
                    Sql = String.Empty

                    If rs_VL_Retido.RecordCount > 0 Then
                        ' The Double is stored in a String variable by implicit conversion, and
                        ' the IsNumeric check below falls back to "0" if the text is not numeric.
                        wrStatus = CDbl(rs_VL_Retido.Fields("VL_RETIDO").Value)
                    End If

                    rs_VL_Retido.Close()

                    rs_VL_Retido = Nothing

                    If Not IsNumeric(wrStatus) Then

                        wrStatus = "0"

                    End If

                End If

            End If


            ' Preenchendo as Parcelas do Titulo 
            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Pagar."
            Application.DoEvents()

            Dim wrs1 As New Recordset
            With wrs1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' These installment rows, already saved for the invoice entry, are the source of every
            ' payable installment inserted below.
            Sql = "SELECT CD_ENTRADA, NR_PARCELA, CD_CARTEIRA, DT_VENCIMENTO, DT_ACEITE_BOLETO, VL_PARCELA , DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                     "WHERE CD_ENTRADA  = " & codigoLancamento

            Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, wrs1, Sql)

            ' Looks up the supplier's default credit-analysis account. An Integer receiving
            ' Nothing becomes 0, so 0 means no account was found.
            Dim idAnaliseCreditoConta As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_ID FROM TBL_ANALISE_CREDITO_CONTAS WHERE CD_ENTIDADE = {cdFornecedor} AND X_CONTA_PADRAO = 1", Nothing, False)
            Dim idAnaliseCreditoContaParcela = Nothing

            ' Comparing an Integer with Nothing compares it with 0. Only a non-zero id is copied,
            ' so idAnaliseCreditoContaParcela stays Nothing when no account exists.
            If Not idAnaliseCreditoConta = Nothing Then
                idAnaliseCreditoContaParcela = idAnaliseCreditoConta
            End If

            If wrs1.RecordCount > 0 Then
                'Verifica se CARTEIRA É BOLETO BANCARIO
                Dim wResultSelecao = Funcoes.retornarValorConsulta(Of String)($"SELECT CD_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {Val(txt_Carteira.Text)} AND DS_FORMA_PAGAMENTO_DDA = 45", Nothing, False)
                Dim chaveSelecionada = ""

                ' Both variables hold ready-made SQL fragments: either the literal NULL or a
                ' formatted value spliced into the INSERT text.
                Dim ALinhadigitavel As String = "NULL"
                Dim ACodigoBarra As String = "NULL"

                ' Count on a String counts its characters, so any non-empty result loads the
                ' supplier's default PIX key. Single quotes in the key are doubled so it can sit
                ' inside a SQL literal.
                If wResultSelecao IsNot Nothing AndAlso wResultSelecao.Count > 0 Then
                    chaveSelecionada = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_CHAVE FROM TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADE = {Val(txt_Fornecedor.Text)} AND X_CHAVE_PADRAO = 1", Nothing, False)
                    chaveSelecionada = Replace(chaveSelecionada, "'", "''")
                End If

                While wrs1.EOF = False
                    ' The value assembled in ALinhadigitavel is written to the DT_ACEITE_BOLETO
                    ' column. It is the acceptance date as a CONVERT expression in yyyy-MM-dd form
                    ' with style 102.
                    If IsDBNull(wrs1.Fields("DT_ACEITE_BOLETO").Value) Then
                        ALinhadigitavel = "NULL"
                    Else
                        ALinhadigitavel = "CONVERT(DATETIME, '" & Format(CDate(wrs1.Fields("DT_ACEITE_BOLETO").Value), "yyyy-MM-dd") & "', 102)"
                    End If

                    ' The value assembled in ACodigoBarra is written to the CD_CARTEIRA column and
                    ' holds the installment's own carteira, or NULL.
                    If IsDBNull(wrs1.Fields("CD_CARTEIRA").Value) Then
                        ACodigoBarra = "NULL"
                    Else
                        ACodigoBarra = wrs1.Fields("CD_CARTEIRA").Value
                    End If

                    ' The result depends only on cdCarteira, so it is the same on every pass of
                    ' the loop.
                    Dim xUtiliza_Cc_Entidade = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_UTILIZA_CC_ENTIDADE FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {cdCarteira} ", False, False)

                    ' The null state of the bar code and the digitable line picks one of four
                    ' INSERTs. For example, a bar code with no line takes the second branch, which
                    ' writes the bar code and NULL. Every branch turns "123,45" into 123.45 and
                    ' formats the due date for style 102. Every branch sets the credit-analysis
                    ' account only when the carteira uses the entity's account and an id exists,
                    ' and quotes the PIX key or writes NULL.
                    If IsDBNull(wrs1.Fields("DS_CODIGO_BARRA").Value) And IsDBNull(wrs1.Fields("DS_LINHA_DIGITAVEL").Value) Then
                        'Gera a Parcela Sem Os Dados do Boleto
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                 CD_CARTEIRA,                   DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                     DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL, CD_ID_CONTA_ANALISE_CREDITO_DDA                                                                    , DS_CHAVE_PIX) VALUES                                                (" &
                                                                                 wlanctopagar & " , " & wrs1.Fields("NR_PARCELA").Value & ", " & ACodigoBarra & ", " & ALinhadigitavel & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(wrs1.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(wrs1.Fields("VL_PARCELA").Value, ",", ".") & String.Format(", Null,            Null, {0}, {1})", IIf(xUtiliza_Cc_Entidade And idAnaliseCreditoContaParcela IsNot Nothing, idAnaliseCreditoContaParcela, "NULL"), IIf(chaveSelecionada <> "", "'" & chaveSelecionada & "'", "NULL")))

                    ElseIf Not IsDBNull(wrs1.Fields("DS_CODIGO_BARRA").Value) And IsDBNull(wrs1.Fields("DS_LINHA_DIGITAVEL").Value) Then
                        ' Gera a Parcela Com Os Dados do Boleto
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                 CD_CARTEIRA,                   DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                        DS_CODIGO_BARRA,    DS_LINHA_DIGITAVEL, CD_ID_CONTA_ANALISE_CREDITO_DDA                                                                                         , DS_CHAVE_PIX) VALUES                                                (" &
                                                                                wlanctopagar & " , " & wrs1.Fields("NR_PARCELA").Value & ", " & ACodigoBarra & ", " & ALinhadigitavel & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(wrs1.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(wrs1.Fields("VL_PARCELA").Value, ",", ".") & ", '" & Replace(wrs1.Fields("DS_CODIGO_BARRA").Value, "'", "''") & String.Format("', Null ,{0}, {1})", IIf(xUtiliza_Cc_Entidade And idAnaliseCreditoContaParcela IsNot Nothing, idAnaliseCreditoContaParcela, "NULL"), IIf(chaveSelecionada <> "", "'" & chaveSelecionada & "'", "NULL")))


                    ElseIf IsDBNull(wrs1.Fields("DS_CODIGO_BARRA").Value) And Not IsDBNull(wrs1.Fields("DS_LINHA_DIGITAVEL").Value) Then
                        'Gera a Parcela Com a Linha Digitavel do Boleto
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                 CD_CARTEIRA,                   DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                     DS_CODIGO_BARRA,  DS_LINHA_DIGITAVEL, CD_ID_CONTA_ANALISE_CREDITO_DDA                                                                                                  , DS_CHAVE_PIX) VALUES                                                (" &
                                                                                wlanctopagar & " , " & wrs1.Fields("NR_PARCELA").Value & ", " & ACodigoBarra & ", " & ALinhadigitavel & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(wrs1.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(wrs1.Fields("VL_PARCELA").Value, ",", ".") & ", Null,             '" & Replace(wrs1.Fields("DS_LINHA_DIGITAVEL").Value, "'", "''") & String.Format("',{0}, {1})", IIf(xUtiliza_Cc_Entidade And idAnaliseCreditoContaParcela IsNot Nothing, idAnaliseCreditoContaParcela, "NULL"), IIf(chaveSelecionada <> "", "'" & chaveSelecionada & "'", "NULL")))
                    Else
                        'Gera a Parcela Com o Codigo de Barras e a Linha Digitavel do Boleto
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                 CD_CARTEIRA,                   DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                     DS_CODIGO_BARRA,  DS_LINHA_DIGITAVEL, CD_ID_CONTA_ANALISE_CREDITO_DDA, DS_CHAVE_PIX) VALUES (" &
                                                                                wlanctopagar & " , " & wrs1.Fields("NR_PARCELA").Value & ", " & ACodigoBarra & ", " & ALinhadigitavel & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(wrs1.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(wrs1.Fields("VL_PARCELA").Value, ",", ".") & ", '" & Replace(wrs1.Fields("DS_CODIGO_BARRA").Value, "'", "''") & "', '" & Replace(wrs1.Fields("DS_LINHA_DIGITAVEL").Value, "'", "''") & String.Format("',{0}, {1})", IIf(xUtiliza_Cc_Entidade And idAnaliseCreditoContaParcela IsNot Nothing, idAnaliseCreditoContaParcela, "NULL"), IIf(chaveSelecionada <> "", "'" & chaveSelecionada & "'", "NULL")))
                    End If

                    ' Without MoveNext the loop never reaches EOF and keeps inserting the same
                    ' installment.
                    wrs1.MoveNext()
                End While


            End If

            wrs1.Close()
            wrs1 = Nothing

            ' The APrazo branch stamps the cash code onto every installment of the new header,
            ' provided the carteira shows cash opening and closing.
            AtualizarCodigoCaixa(wlanctopagar, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.APrazo)

            frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

            ' Zerando as Variaveis de Titulo 
            wlanctopagar = 0

            ' Assigning to the function name sets the value returned once the Try block ends.
            Gera_Contas_APagar = True

        Catch ex As Exception
            ' The method name is appended to the message so the logged error shows which step
            ' failed.
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Gera_Contas_APagar = False
        End Try
    End Function

    ''' <summary>
    ''' Creates the IoC context and the purchase service on first use and keeps them in form fields
    ''' for later calls. It gives (True, projection code) only when the entry has a purchase order
    ''' and the repository finds a projection for it; otherwise it gives (False, 0).
    ''' </summary>
    Private Function VerificarOrdemCompraPossuiProjecaoFinanceira(codigoLancamento As Integer) As Tuple(Of Boolean, Integer)
        _contextoIoc = If(IsNothing(_contextoIoc), IoC.Kernel.Get(Of BancoContexto)(), _contextoIoc)
        _comprasServico = If(IsNothing(_comprasServico), New CompraServico(_contextoIoc, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), _comprasServico)
        Dim notaCompra = _comprasServico.ObterNotaCompra(codigoLancamento)

        ' CodigoOrdemCompra is nullable, so entries without a purchase order skip the projection
        ' lookup.
        If Not IsNothing(notaCompra.CodigoOrdemCompra) Then
            Dim projecaoFinanc = _financeiroRepositorio.BuscarDadosProjecaoPorCodigoOrdemCompra(notaCompra.CodigoOrdemCompra.Value)

            If Not IsNothing(projecaoFinanc) Then
                Return New Tuple(Of Boolean, Integer)(True, projecaoFinanc.Codigo)
            End If

        End If
        Return New Tuple(Of Boolean, Integer)(False, 0)
    End Function

    Private Sub AtualizarCodigoCaixa(codigoLancamento As Long, tipoPagamento As Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento)
        ' Loads the current user's cash history. When there is none, historicoCaixa?.Codigo is
        ' Nothing and the code written below is cleared.
        Dim historicoCaixa As Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa = _repositorioFinanceiro.ObterHistoricoCaixa(_repositorioUsuario.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario)))

        If tipoPagamento = Faturamento.Enumeradores.TipoPagamento.AVista Then
            ' For cash payments, the code received is treated as a daily-entry key rather than a
            ' payable-title key.
            Dim lancamentoDiario = _repositorioFinanceiro.ObterLancamentoDiario(Integer.Parse(codigoLancamento))
            lancamentoDiario.CodigoCaixa = historicoCaixa?.Codigo
            _repositorioFinanceiro.AtualizarEntidade(lancamentoDiario)

        ElseIf tipoPagamento = Faturamento.Enumeradores.TipoPagamento.APrazo Then
            Dim carteira As Mivorio.Empresarial.Entities.Financeiro.Carteira

            ' Non-numeric carteira text, or a carteira that does not exist, leaves the
            ' installments untouched.
            If IsNumeric(txt_Carteira.Text) Then
                carteira = _repositorioFinanceiro.ObterCarteira(CInt(txt_Carteira.Text))

                If carteira IsNot Nothing Then
                    Dim parcelas = _repositorioFinanceiro.ObterTodasParcelasTituloAPagar(codigoLancamento)

                    ' The cash code is written only for carteiras flagged to show cash opening and
                    ' closing, and each installment is saved one by one.
                    If carteira.ExibirAberturaFechamentoCaixa Then

                        For Each parcela In parcelas
                            parcela.CodigoCaixa = historicoCaixa?.Codigo
                            _repositorioFinanceiro.AtualizarEntidade(parcela)
                        Next
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
