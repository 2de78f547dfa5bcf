' Code for deleting and saving one accounts-receivable title on this form. Excluir runs a chain of
' guards (accounting period, user confirmation, existing write-offs, installment check, grouped
' launch, external integration) and then removes the title from each related table, deleting the
' grouped launch before the current one. Gravar validates the fields, writes the header through
' the shared ADO recordset TbTitulos_AReceber, and then reloads the record. After reloading it
' regenerates the credit limit, can generate installments, and books the entry. Both methods read
' the current launch code from lbl_Cod; a non-numeric value there means the record has not been
' saved yet.
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

#Region "Métodos"

    ''' <summary>
    ''' Deletes the title on screen, or discards an unsaved entry after confirmation. Every early
    ''' exit leaves the form as it was, except the two refusals after confirmation, which call
    ''' Novo(2) first. Errors are reported through Trata_Erros and are not rethrown.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            ' The closed-period check uses the emission date when Nr_Metodo_Periodo_Contabil is 0
            ' and the launch date otherwise. A True result stops the method without a message
            ' here.
            If Nr_Metodo_Periodo_Contabil = 0 Then

                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(codigo_empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub
            Else
                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(codigo_empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub
            End If

            ' A numeric lbl_Cod means the title exists in the database. Otherwise only the unsaved
            ' entry is discarded, in the Else branch.
            If IsNumeric(lbl_Cod.Text) Then

                If Not IsMensagemConfirmada($"Confirma Exclusão do Título a Receber Número : {txt_Documento.Text }?") Then
                    Exit Sub
                End If

                AtualizarStatusProcessamento("Aguarde... Validando exclusão.")

                If GET_baixa() Then
                    MsgBox("Não é possível excluir, pois o Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If lbl_Cod.Text <> "" Then
                    ' Passing True tells VerificarParcelaPagarme that the caller is deleting;
                    ' Gravar passes False. A True result aborts the deletion.
                    If VerificarParcelaPagarme(CInt(lbl_Cod.Text), True) Then
                        Exit Sub
                    End If
                End If

                ' Returns 0 when there is no grouping, and ExcluirRegistrosTabelas then ignores
                ' that code.
                Dim codigoLancamentoAgrupado As Integer = BuscarCodigoLancamentoAgrupado()

                ' Declining the grouped deletion also resets the form with Novo(2), so the user
                ' does not stay on a half-checked record.
                If codigoLancamentoAgrupado > 0 AndAlso Not IsMensagemConfirmada($"O lançamento atual possui um agrupamento." & vbNewLine & "Deseja prosseguir com a exclusão de ambos os lançamentos?") Then
                    Novo(2)
                    Exit Sub
                End If

                ' Checks both the current code and the grouped code. The deletion request below is
                ' sent only with the current launch code.
                If AnyTitulosIntegradosApiMercos(codigoLancamentoAgrupado) Then
                    If Not IsMensagemConfirmada($"O lançamento atual possui integração com a Mercos." & vbNewLine & "Deseja prosseguir com a exclusão?") Then
                        Novo(2)
                        Exit Sub
                    End If

                    IntegrarExcluirTitulosIntegracaoMercos()
                End If

                AtualizarStatusProcessamento("Aguarde... Excluíndo Dados.")

                Loading_Inicia(False)

                ' Stamps the header with the current user and the server time immediately before
                ' the calls below remove its rows.
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET DT_ATUALIZACAO = GETDATE(), CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & Me.lbl_Cod.Text)

                ' Passes the current launch code so that grouping links on its installments are
                ' cleared while those rows still exist. The grouped launch is then removed before
                ' the current one.
                LimparAgrupamentosParcelasLancamentoOriginal(CInt(lbl_Cod.Text))
                ExcluirRegistrosTabelas(codigoLancamentoAgrupado)
                ExcluirRegistrosTabelas(CInt(lbl_Cod.Text))

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' Reached after a completed deletion and after a confirmed cancel alike, so both leave
            ' a blank form.
            Novo(2)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the grouping code from the first installment only. For example, installments carrying
    ''' 57 give 57. A null list, an empty list or a null code all fall back to 0 through If(..., 0).
    ''' </summary>
    Private Function BuscarCodigoLancamentoAgrupado() As Integer

        Return If(_repositorioFinanceiro.ObterTodasParcelasTituloAReceber(CInt(lbl_Cod.Text))?.FirstOrDefault()?.CodigoLancamentoAgrupado, 0)

    End Function

    ''' <summary>
    ''' OrElse skips the second query when the current launch already has integrated installments. A
    ''' grouped code of 0 is never queried.
    ''' </summary>
    Private Function AnyTitulosIntegradosApiMercos(codigoLancamentoAgrupado As Integer) As Boolean

        Return AnyTitulosIntegracaoApiMercos(lbl_Cod.Text) OrElse (codigoLancamentoAgrupado > 0 AndAlso AnyTitulosIntegracaoApiMercos(codigoLancamentoAgrupado))

    End Function

    ''' <summary>
    ''' The lookup is filtered by Codigo_Filial, the session branch, not by the branch typed in
    ''' txt_Filial.
    ''' </summary>
    Private Function AnyTitulosIntegracaoApiMercos(codigoLancamento As Integer) As Boolean

        Return _financeiroRepositorio.BuscarTituloAReceberParcelasIntegracaoApi(codigoLancamento, CInt(Codigo_Filial)).Any()

    End Function

    ''' <summary>
    ''' Builds the integration client from the ConfiguracaoPedido of the session company and branch,
    ''' supplying its two application keys and the DataInicial/DataFinal range. The title is then
    ''' removed remotely by launch code, with no billing reference.
    ''' </summary>
    Private Sub IntegrarExcluirTitulosIntegracaoMercos()

        AtualizarStatusProcessamento("Aguarde... Excluindo integração Mercos.")

        Dim configuracaoPedido As Mivorio.Empresarial.Entities.Faturamento.Pedidos.ConfiguracaoPedido = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Faturamento.Pedidos.ConfiguracaoPedido)($"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")

        Dim mobile As New Mivorio.MercosMobile.MercosMobile(CInt(Codigo_Empresa), CInt(Codigo_Filial), DataInicial, DataFinal, CInt(Codigo_Usuario), configuracaoPedido.MobileChaveAplicacao, configuracaoPedido.MobileChaveEmpresa, _contexto, True)

        mobile.IntegrarExcluirTitulosPorLancamentoOuFaturamento(New Integer?(CInt(lbl_Cod.Text)), Nothing)

    End Sub

    Private Sub LimparAgrupamentosParcelasLancamentoOriginal(codigoLancamentoAgrupado As Integer)

        _repositorioFinanceiro.LimparAgrupamentosParcelasLancamentoOriginal(codigoLancamentoAgrupado)

    End Sub

    ''' <summary>
    ''' Removes one launch and its dependent rows. Child tables are deleted first and the
    ''' TBL_FINANCEIRO_TITULOS_ARECEBER header last. Codes of zero or less return immediately, so
    ''' callers can pass the result of BuscarCodigoLancamentoAgrupado without checking it.
    ''' </summary>
    Private Sub ExcluirRegistrosTabelas(codigoLancamento As Integer)

        If codigoLancamento <= 0 Then
            Exit Sub
        End If

        Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", codigoLancamento)
        Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", codigoLancamento)
        ' Attached documents are keyed by this form's Name plus the launch code, so only documents
        ' filed from this form are removed.
        Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", $"(DS_FORM = '{Name}' AND CD_REFERENCIA = {codigoLancamento})")
        ' Cost-split rows with origins 4 and 2 are both removed for this launch code.
        Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", $"(CD_LANCAMENTO = {codigoLancamento}) AND (CD_ORIGEM = 4)")
        Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", $"(CD_LANCAMENTO = {codigoLancamento}) AND (CD_ORIGEM = 2)")
        Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", $"CD_LANCAMENTO_CR = {codigoLancamento}")
        Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO", $"CD_LANCAMENTO = {codigoLancamento}")
        Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER", $"(CD_LANCAMENTO = {codigoLancamento})")

    End Sub

    Private Function IsMensagemConfirmada(mensagem As String) As Boolean

        ' DefaultButton2 makes No the default, so pressing Enter never confirms a destructive
        ' action.
        Return MsgBox(mensagem, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes

    End Function

    ''' <summary>
    ''' DoEvents lets the status bar repaint before the long, blocking work that follows.
    ''' </summary>
    Private Sub AtualizarStatusProcessamento(mensagem As String)

        frm_Principal.st_Status.Text = mensagem
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Saves the header for a new or existing title. Missing fields are flagged on
    ''' frm_Principal.ErrorProvider and checked all together afterwards. The emission-date and
    ''' period checks, by contrast, exit at once.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            Formata_Campos()

            ' The queued TAB is processed by the DoEvents below, so the focused control's leave
            ' handling runs before the checks read its text.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Documento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Especie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "Espécie do Documento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If txt_VlTitulo.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "O Valor Título deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Applies only when the emission date parses; Verifica_Dias_Alterar_Dados decides
            ' whether that date may still be changed.
            If IsDate(Me.txt_DtEmissao.Text) AndAlso Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                Exit Sub
            End If

            If Nr_Metodo_Periodo_Contabil = 0 Then

                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(codigo_empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub
            Else
                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(codigo_empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub
            End If

            If X_Conta_Credito_Obrigatorio AndAlso Not IsNumeric(txt_Conta_Credito.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Código da Conta Contábil de Crédito é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If X_Conta_Debito_Obrigatorio AndAlso Not IsNumeric(txt_Conta_Debito.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Código da Conta Contábil de Débito é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If X_Historico_Obrigatorio AndAlso Not IsNumeric(txt_Historico.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico Contábil é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' A single pass over all flagged controls. Focus moves to the first error and nothing
            ' is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            ' The write-off block applies only to saved titles, and only for users whose
            ' X_PERMITE_ALTERAR_CABECALHO_FINANCEIRO_BAIXA flag is false. Users with the flag may
            ' edit the header even with write-offs.
            If Not CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "X_PERMITE_ALTERAR_CABECALHO_FINANCEIRO_BAIXA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) AndAlso IsNumeric(lbl_Cod.Text) Then
                If GET_baixa() Then
                    MsgBox("Impossível Gravar Dados! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Cost splits only raise a warning; saving continues.
            If Verifica_Desdobramento_Custo() Then
                MsgBox("O LANÇAMENTO SELECIONADO POSSUI" & vbNewLine & "DESDOBRAMENTOS DE CUSTO!" & vbNewLine & vbNewLine & "VERIFIQUE POSSÍVEIS ALTERAÇÕES!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            If lbl_Cod.Text <> "" Then
                If VerificarParcelaPagarme(CInt(lbl_Cod.Text), False) Then
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbTitulos_AReceber

                Dim Comando_Sql As String = ""

                ' When the recordset is closed, or a new title is being entered, it is reopened
                ' filtered on code 0, giving AddNew the column layout. An open recordset for a
                ' saved title keeps its current row, and that row is edited in place. The
                ' pessimistic lock holds the row during the edit.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    Comando_Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = " & 0 & ")"
                    .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_Sql = String.Empty

                ElseIf Not IsNumeric(Me.lbl_Cod.Text) Then

                    .Close()

                    Comando_Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = " & 0 & ")"

                    .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_Sql = String.Empty

                End If

                ' Only new rows get the creating user and CD_ORIGEM_DADOS 0; existing rows keep
                ' their original values.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DS_ESPECIE").Value = txt_Especie.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text

                ' Each optional code below follows the same rule: a numeric text is stored,
                ' anything else becomes DBNull.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Portador.Text) Then
                    .Fields("CD_PORTADOR").Value = txt_Portador.Text
                Else
                    .Fields("CD_PORTADOR").Value = DBNull.Value
                End If

                .Fields("CD_CONTA_GERENCIAL").Value = If(IsNumeric(txt_Cta_Gerencial.Text), Convert.ToInt32(txt_Cta_Gerencial.Text), DBNull.Value)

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

                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Avalista.Text) Then
                    .Fields("CD_AVALISTA").Value = txt_Avalista.Text
                Else
                    .Fields("CD_AVALISTA").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrContrato.Text) Then
                    .Fields("NR_CONTRATO").Value = txt_NrContrato.Text
                Else
                    .Fields("NR_CONTRATO").Value = DBNull.Value
                End If

                .Fields("NR_CHAVE_NFE").Value = txt_NFE.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DS_REFERENTE").Value = txt_Referente.Text
                .Fields("VL_TITULO").Value = CDbl(txt_VlTitulo.Text)
                .Fields("VL_TITULO_MOEDA").Value = CDbl(txt_VlTitulo_Moeda.Text)
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' The competence field holds month/year, so "01/" is prefixed. For example,
                ' "03/2024" becomes "01/03/2024" and is parsed with the current culture. A blank
                ' field leaves the column untouched, so an existing row keeps its previous value.
                If txt_DtCompetencia.Text <> "" Then
                    .Fields("DT_COMPETENCIA").Value = Convert.ToDateTime(String.Format("01/{0}", txt_DtCompetencia.Text))
                End If

                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                ' An exception from Update is caught below, where pending changes are cancelled.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only for inserts: the document counter is updated and the code the database
            ' generated is read back into lbl_Cod and txt_Codigo.
            If Not IsNumeric(lbl_Cod.Text) Then

                If Not String.IsNullOrEmpty(Me.numeroUltimoDocumento) Then

                    numeroUltimoDocumento = CInt(txt_Documento.Text)

                    CnBanco.Execute("UPDATE TBL_FINANCEIRO_CONFIGURACOES SET NR_ULTIMO_DOCUMENTO_CR = " & numeroUltimoDocumento & _
                                    " WHERE CD_FILIAL = " & Variaveis.Codigo_Filial & _
                                    " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa)

                End If

                ' Read after Update, so the recordset already holds the new key. For example, a
                ' fresh insert that received 1024 shows 1024 in both fields.
                lbl_Cod.Text = TbTitulos_AReceber.Fields("CD_LANCAMENTO").Value
                txt_Codigo.Text = lbl_Cod.Text

            End If

            ' Localizar reloads the form from Codigo_Pesquisado, so the screen shows the stored
            ' row before the follow-up steps run.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Me.Localizar()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
            Application.DoEvents()
            ' The stored procedure receives the launch code, the literal arguments 2, 0 and 0, the
            ' user, and the client code from the form.
            CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & lbl_Cod.Text & ", 2, 0, 0, " & Codigo_Usuario & ", " & txt_Cliente.Text)

            If X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber Then
                GerarParcelasAutomaticamente()
            End If

            ' Booking runs last, after any automatic installment generation, so it sees the final
            ' installments.
            ContabilizarLancamento()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is adStateOpen. CancelUpdate is called only when the recordset is open and
            ' positioned on a row, which discards the pending edit or AddNew.
            If TbTitulos_AReceber.State = 1 AndAlso Not TbTitulos_AReceber.BOF AndAlso Not TbTitulos_AReceber.EOF Then TbTitulos_AReceber.CancelUpdate()

            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

End Class
