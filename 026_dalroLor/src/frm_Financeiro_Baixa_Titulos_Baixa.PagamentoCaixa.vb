' Validation of the ledger account and payment form codes, the loading of a payable instalment's
' payments and balance, the exchange variation figure, and helpers that reach the repository layer
' or run ADODB commands. The Validating handlers look up the typed code, fill its description
' label and put a message on the shared ErrorProvider, cancelling the move out of the field when
' the code does not exist. Carrega_Pagamentos and the saved-payment helpers read state held
' elsewhere: the current row of frm_Financeiro_Baixa_Titulos's payables grid, the current record
' of TbFinanceiroBaixaTitulos and Linha_Atual. BuscarVariacaoMoeda fills txt_VlVariacao from the
' amount received and the two quotes.
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Financeiro.Enumeradores
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Financeiro

''' <summary>
''' The payment form and ledger account checks, the user's default account, the cash register of
''' the saved payment and the posting of the card fee, as the multiple settlement screen has them.
''' </summary>
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa

    Private Sub txt_Conta_CTB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try
            ' Text equal to txt_DescCampo is not validated.
            If txt_Conta_CTB.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_CTB.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()
                ' A code is accepted only when the account is active and has X_TIPO 0.
                Dim Rs = Executar_Consulta("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA = ?) AND (X_TIPO = 0) AND (X_ATIVO = 1)", CLng(txt_Conta_CTB.Text))
                If Rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a valid code is typed or the field
                    ' is cleared.
                    e.Cancel = True
                Else
                    lbl_Conta_CTB.Text = Texto_Campo(Rs, "DS_CONTA")
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rs.Close()
            ElseIf txt_Conta_CTB.Text <> "" Then
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
                If Not IsNumeric(txt_Conta_CTB.Text) Then
                    txt_Conta_CTB.Text = ""
                    lbl_Conta_CTB.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty field is valid and just clears the description and any error.
                lbl_Conta_CTB.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim Rs As ADODB.Recordset
                ' With validarFiliaisCarteiraPagamento set, ValidarFiliaisFormaPagamento builds
                ' the query from the code and the CR/CP flags of the origin; otherwise any active
                ' payment form is accepted. Either query must return DS_FORMA_PAGAMENTO for the
                ' label below.
                If validarFiliaisCarteiraPagamento Then
                    Rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), Mid(lab_Origem.Text, 1, 2) = "CR", Mid(lab_Origem.Text, 1, 2) = "CP"))
                Else
                    Rs = Executar_Consulta("SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = ?) AND (X_ATIVO = 1)", CLng(txt_FrPagto.Text))
                End If
                If Rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Texto_Campo(Rs, "DS_FORMA_PAGAMENTO")
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rs.Close()
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The current account registered for the logged user (TBL_USUARIOS.CD_CONTA_CORRENTE).
    ''' </summary>
    Private Function ObterContaCorrenteUsuario() As String
        ' The user code goes into the filter through CLng, so only a number reaches the SQL text.
        Return Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CORRENTE", "TBL_USUARIOS", $"CD_CODUSUARIO = {CLng(Codigo_Usuario)}", "", "")
    End Function

    ''' <summary>
    ''' Records on the payment just saved the cash register the user has open.
    ''' </summary>
    Private Sub AtualizarCodigoHistoricoCaixa(ByVal codigoUsuario As Integer, ByVal origem As String)
        ' TbFinanceiroBaixaTitulos must be on the saved payment, since its CD_ID picks the
        ' settlement to update; an origin other than "CR" or "CP" changes nothing.
        Dim tituloBaixa As ITituloBaixa = Nothing
        Dim codigoBaixa = CInt(TbFinanceiroBaixaTitulos.Fields("CD_ID").Value)
        Select Case origem
            Case "CR"
                tituloBaixa = _repositorioFinanceiro.ObterTituloAReceberBaixa(codigoBaixa)
            Case "CP"
                tituloBaixa = _repositorioFinanceiro.ObterTituloAPagarBaixa(codigoBaixa)
            Case Else
                Exit Sub
        End Select
        If tituloBaixa IsNot Nothing Then
            ' The payment takes its cash code from the register returned for the user, or no code
            ' when none is returned, and is saved either way.
            Dim historicoCaixa = _repositorioFinanceiro.ObterHistoricoCaixa(_repositorioUsuario.ObterUsuario(codigoUsuario), 0)
            tituloBaixa.CodigoCaixa = historicoCaixa?.Codigo
            _repositorioFinanceiro.AtualizarEntidade(tituloBaixa, "")
        End If
    End Sub

    ''' <summary>
    ''' The cash register fields show only when the branch checks its cash registers.
    ''' </summary>
    Private Sub ExibirCampoCaixa()
        Dim financeiroRepositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim configuracaoFinanceiro = financeiroRepositorio.ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        ' One flag drives all five cash register controls: they show unless the company and
        ' branch's configuration is NaoUtiliza.
        Dim visivel = configuracaoFinanceiro.ModoConferenciaCaixa <> ModoConferenciaCaixa.NaoUtiliza
        PanelCaixa.Visible = visivel
        LabelCaixa.Visible = visivel
        txtCaixa.Visible = visivel
        lblCaixa.Visible = visivel
        btnCaixa.Visible = visivel
    End Sub

    ''' <summary>
    ''' Posts the card fee entry to accounting (SP_CONTABIL_CONTABILIZAR) in the session branch.
    ''' </summary>
    Private Sub contabilizarTarifa(ByVal tipo As Boolean, ByVal idLancamento As Integer, ByVal origem As Integer)
        Dim cmd As New ADODB.Command With {.ActiveConnection = ConexaoBd.CnBanco, .CommandType = ADODB.CommandTypeEnum.adCmdText,
                                           .CommandText = "EXEC SP_CONTABIL_CONTABILIZAR ?, ?, ?, 1, 1"}
        ' The array's values are widened to Double and appended in this order, so they match the
        ' three placeholders as entry id, origin and session branch, all sent as adDouble.
        For Each valor As Double In {idLancamento, origem, CDbl(Codigo_Filial)}
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , valor))
        Next
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' The ledger account of the payment may not be the ledger account the current account posts
    ''' to: both sides of the entry would be the same account.
    ''' </summary>
    Private Sub Verifica_Conta_CTB_Conta_Corrente()
        Try
            ' The comparison needs both codes; with either one missing or non-numeric nothing is
            ' checked.
            If Not IsNumeric(txt_Conta_Corrente.Text) OrElse Not IsNumeric(txt_Conta_CTB.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil da Conta Corrente."
            Application.DoEvents()
            Dim Rs = Executar_Consulta("SELECT CD_CONTA_CTB FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = ?", CLng(txt_Conta_Corrente.Text))
            ' Example: payment account 1105 and a current account posting to 1105 puts the message
            ' on the current account field. A current account with no ledger account, or a payment
            ' account of 0 or less, is never flagged. This check does not cancel anything.
            If Not Rs.EOF AndAlso Not IsDBNull(Rs.Fields("CD_CONTA_CTB").Value) AndAlso CLng(txt_Conta_CTB.Text) > 0 AndAlso CLng(txt_Conta_CTB.Text) = CLng(Rs.Fields("CD_CONTA_CTB").Value) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Conta Contábil Padrão para Baixa não pode ser Igual à Conta Contábil Configurada na Conta Corrente!", ErrorIconAlignment.MiddleLeft)
            End If
            Rs.Close()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The financial projection a payable came from: its document number is the projection code
    ''' (as the payables screen links them). 0 for receivables and for titles without one.
    ''' </summary>
    Private Function RetornarProjecoes() As Integer
        ' Receivables and titles whose document number is not numeric return 0 without querying.
        If Mid(lab_Origem.Text, 1, 2) <> "CP" OrElse Not IsNumeric(ed_Documento.Text) Then Return 0
        ' When a projection with that code exists the result equals the document number, so the
        ' query only confirms that the projection exists.
        Return retornarValorConsulta(Of Integer)("SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_PROJECOES WHERE CD_LANCAMENTO = " & CLng(ed_Documento.Text), 0, False)
    End Function

    ''' <summary>
    ''' The payments already made of the payable instalment selected on the settlement screen, and
    ''' its balance (as Carrega_Recebimentos does for receivables).
    ''' </summary>
    Private Sub Carrega_Pagamentos()
        Try
            ' The instalment comes from the settlement screen's selected payables row; with no
            ' current row the exception is caught and nothing loads.
            Dim lancamento = CLng(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value)
            Dim parcela = CLng(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value)

            st_Status.Text = "Aguarde... Pesquisando Contas a Pagar."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' The dataset is cleared first so rows of a previously loaded instalment do not stay
            ' in the grid.
            Ds_Pesquisa.Clear()
            Call Set_Data_Pesquisa(String.Format("SELECT * FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE CD_LANCAMENTO = {0} AND NR_PARCELA = {1}", lancamento, parcela),
                                   Ds_Pesquisa, "SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS").TableName
            nav_Bar.BindingSource = Bs_Pesquisa
            dgv_Detalhamento.DataSource = Bs_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected after binding, so the row saved in Linha_Atual is selected
                ' only when it is not the first one.
                If dgv_Detalhamento.RowCount > 1 And Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
                dgv_Detalhamento.Focus()
                ' The discount total adds VL_DESCONTO over every payment loaded for the
                ' instalment.
                ed_VlTotal_Desconto.Text = CDbl(Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS").Compute("Sum(VL_DESCONTO)", ""))
            End If
            Call Loading_Fim(False)

            st_Status.Text = "Aguarde... Buscando Valor do Saldo."
            Application.DoEvents()
            ' The balance is read from the payables view after the grid has loaded.
            ed_VlSaldo.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_SALDO", "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA",
                                                 "CD_LANCAMENTO = " & lancamento & " AND NR_PARCELA = " & parcela, "", "")

            ' A title in a foreign currency also shows its balance at the latest quote: the ORDER
            ' BY inside the filter sorts the quotes newest first. Example: balance 100.00 at quote
            ' 5.20 gives 520.
            If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_MOEDA_CP").Value) Then
                Dim vlCotacao As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                             "CD_MOEDA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_MOEDA_CP").Value & " ORDER BY DT_COTACAO DESC", "", "")
                If IsNumeric(vlCotacao) AndAlso IsNumeric(ed_VlSaldo.Text) Then ed_VlSaldo_Cotacao.Text = CDbl(ed_VlSaldo.Text) * CDbl(vlCotacao)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The exchange variation of the payment: its amount in the foreign currency times the
    ''' difference between the payment quote and the title's quote. Zero without both quotes.
    ''' </summary>
    Private Sub BuscarVariacaoMoeda()
        ' Any missing or zero quote sets the variation to zero; a zero payment quote would
        ' otherwise divide by zero below.
        If Not IsNumeric(txt_VlRecebido.Text) OrElse Not IsNumeric(txt_VlCotacao.Text) OrElse Not IsNumeric(ed_VlCotacao.Text) OrElse
           CDec(txt_VlCotacao.Text) = 0 OrElse CDec(ed_VlCotacao.Text) = 0 Then
            txt_VlVariacao.Text = Format(0, "Standard")
            Exit Sub
        End If
        ' The amount received is converted to the currency at the payment quote. Example: 520.00
        ' received at 5.20 is 100 units; with the title at 5.00 the variation is 100 × 0.20 =
        ' 20.00, and a payment quote below the title's quote gives a negative variation.
        Dim valorMoeda As Decimal = CDec(txt_VlRecebido.Text) / CDec(txt_VlCotacao.Text)
        ' The result is rounded to two places with midpoints away from zero, so 2.345 becomes 2.35
        ' and -2.345 becomes -2.35.
        txt_VlVariacao.Text = Format(Decimal.Round(valorMoeda * (CDec(txt_VlCotacao.Text) - CDec(ed_VlCotacao.Text)), 2, MidpointRounding.AwayFromZero), "Standard")
    End Sub

End Class
