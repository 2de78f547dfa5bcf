' Finishes billing ("faturamento") of the note held in this form, driven by Documento_Fatura. It
' validates the note, adds observation messages and calls Gravar(1), then runs stock and credit
' checks and asks for confirmation. After that it bills the launch, builds and checks payments,
' and updates stock, financial, cost, accounting, observation, ticket and parcel data, reloading
' the form with Localizar along the way. The helpers share the note key in lbl_Cod.Text and the
' connection ConexaoBd.CnBanco. Each direct UPDATE of TBL_NOTAS_EMITIDAS is followed by GravarMD5
' on that row.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports dalroLor.Artigo_Ipi
Imports Mivorio.Empresarial.Entities.Cadastros.Manifesto
Imports Mivorio.Empresarial.Entities.Exportacao
Imports Mivorio.Empresarial.Entities.Exportacoes.Siproquin
Imports Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Enum
Imports Mivorio.Empresarial.Entities.Estoques
Imports Mivorio.Empresarial.Entities.Fiscal
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Faturamento._ReferencianotaFiscal
Imports Mivorio.Empresarial.Repositorio.DocumentosEletronicos.CcT
Imports Mivorio.Empresarial.Repositorio.DocumentosEletronicos
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.Negocios.Estoques
Imports dalroLor.ConfiguracaoTelaFaturamento
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.IntegracaoDUIMP.Duimp
Imports Mivorio.Empresarial.Repositorio.Diversos
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites the note's DS_OBS with fresh PIS, COFINS, other and FCP ICMS totals summed over its
    ''' items. It does this only when the note has rows in the import declaration additions table.
    ''' Earlier total fragments are stripped before new ones are appended, so running it again
    ''' replaces the values instead of repeating them.
    ''' </summary>
    Public Function Gerar_Adicoes() As Boolean
#Region "Processo para Carregar Adições Automaticamente sem conexão com BD"
        Dim X_OBS_Formatada As String
 
        'Passando a Limpo os Impostos Inclusos nas OBS
        Dim X_Rs_Recordset As ADODB.Recordset
        Dim X_Rs As ADODB.Recordset
        Dim X_Select As String
        Gerar_Adicoes = Nothing

        Dim X_StrSql As String = "Aguarde... Pesquisando Adições."
        Atualizar_Menu_Status(X_StrSql)

        ' When the count is zero nothing below runs and DS_OBS is left as it was.
        Dim totalImportacao = Busca_Count("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", String.Concat("CD_NOTA = ", lbl_Cod.Text))

        If totalImportacao > 0 Then
            X_Select = ""
            X_Rs_Recordset = New Recordset
            X_Rs = X_Rs_Recordset
            With X_Rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is needed so RecordCount reports the real row count; a
                ' server-side ADO cursor may report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            X_Select = RetornarSomatorioIndividualImpostos(lbl_Cod.Text)

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name,
                      Me.Name,
                      0,
                      X_Rs_Recordset,
                      X_Select)
            Try
            X_Select = ""
            ' An aggregate query without GROUP BY yields a single row, so this branch runs once.
            If X_Rs.RecordCount > 0 Then
                X_OBS_Formatada = ""
                'Se for na primeira digitação ele vai gerar as mensagens com as OBS já inclusa as quantidades
                If Trim(txt_OBS.Text) <> "" Then
                    X_OBS_Formatada = txt_OBS.Text
                    ' Each pattern matches a leading space, the label, an optional minus sign, and
                    ' digits, dots and commas ending in a digit. For example, "Frete pago Valor
                    ' Pis: 1.234,56" becomes "Frete pago". Dots and commas are both accepted
                    ' because the "Standard" format uses the current culture's separators.
                    X_OBS_Formatada = Regex.Replace(X_OBS_Formatada, " Valor Pis: -?[\d.,]*\d", "")
                    X_OBS_Formatada = Regex.Replace(X_OBS_Formatada, " Valor Cofins: -?[\d.,]*\d", "")
                    X_OBS_Formatada = Regex.Replace(X_OBS_Formatada, " Valor Outras: -?[\d.,]*\d", "")
                    X_OBS_Formatada = Regex.Replace(X_OBS_Formatada, " Valor FCP ICMS: -?[\d.,]*\d", "")
                End If
                'Preechendo ICMS_INDIVIDUAL
                X_OBS_Formatada = X_OBS_Formatada &
                                   " Valor Pis: " & Format(CDbl(X_Rs.Fields("VL_PIS").Value), "Standard")

                ' Format "Standard" gives two decimals with group separators, e.g. 1234.5 becomes
                ' "1,234.50" or "1.234,50" depending on culture. The regex above can strip either
                ' form on the next run.
                X_OBS_Formatada = X_OBS_Formatada &
                                   " Valor Cofins: " & Format(CDbl(X_Rs.Fields("VL_COFINS").Value), "Standard")

                X_OBS_Formatada = X_OBS_Formatada &
                                   " Valor Outras: " & Format(CDbl(X_Rs.Fields("VL_OUTRAS").Value), "Standard")

                X_OBS_Formatada = X_OBS_Formatada &
                                   " Valor FCP ICMS: " & Format(CDbl(X_Rs.Fields("VL_FCP_ICMS").Value), "Standard")

                'Gravando Mensagens 
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações Impostos Adições."
                Application.DoEvents()
                ' Single quotes are doubled so the observation text stays a valid SQL string
                ' literal.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                                            "SET DS_OBS = '" & Replace(X_OBS_Formatada.Trim, "'", "''") & "' " &
                                            "WHERE CD_NOTA = " & lbl_Cod.Text)
                GravarMD5(String.Format("CD_NOTA = {0}", lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")
            End If
            Finally
            ' The recordset is closed even when a conversion or the UPDATE raises an error; that
            ' error still reaches the caller's handler.
            Fechar_Recordset(X_Rs_Recordset)
            X_Rs_Recordset = Nothing
            X_Rs = Nothing
            End Try
        End If
#End Region
    End Function
    ''' <summary>
    ''' Returns one summed row per note by joining its items. codigoNota is inserted into the text
    ''' as is, so it must hold a numeric note code.
    ''' </summary>
    Private Function RetornarSomatorioIndividualImpostos(ByVal codigoNota As String) As String
        Dim builder As StringBuilder = New StringBuilder()
        builder.AppendLine("SELECT SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_PIS) VL_PIS,")
        builder.AppendLine("       SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_COFINS) VL_COFINS,")
        builder.AppendLine("       SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_OUTRAS) VL_OUTRAS,")
        builder.AppendLine("       SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_FCP_ICMS) VL_FCP_ICMS")
        builder.AppendLine(" FROM TBL_NOTAS_EMITIDAS")
        builder.AppendLine(" JOIN TBL_NOTAS_EMITIDAS_ITENS ON TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = TBL_NOTAS_EMITIDAS.CD_NOTA")
        builder.AppendLine(String.Format("WHERE(TBL_NOTAS_EMITIDAS.CD_NOTA = {0})", codigoNota))
        Return builder.ToString()
    End Function
    ''' <summary>
    ''' Reads CD_CEREAIS from the note. Only when it is numeric does it mark the linked cereal
    ''' movement row with status 2 and store the document number from ed_Documento.
    ''' </summary>
    Private Function Atualiza_Ticket() As Boolean
        Dim X_Cod_Lcto_MGP As String
        Atualiza_Ticket = Nothing
        'Atualizar o status da NF-e no Ticket Balança para 2 e gerar o Número da NF-e já que não tende quais regras de faturamento deve ser atualizado
        X_Cod_Lcto_MGP = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                             Me.Name,
                                             "CD_CEREAIS",
                                             "TBL_NOTAS_EMITIDAS",
                                             "CD_NOTA = " & lbl_Cod.Text,
                                             "",
                                             "")


        If IsNumeric(X_Cod_Lcto_MGP) Then
            Dim X_Numero_NFe As String = ed_Documento.Text
            Dim X_Cmd As New ADODB.Command
            With X_Cmd
                .ActiveConnection = ConexaoBd.CnBanco
                .CommandType = CommandTypeEnum.adCmdText
                .CommandText = "UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA " &
                               String.Format("SET CD_STATUS = {0}, NR_NFE = ? ", 2) &
                               "WHERE CD_LANCAMENTO = ?"
                ' ADO binds "?" markers by position, so NR_NFE must be appended before
                ' CD_LANCAMENTO; swapping the two Append calls would swap the values. Math.Max
                ' keeps the declared size at least 1 even when the text is empty.
                .Parameters.Append(.CreateParameter("NR_NFE",
                                                    DataTypeEnum.adVarChar,
                                                    ParameterDirectionEnum.adParamInput,
                                                    Math.Max(1, X_Numero_NFe.Length),
                                                    X_Numero_NFe))
                .Parameters.Append(.CreateParameter("CD_LANCAMENTO",
                                                    DataTypeEnum.adVarChar,
                                                    ParameterDirectionEnum.adParamInput,
                                                    Math.Max(1, X_Cod_Lcto_MGP.Length),
                                                    X_Cod_Lcto_MGP))
                .Execute()
            End With
        End If
    End Function
    ''' <summary>
    ''' Stores in NR_PARCELAS the number of parcel rows that exist for the note at call time.
    ''' Documento_Fatura calls it after payment and financial generation, so those rows are counted.
    ''' </summary>
    Private Sub Atualizar_Numero_Parcelas()
        Dim X_StrSql As String = "Aguarde... Atualizando Número de Parcelas."
        Atualizar_Menu_Status(X_StrSql)
        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                                    "SET NR_PARCELAS = " & Busca_Count("TBL_NOTAS_EMITIDAS_PARCELAS",
                                                                       "CD_NOTA = " & lbl_Cod.Text) &
                                    " WHERE (CD_NOTA = " & lbl_Cod.Text & ")")
        GravarMD5(String.Format("CD_NOTA = {0}", lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")
    End Sub
    ''' <summary>
    ''' Prints Relatorio(0) only for a paper note, not an NF-e. Documento_Fatura passes a Byte here,
    ''' which converts to True when nonzero and False when zero.
    ''' </summary>
    Private Sub Verificar_Serie_Imprime_Fatura(ByRef X_NotaFiscal As Boolean, ByRef X_NFe As Boolean)
        If X_NotaFiscal = True And X_NFe = False Then
            Relatorio(0)
        End If
    End Sub
    ''' <summary>
    ''' Runs the checks in a fixed order and returns False at the first one that fails, so later
    ''' checks are not reached. The document number is required only for third-party emission. The
    ''' zero-volume check runs only when its alert flag is set. The SEFAZ check is skipped when
    ''' billing is being reprocessed.
    ''' </summary>
    Private Function ValidarFaturamentoNota(ByVal X_NFe As Boolean, ByVal X_Reprocessar_Faturamento As Boolean) As Boolean
        If FormaEmissaoTerceiros AndAlso String.IsNullOrWhiteSpace(Trim(ed_Documento.Text)) Then
            Provider_Erro(frm_Principal.ErrorProvider, ed_Documento, "Número da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ComFocus(Me, ed_Documento, "Número do Documento fiscal.", 0)
            Return False
        ElseIf X_Lancamento_Incompleto() Then
            Return False
        ElseIf X_Documento_Importado() Then
            Return False
        ElseIf X_Nota_Faturada(X_NFe) Then
            Return False
        ElseIf X_Nota_Eletronica_Faturada(X_NFe) Then
            Return False
        ElseIf X_Finalidade_NFe_Referenciada(X_NFe) Then
            Return False
        ElseIf X_Documento_Sem_Valor() Then
            Return False
        ElseIf X_Nota_Sem_Item() Then
            Return False
        ElseIf X_Alertar_Volume_Nota_Esta_Zerado AndAlso X_Quantidade_Volumes_Zerada() Then
            Return False
        ElseIf X_Reprocessar_Faturamento = False AndAlso X_Documento_Faturado_Sefaz() Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Generation is automatic when a configuration exists and its recalculation method code
    ''' differs from 1; otherwise GerarPagamento(Nothing) is used. Errors are reported and
    ''' swallowed, so the caller goes on and relies on ValidarValorPagamentos to notice missing or
    ''' wrong payments.
    ''' </summary>
    Private Sub GerarPagamento()

        Try
            Dim configuracaoPagemento = _financeiroRepositorio.ObterConfiguracao(Variaveis.Codigo_Empresa,
                                                                                 Variaveis.Codigo_Filial)

            If (configuracaoPagemento IsNot Nothing AndAlso configuracaoPagemento.CodigoMetodoRecalculoParcelas <> 1) Then
                _lancamentoServico.GerarPagamentoAutomaticamente(True, Nothing)
            Else
                _lancamentoServico.GerarPagamento(Nothing)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name,
                             ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when every step reaches the end. Exit Try on cancellation, on a failed
    ''' Faturar_Lancamento, Atualizar_Estoque or GerarFinanceiro, or on any caught exception, leaves
    ''' the result at Nothing, which is False. Several steps write to the database before some of
    ''' those exits.
    ''' </summary>
    Private Function Documento_Fatura(ByVal X_NotaFiscal As Byte,
                                      ByVal X_NFe As Boolean,
                                      Optional ByVal X_Reprocessar_Faturamento As Boolean = False) As Boolean
        Dim X_StrSql As String
        Dim nomeTipoDevolucao As String


        Try

            Documento_Fatura = Nothing
            X_StrSql = "Aguarde... Verificando dados do documento atual."
            Atualizar_Menu_Status(X_StrSql)

#Region "Carregar Configurações Tipo Documento"
            'Aqui Deixo tudo o que não pode afetar o documento que está sendo faturado e sim
            'Posteriormento à varáveis Globais que tratarão em outras áreas de processo
            Carrega_Configuracao_Tipo_Documento()

#End Region

#Region " Verificar Campos Obrigatórios "

            ' This check and the configuration load above are the only steps before anything is
            ' written, so a failure here leaves the note untouched.
            If Not ValidarFaturamentoNota(X_NFe, X_Reprocessar_Faturamento) Then
                Return False
            End If

#End Region


            If X_Alerta_Produto_Inativo_Outras_Notas = True Then X_Alerta_Produto_Inativo()

            If X_Gera_Regra_OBS_Emissao_Entrada = True Then
                Gerar_Mensagem_Regra()
            End If

            If VerificarGeracaoSelosAtivo(txt_TipoDoc.Text, Codigo_Empresa) Then
                GerarMensagemSelosIpi("TBL_NOTAS_EMITIDAS_ITENS", 1)
            End If
            Observacao_DIFAL()
            gerarObservacaoFCPST()

            ' Runs after the rule, IPI seal, DIFAL and FCP ST messages are built, and before the
            ' product, CFOP, stock and credit checks below.
            Gravar(1)
            Gera_Mensagens()

            If X_Produto_Conferido() = True Then Return False
            If X_Material_Sem_CFOP() Then Return False

            ' The monthly sale limit for controlled products is checked only when the document is
            ' not an entry operation.
            If Not VerificarOperacaoDocumentoEntrada() Then
                If Not VerificarProdutoControladoLimiteVendaMensal() Then
                    Return False
                End If
            End If

            'Verificar Material com Estoque.
            If X_Produto_Tem_Estoque(X_Reprocessar_Faturamento) = False Then Return False

            'Validando limite credito
            If Verificar_Saida() Then
                If Not Validar_Limite_Credito(X_NFe) Then
                    Return False
                End If
            End If


            'Verificar Entidades Martriz e Filial conectadas entre se.
            Informar_Cliente_Vinculado()

            If X_Confirmar_Faturar_Lancamento(X_Reprocessar_Faturamento) = False Then Return False

            ' Cancellation exits with False after Gravar(1) and the messages above have already
            ' run.
            If cancelarOperacao Then Exit Try

            ' Antes do Faturamento
            If Cod_Tipo_Empresa = 3 Then
                ArmazenagemSiproquim()

                If txt_Transportador.Text <> "" Then
                    Call ValidarTransportador(Me.lbl_Cod.Text, Me.txt_Entidade.Text, Me.Name, TipoNota.NotaFiscal)
                End If

            End If

            Loading_Inicia(False)

            ' Faz Rotina de Validações para tratar e criar o Faturamento do Lançamento. 

            If Not Faturar_Lancamento(X_Reprocessar_Faturamento, X_NotaFiscal, X_NFe) Then
                Exit Try
            End If

            ' The service is bound to the note code in txt_Codigo and must exist before
            ' GerarPagamento, which uses it. A non-numeric code raises an error that the Catch
            ' below handles.
            _lancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.NotaFiscal,
                                                                                  Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber,
                                                                                  Convert.ToInt32(txt_Codigo.Text))

            GerarPagamento()

            ' Expected payment total is the note total minus Funrural minus Senar, e.g. 1000 - 15
            ' - 2 = 983. A mismatch returns False after billing has already run.
            If Not ValidarValorPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.NotaFiscal, Lbl_Cod.Text, ToDecimal(ed_VlTotalNF.Text, 0D) - ToDecimal(ed_VlFunrural.Text, 0D) - ToDecimal(ed_txtValorSenar.Text, 0D)) Then
                Loading_Fim(False)
                Return False
            End If

            ValidarGeracaoParcelaPorFinalidade()

            CalcularValorRessarcimentoICMSST()
            ' Only when the document type's operation code is 2 is the CST/nature log written.
            Dim operacaoDocumento As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_OPERACAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {0}",
                                                                                               txt_TipoDoc.Text), 0, False)
            If operacaoDocumento = 2 Then
                GravarLogCSTNatureza(Lbl_Cod.Text, "TBL_NOTAS_EMITIDAS", "CD_NOTA")
            End If

            AdicionarObservacaoSubstituicaoTributariaOutrasNotas(lbl_Cod.Text)
            Variaveis.Codigo_Pesquisado = CLng(txt_Codigo.Text)

            ' Reloads the form from Codigo_Pesquisado so the following steps, including
            ' Gerar_Adicoes reading txt_OBS, work on the stored data.
            Localizar()
            AtualizarStatusDI(txt_Codigo.Text, 2)
            Gerar_Adicoes()

            Atualiza_Observacoes_Venda_Ordem()

            If Verificar_Saida() AndAlso VerificaEntradaViculadoOrdemServico(X_NFe) Then
                AtualizarInformacaoDevolucaoOrdemServico()
            End If

            ' Last purchase cost and stock are updated only for non-future stock; a failed stock
            ' update exits with False.
            If X_Estoque_Futuro = False Then

                Atualizar_CustoFinal_UltimaCompra()

                If Not Atualizar_Estoque() Then Exit Try

            End If

            ' The movement code is "2" for ENTRADA and "43" otherwise. When no kardex line is
            ' found, Atualizar_Estoque is called even for future stock.
            If Not Verifica_Linha_Kardex_Estoque("NFO",
                                                txt_Codigo.Text,
                                                IIf(Trim(lbl_Operacao.Text) = "ENTRADA", "2", "43"),
                                                Variaveis.Codigo_Empresa,
                                                Variaveis.Codigo_Filial) Then
                Atualizar_Estoque()
            End If

            If Not GerarFinanceiro() Then Exit Try

            nomeTipoDevolucao = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT CD_TIPO_DEVOLUCAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {0}", txt_TipoDoc.Text))

            ' Average cost follows the billing items only for document types 1 or 2 with a return
            ' type set and a numeric billing launch. Other types use the kardex, and types 1 or 2
            ' without those conditions get no average cost update.
            If nomeTipoDevolucao IsNot Nothing AndAlso nomeTipoDevolucao <> "0" AndAlso (txt_TipoDoc.Text = 1 Or txt_TipoDoc.Text = 2) AndAlso IsNumeric(ed_Lancamento_Faturamento.Text) Then

                AtualizarCustoMedioPorNotasFaturamentoItens()

            ElseIf txt_TipoDoc.Text <> 1 AndAlso txt_TipoDoc.Text <> 2 Then


                AtualizarCustoMedioPorKardex()


            End If

            Gera_Contabilizacao()

            If X_GERA_DEBITO_ENTREGA = True Or X_Entrega_Futura = True Then
                Gera_Controle_Entrega()
            End If

            Gera_Complementar_Notas_Saidas_Automatico(Me, lbl_Cod.Text, "NFO", 0)
            Gera_Desdobramento_Custos_Automatico(1, lbl_Cod.Text, 0, 0, 0)

            GerarMensagemObservacaoSenar(lbl_Cod.Text)
            GerarMensagemObservacaoFunrural(lbl_Cod.Text)
            GerarMensagemObservacaoRoyaltie(lbl_Cod.Text)
            ' DS_OBS is read back because the Senar, Funrural and Royaltie steps above may have
            ' changed it in the database.
            txt_OBS.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {0}", lbl_Cod.Text))

            If lbl_Operacao.Text = "ENTRADA" Then Atualiza_Valores()

            ' Ticket Balança
            Atualiza_Ticket()
            Atualizar_Numero_Parcelas()

            ' CDec raises an error if the total field does not hold a number, which lands in the
            ' Catch with result False.
            AtualizarCustoNotaComplementar(CDec(ed_VlTotalNF.Text), False)

            Loading_Fim(False)

            ' Controle de Armazenagem
            If IsAtualizarFichaTecnica() Then
                Atualiza_Ficha_Tecnica(5, lbl_Cod.Text, lbl_Entidade.Text, "")
            End If

            ' A second reload shows every change made after the first Localizar.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            Gerar_Baixa_Devolucao()

            GerarAdiantamentoContraNotaProdutorRural()

            ' The result is set before printing, so an error raised while printing is reported but
            ' the method still returns True.
            Documento_Fatura = True

            Verificar_Serie_Imprime_Fatura(X_NotaFiscal, X_NFe)

        Catch ex As Exception
            ' Loading_Fim also runs after End Try, so it is called on every path, including early
            ' returns.
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                         Me.Name,
                         ex)
        End Try

        Loading_Fim(False)
        Return Documento_Fatura

    End Function

End Class
