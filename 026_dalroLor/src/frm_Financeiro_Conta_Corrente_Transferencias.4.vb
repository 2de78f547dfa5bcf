' Loads one current-account transfer into the form's controls, links a transfer to the current
' user's cash history, and starts its accounting entry. Localizar reads the transfer code from
' Codigo_Pesquisado, opens TbTransferencias on that row and fills text boxes, labels and the
' fields that keep the originally loaded accounting values. efetuarContabilizacao takes the
' transfer code from lbl_Cod, so that label must already hold the loaded code when it runs.
' AtualizarCodigoHistoricoCaixa changes the transfer's cash code only when the user's own current
' account is one side of the transfer. Both Try blocks pass errors to Procedures.Trata_Erros with
' the method name and do not rethrow them.
Imports ADODB
Imports System.Reflection
Imports Mivorio

Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the user whose code is in Variaveis.Codigo_Usuario; Integer.Parse throws if that text
    ''' is not a whole number. The user's cash history is then fetched with the second argument 0,
    ''' and the transfer is looked up by code.
    ''' </summary>
    Private Sub AtualizarCodigoHistoricoCaixa(codigoTransferencia As Integer)
        Dim usuario As Empresarial.Entities.Usuarios.Usuario = _repositorioUsuario.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario))
        Dim historicoCaixa As Empresarial.Entities.Financeiro.HistoricoCaixa = _repositorioFinanceiro.ObterHistoricoCaixa(usuario, 0)
        Dim contaTransferencia As Empresarial.Entities.Financeiro.ContaCorrenteTransferencia = _repositorioFinanceiro.ObterContaCorrenteTransferencia(codigoTransferencia)

        ' Leaves the transfer unchanged unless it exists and the user's current account is either
        ' its entry or its exit account. For example, a transfer from account 3 to account 5 is
        ' updated for a user on account 5 but not for a user on account 4.
        If contaTransferencia IsNot Nothing AndAlso
            (contaTransferencia.CodigoContaCorrenteEntrada = usuario.CodigoContaCorrente OrElse
            contaTransferencia.CodigoContaCorrenteSaida = usuario.CodigoContaCorrente) Then

            ' The null-conditional gives Nothing when no cash history was found, so CodigoCaixa is
            ' set to Nothing instead of the line throwing.
            contaTransferencia.CodigoCaixa = historicoCaixa?.Codigo
            _repositorioFinanceiro.AtualizarEntidade(contaTransferencia, "")
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless X_Contabilizar is set. Otherwise it posts the accounting entries for the
    ''' transfer whose code is shown in lbl_Cod.
    ''' </summary>
    Private Sub efetuarContabilizacao()
        Try
            If Not X_Contabilizar Then
                Return
            End If
            Dim contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.Transferencia, Funcoes.ToInteger(lbl_Cod.Text, 0))
            contabilizacao.ProcessarLancamento()
        Catch ex As Exception
            ' The error is reported and swallowed, so the caller keeps running as if the posting
            ' had finished.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form from the transfer whose code is in Codigo_Pesquisado. It does nothing when
    ''' that code is 0, and it sets the code back to 0 after opening the query, so a later call
    ''' without a new code does not reload the record.
    ''' </summary>
    Private Sub Localizar()

        Try

            Dim Hi_Historico As String
            Dim Pr_TpDesp As String
            ' Both start as "0". Further down, Pr_TpDesp holds the entity code of the exit account
            ' and Hi_Historico holds the advance balance text.
            Hi_Historico = "0"
            Pr_TpDesp = "0"

            ' Returns before any status text or loading indicator changes, so a call with no code
            ' leaves the screen as it was.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbTransferencias

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' a record left open by a previous search is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Loading_Principal(True)

                Dim SQL As String = "SELECT * FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_TRANSFERENCIA = " & Codigo_Pesquisado & ")"

                .Open(SQL, _
                      , _
                       ADODB.CursorTypeEnum.adOpenDynamic, _
                       ADODB.LockTypeEnum.adLockOptimistic)
                ' The code is cleared straight after the query opens, before the empty-result
                ' check, so it is already 0 even when nothing is found.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' Any count of zero or less exits here, including -1, which ADO reports when the
                ' count is unknown. This path skips Controla_Botoes and the "Pronto." status, so
                ' the status bar keeps "Aguarde... Buscando Registro.".
                If TbTransferencias.RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is copied only if it passes its IsNumeric, IsDate or IsDBNull check.
                ' A field that fails the check leaves its control's current text as it was.
                If IsNumeric(.Fields("CD_TRANSFERENCIA").Value) Then txt_Codigo.Text = .Fields("CD_TRANSFERENCIA").Value

                If IsNumeric(.Fields("CD_TRANSFERENCIA").Value) Then lbl_Cod.Text = .Fields("CD_TRANSFERENCIA").Value

                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value

                If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value

                If IsNumeric(.Fields("NR_CHEQUE").Value) Then txt_NrCheque.Text = .Fields("NR_CHEQUE").Value

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If Not IsDBNull(.Fields("DS_REFERENTE").Value) Then txt_Referente.Text = .Fields("DS_REFERENTE").Value

                ' Only the transfer date is formatted as dd/MM/yyyy; the creation and update dates
                ' below are assigned in their default text form.
                If IsDate(.Fields("DT_TRANSFERENCIA").Value) Then txt_DtLancamento.Text = Format(.Fields("DT_TRANSFERENCIA").Value, "dd/MM/yyyy")

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsNumeric(.Fields("VL_TRANSFERENCIA").Value) Then txt_VlTransferencia.Text = .Fields("VL_TRANSFERENCIA").Value

                If IsNumeric(.Fields("CD_CAIXA").Value) Then txtCaixa.Text = .Fields("CD_CAIXA").Value
                ' The cash description is looked up only for a numeric cash code.
                ' ObterDescricaoCaixa reads Descricao from the lookup result, so an error there
                ' ends in this method's catch block.
                If IsNumeric(.Fields("CD_CAIXA").Value) Then lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(.Fields("CD_CAIXA").Value), "")

                If IsNumeric(.Fields("CD_MOEDA").Value) Then txtMoeda.Text = .Fields("CD_MOEDA").Value

                If IsNumeric(.Fields("VL_MOEDA").Value) Then txtValorMoeda.Text = .Fields("VL_MOEDA").Value

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_SAIDA").Value) Then
                    txt_Conta_Corrente_Saida.Text = .Fields("CD_CONTA_CORRENTE_SAIDA").Value
                    contaCorrenteSaida = .Fields("CD_CONTA_CORRENTE_SAIDA").Value
                    ' Keeps the accounting account of the exit current account as it was at load
                    ' time. The lookup uses the text box value written just above.
                    contaCTBCCSaidaOriginal = retornarValorConsulta(Of String)($"SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {txt_Conta_Corrente_Saida.Text}", Nothing, False)
                End If

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_ENTRADA").Value) Then
                    txt_Conta_Corrente_Entrada.Text = .Fields("CD_CONTA_CORRENTE_ENTRADA").Value
                    ' Same capture for the entry account, read from the text box filled on the
                    ' line before.
                    contaCTBCCEntradaOriginal = retornarValorConsulta(Of String)($"SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {txt_Conta_Corrente_Entrada.Text}", Nothing, False)
                    contaCorrenteEntrada = .Fields("CD_CONTA_CORRENTE_ENTRADA").Value
                End If

                If IsNumeric(.Fields("CD_HISTORICO").Value) Then txt_Historico.Text = .Fields("CD_HISTORICO").Value

                If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then
                    txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                    ' tabelaContabilOriginal keeps the accounting table code as loaded, alongside
                    ' the text box the user can edit.
                    tabelaContabilOriginal = .Fields("CD_TABELA_CONTABIL").Value
                End If

                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value

                If Not IsDBNull(TbTransferencias.Fields("NR_CHAVE_NFE").Value) Then txtChaveAcesso.Text = TbTransferencias.Fields("NR_CHAVE_NFE").Value
                If Not IsDBNull(TbTransferencias.Fields("CD_NOTA").Value) Then CodigoNota = TbTransferencias.Fields("CD_NOTA").Value

                ' CD_ORIGEM_DADOS is passed without any null check, unlike the other fields.
                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                If IsNumeric(.Fields("CD_OPERACAO").Value) Then
                    txt_Operacao.Text = .Fields("CD_OPERACAO").Value
                    ' The text is compared with the integer cases. A code outside 0 to 9, such as
                    ' 12, matches no case and leaves lbl_Operacao unchanged.
                    Select Case txt_Operacao.Text
                        Case 0
                            lbl_Operacao.Text = "DADOS ANTERIORES - TRANSFERÊNCIAS"

                        Case 1
                            lbl_Operacao.Text = "TRANSFERÊNCIA ENTRE CONTAS CORRENTES"

                        Case 2
                            lbl_Operacao.Text = "ADIANTAMENTO A FORNECEDORES"

                        Case 3
                            lbl_Operacao.Text = "ADIANTAMENTO DE CLIENTES"

                        Case 4
                            lbl_Operacao.Text = "ADIANTAMENTO A FUNCIONÁRIOS"

                        Case 5
                            lbl_Operacao.Text = "DEVOLUÇÃO DE ADIANTAMENTO CLIENTE"

                        Case 6
                            lbl_Operacao.Text = "DEVOLUÇÃO DE ADIANTAMENTO FORNECEDOR"

                        Case 7
                            lbl_Operacao.Text = "TRANSFERÊNCIA DE CRÉDITO"

                        Case 8
                            lbl_Operacao.Text = "DEVOLUÇÃO DE ADIANTAMENTO A FUNCIONÁRIO"

                        Case 9
                            lbl_Operacao.Text = "PAGAMENTOS ANTECIPADOS"
                    End Select
                End If

                ' The transfer counts as reconciled when either the origin or the destination
                ' reconciliation user is filled. One side alone is enough to set X_Conciliado.
                If _
                    ((IsNumeric(.Fields("CD_USUARIO_CONCILIACAO_ORIGEM").Value) Or
                    IsNumeric(.Fields("CD_USUARIO_CONCILIACAO_DESTINO").Value))) Then
                    X_Conciliado = True
                Else
                    X_Conciliado = False
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

                If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value

                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_SAIDA").Value) Then lbl_Conta_Corrente_Saida.Text = .Fields("DS_CONTA_CORRENTE_SAIDA").Value

                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_ENTRADA").Value) Then lbl_Conta_Corrente_Entrada.Text = .Fields("DS_CONTA_CORRENTE_ENTRADA").Value

                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lblMoeda.Text = .Fields("DS_MOEDA").Value

                ' The balances are shown only when txt_Operacao holds the number 7; an empty or
                ' non-numeric operation skips them.
                If IsNumeric(txt_Operacao.Text) AndAlso CDbl(txt_Operacao.Text) = 7 Then
                    If IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                        ' Saldo Adiantamento do Cliente
                        Pr_TpDesp = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text, "", "")
                        ' A positive entity code on the exit account selects that entity's
                        ' customer advance balance. A code of 0 falls back to the current account
                        ' balance, filtered by the logged-in user and the account.
                        If CDbl(Pr_TpDesp) > 0 Then
                            Hi_Historico = Busca_Saldo_AdiantamentoCliente(Pr_TpDesp)
                            lbl_VlSaldo_Conta_Corrente_Saida.Text = Hi_Historico
                            ' Appends the balance to the account description loaded earlier,
                            ' giving text such as "description - Saldo Atual: balance".
                            lbl_Conta_Corrente_Saida.Text &= " - Saldo Atual: " & lbl_VlSaldo_Conta_Corrente_Saida.Text
                        Else
                            lbl_VlSaldo_Conta_Corrente_Saida.Text = Funcoes.Busca_Saldo_Conta_Corrente("(CD_USUARIO = " & Variaveis.Codigo_Usuario & ") AND (CD_CONTA_CORRENTE =" & txt_Conta_Corrente_Saida.Text & ")", txt_Conta_Corrente_Saida.Text)
                            lbl_Conta_Corrente_Saida.Text &= " - Saldo Atual: " & lbl_VlSaldo_Conta_Corrente_Saida.Text
                        End If
                    End If
                End If

                Loading_Principal(False)

            End With

            ' Copies the active control's text into txt_DescCampo unless the form or its caller is
            ' marked "CHAMOU_CADASTRO".
            If (frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO") AndAlso Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Procedures.Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new repository on the shared base instance for each call instead of using
    ''' _repositorioFinanceiro, then returns the Descricao of the selected cash record.
    ''' </summary>
    Private Function ObterDescricaoCaixa(codigoCaixa As Object) As String
        Dim repositorio = New Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
        Return repositorio.ObterCaixaPessoaSelecionado(codigoCaixa).Descricao
    End Function

End Class
