' Saves a third-party title of a financial settlement from the form's fields and builds its
' installment rows. Gravar validates the input, then writes the title header through an ADO
' recordset. For a new title it copies the generated ID into lbl_Cod and txt_Codigo before calling
' GerarParcelasTitulo, which needs that ID in txt_Codigo to delete and reinsert installments. For
' an edited title, installments are rebuilt only when the payment form or title value changed and
' the branch setting allows it. IsControlarContaCorrente reports whether the user or the user's
' group has current-account access rows.
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

#Region "GRAVAR"

    Private Sub Gravar()
        ' Saving is refused while the save button is disabled, so any caller of Gravar gets the
        ' same rule as the button.
        If Not btn_Salvar.Enabled Then
            Exit Sub
        End If

        If Not ValidarDadosInformados() Then
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
        ' DoEvents lets the status text repaint before the work starts.
        Application.DoEvents()
        Call Loading_Inicia(False)

        ' ToLong falls back to 0 when lbl_Cod is blank, so a new title opens a recordset filtered
        ' on CD_ID = 0 that is only used for AddNew.
        Dim SQL As String = $"SELECT * FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS WHERE (CD_ID = {ToLong(lbl_Cod.Text, 0)})"

        Dim RS As New ADODB.Recordset

        With RS
            Try
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                ' A non-numeric lbl_Cod marks a title that has not been saved yet; only new rows
                ' get CD_USUARIO.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                ElseIf Not .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text Or
                    Not .Fields("VL_TITULO").Value = ToDouble(txt_VlTitulo.Text, 0) Then

                    ' The stored payment form and value are compared before the assignments below
                    ' overwrite them, so this check must stay ahead of those assignments.
                    VerificaGeracaoParcelas()

                End If

                .Fields("CD_ACERTO_FINANCEIRO").Value = _codigoAcertoFinanceiro
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("CD_CONTA_CORRENTE_BAIXA").Value = txtContaCorrenteBaixa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ESPECIE").Value = txt_Especie.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DS_REFERENTE").Value = txt_Referente.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("VL_COTACAO").Value = ToDouble(txt_VlCotacao.Text, 0)
                .Fields("VL_TITULO").Value = ToDouble(txt_VlTitulo.Text, 0)
                .Fields("VL_TITULO_MOEDA").Value = ToDouble(txt_VlTitulo_Moeda.Text, 0)
                .Fields("CD_OPERACAO").Value = txtOperacao.Text

                ' Each optional code is stored only when numeric; blank or non-numeric text is
                ' written as NULL.
                If IsNumeric(txt_Avalista.Text) Then
                    .Fields("CD_AVALISTA").Value = txt_Avalista.Text
                Else
                    .Fields("CD_AVALISTA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Credito.Text) Then
                    .Fields("CD_CONTA_CREDITO").Value = txt_Conta_Credito.Text
                Else
                    .Fields("CD_CONTA_CREDITO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Debito.Text) Then
                    .Fields("CD_CONTA_DEBITO").Value = txt_Conta_Debito.Text
                Else
                    .Fields("CD_CONTA_DEBITO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Cta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                ' The competence box holds month and year; prefixing "01/" turns it into the first
                ' day of that month. When the box is empty the column is left untouched.
                If txt_DtCompetencia.Text <> "" Then
                    .Fields("DT_COMPETENCIA").Value = Convert.ToDateTime($"01/{txt_DtCompetencia.Text}")
                End If

                .Update()

                ' After Update, the recordset exposes the generated CD_ID. It is copied into
                ' txt_Codigo before GerarParcelasTitulo, because that method's delete and inserts
                ' key on txt_Codigo.
                If Not IsNumeric(lbl_Cod.Text) Then
                    lbl_Cod.Text = .Fields("CD_ID").Value
                    txt_Codigo.Text = .Fields("CD_ID").Value

                    ' Unlike the edit path, a new title always gets installments, without
                    ' consulting the branch setting.
                    Call GerarParcelasTitulo()
                    ' The last-document counter is stored only when it is already positive. It is
                    ' then replaced by this title's document number and saved for the current
                    ' branch and company.
                    If _numeroUltimoDocumento > 0 Then
                        _numeroUltimoDocumento = ToLong(txt_Documento.Text, 0)

                        CnBanco.Execute($"UPDATE TBL_FINANCEIRO_CONFIGURACOES SET NR_ULTIMO_DOCUMENTO_CR = {_numeroUltimoDocumento} WHERE CD_FILIAL = {_codigoFilial} AND CD_EMPRESA = {Codigo_Empresa}")
                    End If
                End If

                ' Codigo_Pesquisado is set before Localizar so the form reloads the record just
                ' saved.
                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Catch Excep As Exception
                ' Any failure in the header save or installment generation ends here, reported
                ' with the method name.
                Call Trata_Erros($"{Excep.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Me.Name, Nothing)
            Finally
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                RS = Nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds installments for an edited title only when the branch's automatic-installment
    ''' setting is true.
    ''' </summary>
    Private Sub VerificaGeracaoParcelas()
        If Funcoes.retornarValorConsulta(Of Boolean)($"select X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER from TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {Codigo_Filial}", True, False) Then
            Call GerarParcelasTitulo()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the title's installments with one row per day entry of the payment form. The total
    ''' is raised by the form's percentage, then split evenly and truncated to cents. The rounding
    ''' remainder is passed to CalcularValorAjusteParcela, and the form's fixed addition is added to
    ''' every installment. Exceptions are not caught here and propagate to the caller.
    ''' </summary>
    Public Sub GerarParcelasTitulo()
        If Not IsNumeric(txt_FrPagto.Text) Then
            Exit Sub
        End If

        Dim Dt_Vencimento As String
        Dim ValorParcela As Double
        Dim ApresentarMaiorParcela As Boolean = True
        Dim GerarDiferencaPrimeiraParcela As Boolean = False
        Dim AcrescimoFormaPagamento As Double = 0
        ' Cria variáveis e objetos de manipulação com o Banco de Dados.
        Dim SQL As New System.Text.StringBuilder
        Dim RSParcelas As New ADODB.Recordset
        Dim vlAcrescimoFormaPagamento As Double = 0
        Dim vlTotal As Double = Funcoes.ToDouble(txt_VlTitulo.Text, 0)

        ' Old rows are deleted first, so repeated calls never duplicate installments.
        Call LimparParcelas()

        SQL.Append("SELECT (CASE WHEN CD_TIPO_PAGAMENTO = 0 THEN 0 ELSE 1 END) AS FORMA_PAGAMENTO_APRAZO, ")
        SQL.Append(" PR_ADICIONAL_PARCELAS, VL_ADICIONAL_PARCELAS, X_GERAR_DIFERENCA_PRIMEIRA_PARCELA ")
        SQL.Append("FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO ")
        SQL.Append($"WHERE CD_FORMA_PAGAMENTO = {txt_FrPagto.Text}")

        Try

            With RSParcelas
                .Open(SQL.ToString, CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                ' When the payment form has no row, the defaults stand: installments are
                ' generated, with no additions and no first-installment flag.
                If .RecordCount > 0 Then
                    ApresentarMaiorParcela = .Fields("FORMA_PAGAMENTO_APRAZO").Value
                    GerarDiferencaPrimeiraParcela = .Fields("X_GERAR_DIFERENCA_PRIMEIRA_PARCELA").Value
                    AcrescimoFormaPagamento = .Fields("PR_ADICIONAL_PARCELAS").Value
                    vlAcrescimoFormaPagamento = .Fields("VL_ADICIONAL_PARCELAS").Value
                End If
            End With

        Finally
            If RSParcelas.State = ObjectStateEnum.adStateOpen Then
                RSParcelas.Close()
            End If

            RSParcelas = Nothing
        End Try

        ' A form whose CD_TIPO_PAGAMENTO is 0 stops here, after the old installments were already
        ' deleted, so the title keeps none.
        If Not ApresentarMaiorParcela Then
            Exit Sub
        End If

        ' Example: a total of 1000 with PR_ADICIONAL_PARCELAS of 5 becomes 1000 + 50 = 1050.
        vlTotal += If(AcrescimoFormaPagamento > 0, (vlTotal * AcrescimoFormaPagamento) / 100, 0)

        SQL = New Text.StringBuilder
        SQL.Append($"SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = {txt_FrPagto.Text})")

        Dim recordset = New ADODB.Recordset
        Try
            With recordset
                .Open(SQL.ToString, CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                If .RecordCount > 0 Then
                    ' Example: a total of 100 over 3 days gives 33.333, truncated to 33.33; the
                    ' remainder 100 - 99.99 = 0.01 is kept in diferencaCalculo.
                    ValorParcela = Truncate((vlTotal / .RecordCount), 2)
                    Dim diferencaCalculo = Math.Round(vlTotal - (ValorParcela * .RecordCount), 2)

                    ' A zero or negative total, or one below a cent per installment, inserts
                    ' nothing.
                    If ValorParcela > 0 Then

                        Dim config As New Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes With {
                                    .CodigoCliente = txt_Cliente.Text,
                                    .CodigoFormaPagamento = txt_FrPagto.Text,
                                    .DataBaseVencimento = txt_DtLancamento.Text
                                }

                        ' A single calculator instance serves the whole loop, so each due date is
                        ' obtained from the same object in row order.
                        Dim calculoVencimento = New Mivorio.Empresarial.Servico.CalculoDataVencimento(config)

                        While Not .EOF
                            Dt_Vencimento = calculoVencimento.ObterProximaDataVencimento(.Fields("NR_DIAS").Value)

                            Dim sb = New System.Text.StringBuilder
                            ' AbsolutePosition is the 1-based position of the current day row,
                            ' letting the adjustment depend on which installment is being written.
                            Dim valorAjuste = CalcularValorAjusteParcela(diferencaCalculo, .AbsolutePosition, GerarDiferencaPrimeiraParcela)
                            ' The fixed VL_ADICIONAL_PARCELAS is added to every installment, so 3
                            ' installments with 2.00 add 6.00 to the title.
                            Dim valorParcelaTotal = ValorParcela + valorAjuste + vlAcrescimoFormaPagamento

                            sb.Append($"INSERT INTO TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS (CD_TITULO_TERCEIRO,CD_CARTEIRA        ,CD_USUARIO      ,CD_USUARIOAT    ,NR_PARCELA                                    ,DT_VENCIMENTO     ,VL_PARCELA                              ,DT_CADASTRO, DT_ATUALIZACAO)")
                            ' CD_ITEM of the day row becomes the installment number, and the value
                            ' is formatted by FormatDecimalValue before being placed in the SQL
                            ' text.
                            sb.Append($"                                                                VALUES ({ToLong(txt_Codigo.Text, 0)} ,{ToLong(txt_Carteira.Text, 0)},{Codigo_Usuario},{Codigo_Usuario},{ .Fields("CD_ITEM").Value},'{Dt_Vencimento}',{FormatDecimalValue(valorParcelaTotal)},'{FormatNowDateToString()}','{FormatNowDateToString()}')")

                            CnBanco.Execute(sb.ToString)
                            .MoveNext()
                        End While

                    End If
                End If

            End With
        Finally
            If recordset.State = ObjectStateEnum.adStateOpen Then
                recordset.Close()
            End If

            recordset = Nothing
        End Try

    End Sub

    Private Sub LimparParcelas()
        Try
            ' A blank code becomes 0 through ToLong.
            CnBanco.Execute($"DELETE FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS WHERE CD_TITULO_TERCEIRO = {ToLong(txt_Codigo.Text, 0)}")

        Catch Excep As Exception
            ' Errors are reported but not rethrown, so GerarParcelasTitulo continues with its
            ' inserts even if the delete failed.
            Call Trata_Erros($"{Excep.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Text, Nothing)
        End Try
    End Sub

#End Region

#Region "INFORMAÇÃO"

    ''' <summary>
    ''' Passes the form and the title table name to Informacao_Tabelas.
    ''' </summary>
    Private Sub Informacao()
        Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS", "")
    End Sub

#End Region

    ''' <summary>
    ''' The query selects a constant 1 from at most one access row, and retornarValorConsulta turns
    ''' that result into the returned flag.
    ''' </summary>
    Private Function IsControlarContaCorrente() As Boolean
        Dim Sql As String

        ' A numeric group code makes the check use the group's access table; otherwise the
        ' individual user's access rows are checked.
        If IsNumeric(Cod_Grupo_Usuario) Then
            Sql = $"SELECT TOP(1) 1 FROM TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_GRUPO = {Cod_Grupo_Usuario}"
        Else
            Sql = $"SELECT TOP(1) 1 FROM TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = {Codigo_Usuario}"
        End If
        Return retornarValorConsulta(Of Boolean)(Sql, False, False)
    End Function

End Class
