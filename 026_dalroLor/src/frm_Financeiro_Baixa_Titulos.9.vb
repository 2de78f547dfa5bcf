' Handlers for buttons on a form that works on receivable and payable titles shown in two tabs.
' The main handler merges the selected receivable installments of one client into a single new
' receivable title and deletes the originals inside one database transaction. The other handlers
' pick a report or action from the text of the selected tab, reset filters, clear selections or
' start a search. The shared field frm_Nome passes values to and from the dialog forms these
' handlers open. Searches run by sending the configured search key to the form rather than by a
' direct call.
Imports System.Globalization
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Negocios
Imports nMivorio.Feed.Negocios
Imports nMivorio.Feed.Entidades
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utilitarios.Modelos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Interfaces
Imports Mivorio.Empresarial.Entities.Modelos
Imports Mivorio.Empresarial.Entities.Modelos.Shared
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoBigData.Enumeradores
Imports Mivorio.Empresarial.Negocios.VariaveisRequisicoesApis
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Negocios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.IntegracaoTalroLix.Modelos
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.IntegracaoNps.Enumeradores
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Merges the checked receivable installments into one new title. It checks the permission and
    ''' the tab, then adds up the amounts and builds a history text. It asks a dialog for the new
    ''' title's data and asks the user to confirm. Inside a transaction it inserts the title header,
    ''' generates its installments, sets its document number and deletes the source installments and
    ''' any source titles left with no installments. Any error rolls back and is reported through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub btn_GeraCR_Agrupado_Click(sender As Object, e As EventArgs) Handles btn_GeraCR_Agrupado.Click
        Dim Rs As ADODB.Recordset = Nothing
        Try
            ' The permission flag is checked first, so a user without it sees only the message and
            ' nothing is read or written.
            If X_Permitir_Gerar_Titulo_Unico_CR = False Then
                MsgBox("Usuário sem Permissão para Gerar Único Título no Contas a Receber!" & vbNewLine &
                       "Verifique o Cadastro de Usuários." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Not tab_Titulos.SelectedTab.Text = "Contas a Receber" Then
                Exit Sub
            End If
            ' Total is a String that starts as "0" and is converted with CDbl at each use.
            Dim Total As String = 0, VB_Historico As String = "", CD_Cliente As String = "",
                CD_Fornecedor As String = "", CD_Carteira As String = "", CD_Forma_Pagamento As String = "",
                DT_Emissao As String = "", DT_Lancamento As String = "", CD_Historico As String = "",
                CD_Conta As String = ""
            Dim CD_Lancamento As Long
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()
                    For i As Integer = 0 To dgv_Contas_AReceber.RowCount - 1
                        ' A row counts as selected only when X_BAIXAR is 1 and _X_CHEQUE is 0.
                        ' AndAlso skips the comparison when X_BAIXAR is DBNull. The same test is
                        ' repeated in both delete loops below, so the same rows are merged and
                        ' deleted.
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) AndAlso (dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(i).Cells("_X_CHEQUE").Value = 0) Then
                            ' A single selected row that already has a received amount stops the
                            ' whole process before anything is written.
                            If dgv_Contas_AReceber.Rows(i).Cells("VL_RECEBIDO").Value > 0 Then
                                MsgBox("Existem Títulos Selecionados com Baixas!" & vbNewLine &
                                       "Procedimento não pode ser Realizado.", vbExclamation, My.Application.Info.Title)
                                Exit Sub
                            Else
                                ' CD_Cliente stays empty until the first selected row. Every later
                                ' selected row must have the same client, or the process stops.
                                If Not CD_Cliente = "" Then
                                    If CD_Cliente <> dgv_Contas_AReceber.Rows(i).Cells("CD_CLIENTE").Value Then
                                        MsgBox("Para Gerar Contas a Receber deve ser Selecionado Títulos de Apenas um Cliente!" & vbNewLine &
                                               "Procedimento não pode ser Realizado.", vbExclamation, My.Application.Info.Title)
                                        Exit Sub
                                    End If
                                End If
                                CD_Cliente = Convert.ToString(dgv_Contas_AReceber.Rows(i).Cells("CD_CLIENTE").Value)
                                ' Each selected row adds its balance plus monthly interest and
                                ' fine. For example, balance 100, interest 2 and fine 1 add 103 to
                                ' Total.
                                Total = CDbl(Total) + CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value) + CDbl(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value) + CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value)
                                Dim TotalAux As Double = CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value) + CDbl(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value) + CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value)
                                ' Appends "document/installment value;" for each row, with the
                                ' value formatted as pt-BR currency. For the row above this gives
                                ' "123/1 R$ 103,00;". The text is later stored in DS_OBS.
                                VB_Historico = VB_Historico & dgv_Contas_AReceber.Rows(i).Cells("NR_DOCUMENTO").Value _
                                    & "/" _
                                    & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value _
                                    & String.Format(" {0}", TotalAux.ToString("C", New CultureInfo("pt-BR"))) _
                                    & ";"
                            End If
                        End If
                    Next
            End Select
            frm_Principal.st_Status.Text = "Aguarde... Gerando Título a Receber."
            Application.DoEvents()
            ' Also covers the case where no row was selected, because Total is still "0".
            If CDbl(Total) <= 0 Then
                MsgBox("Nenhum Título a Baixar.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' frm_Nome is set to mark the caller before the dialog opens. After the dialog
                ' returns, the code reads its answer from the same field, and a blank value ends
                ' the handler.
                frm_Nome = Me.Name & "_CR"
                Call Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento)
                If Trim(frm_Nome) = "" Then
                    Exit Sub
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                    Application.DoEvents()
                    ' The dialog's answer is split on "#SEPARADOR#" and read by position:
                    ' supplier, wallet, payment method, emission date, posting date, history and
                    ' account. With fewer than seven parts, the indexing throws and the Catch
                    ' block handles it.
                    Dim VB_Split() As String = Split(frm_Nome, "#SEPARADOR#")
                    CD_Fornecedor = VB_Split(0)
                    CD_Carteira = VB_Split(1)
                    CD_Forma_Pagamento = VB_Split(2)
                    DT_Emissao = VB_Split(3)
                    DT_Lancamento = VB_Split(4)
                    CD_Historico = VB_Split(5)
                    CD_Conta = VB_Split(6)
                    ' Supplier, wallet, payment method and both dates are required and checked in
                    ' this order. History and account are optional and are written only when
                    ' numeric.
                    If Not IsNumeric(CD_Fornecedor) Then
                        MsgBox("Código do Fornecedor é Obrigatório.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    ElseIf Not IsNumeric(CD_Carteira) Then
                        MsgBox("Código da Carteira é Obrigatório.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    ElseIf Not IsNumeric(CD_Forma_Pagamento) Then
                        MsgBox("Código da Forma de Pagamento é Obrigatório.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    ElseIf Not IsDate(DT_Emissao) Then
                        MsgBox("Data de Emissão é Obrigatório.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    ElseIf Not IsDate(DT_Lancamento) Then
                        MsgBox("Data do Lançamento é Obrigatório.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    Else
                        ' The default button is No, so pressing Enter cancels. This is the last
                        ' point where the user can back out before the originals are deleted.
                        If MsgBox("Confirma Gerar Lançamento a Receber no Valor Total Selecionado de : " & Format(CDbl(Total), "Standard") & vbNewLine & vbNewLine & "O TÍTULO SELECIONADOS SERÃO EXCLUÍDOS DO SISTEMA SENDO IMPOSSÍVEL DESFAZER O PROCESSO.",
                                  vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            CD_Lancamento = 0
            Dim SQL As String
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    If dgv_Contas_AReceber.RowCount <= 0 Then
                        Exit Sub
                    End If
                    ' A client-side recordset on the shared connection ConexaoBd.CnBanco, which
                    ' also runs the UPDATE and DELETE statements below.
                    Rs = New ADODB.Recordset
                    Rs.ActiveConnection = ConexaoBd.CnBanco
                    Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The transaction starts only after all validation and confirmation. If it
                    ' cannot start, the handler ends before any write.
                    If Not Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                    Application.DoEvents()
                    With Rs
                        If .State = 1 Then
                            .Close()
                        End If
                        ' The query is used only to get a writable recordset with the table's
                        ' columns so AddNew can insert one row.
                        SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                        ' The code the dialog returned as supplier is stored in the title's
                        ' CD_CLIENTE column.
                        .Fields("CD_CLIENTE").Value = CD_Fornecedor
                        .Fields("CD_FILIAL").Value = Codigo_Filial
                        ' The document number is 0 for now and is replaced with the new
                        ' CD_LANCAMENTO by the UPDATE after the installments are generated.
                        .Fields("NR_DOCUMENTO").Value = 0
                        .Fields("DS_ESPECIE").Value = "NF"
                        .Fields("DT_LANCAMENTO").Value = DT_Lancamento
                        .Fields("DT_EMISSAO").Value = DT_Emissao
                        .Fields("CD_CARTEIRA").Value = CD_Carteira
                        .Fields("CD_FORMA_PAGAMENTO").Value = CD_Forma_Pagamento
                        .Fields("DS_OBS").Value = "Gerado Múltiplos Títulos: " & VB_Historico
                        .Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos " & DT_Emissao
                        .Fields("VL_TITULO").Value = CDbl(Total)
                        .Fields("CD_ORIGEM_DADOS").Value = 43
                        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                        If IsNumeric(CD_Historico) Then
                            .Fields("CD_HISTORICO").Value = CD_Historico
                        End If
                        If IsNumeric(CD_Conta) Then
                            .Fields("CD_CONTA_DEBITO").Value = CD_Conta
                        End If
                        .Update()
                        ' After Update, the key the database assigned to the new row is read back
                        ' from the recordset. It becomes the lancamento number passed to
                        ' Gerar_Parcelas_CR, stored in NR_DOCUMENTO and shown in the success
                        ' message.
                        CD_Lancamento = CLng(Rs.Fields("CD_LANCAMENTO").Value)
                        ' Installments for the new title are generated from the merged total, the
                        ' chosen payment method and the emission date.
                        Call Gerar_Parcelas_CR(CD_Lancamento, Total, CD_Forma_Pagamento, DT_Emissao)
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET NR_DOCUMENTO = " & CD_Lancamento & " WHERE (CD_LANCAMENTO = " & CD_Lancamento & ")")
                    End With
            End Select
            ' Source rows are deleted in two passes. The first pass removes each selected
            ' installment. The second removes a source title only when it has no installments
            ' left. For example, if title 500 has installments 1 and 2 and only 1 was selected,
            ' title 500 keeps installment 2 and is not deleted.
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Parcelas dos Títulos Selecionados."
                    Application.DoEvents()
                    For i As Integer = 0 To dgv_Contas_AReceber.RowCount - 1
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) AndAlso (dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(i).Cells("_X_CHEQUE").Value = 0) Then
                            ' Integration rows for an installment are deleted before the
                            ' installment itself, so none are left pointing at a removed
                            ' installment.
                            ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM DBO.TBL_TITULOS_ARECEBER_PARCELAS_INTEGRACOES_API WHERE CD_LANCAMENTO = {0} AND NR_PARCELA = {1}", dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value, dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value))
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value)
                        End If
                    Next
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Títulos Selecionados."
                    Application.DoEvents()
                    For i As Integer = 0 To dgv_Contas_AReceber.RowCount - 1
                        ' Busca_Count runs after the first loop has deleted the selected
                        ' installments, so a zero count means every installment of that title was
                        ' selected.
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) AndAlso (dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(i).Cells("_X_CHEQUE").Value = 0) AndAlso Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value) <= 0 Then
                            ' The title's installment history is removed before the title row.
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO WHERE CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value)
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value)
                        End If
                    Next
            End Select
            ' Commits all writes together. If the commit fails, the handler ends without the
            ' success message.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If
            MsgBox("Título a Receber Gerado com Sucesso!" & vbNewLine & "Lançamento Número: " & CD_Lancamento, vbInformation, My.Application.Info.Title)
            ' Sends the configured search key so the grid reloads without the deleted titles.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The rollback is attempted inside its own Try, so a failure there does not hide the
            ' original error passed to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch ex2 As Exception
            End Try
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Try
                ' Runs on every path, including the early Exit Sub statements, so the recordset is
                ' always closed.
                Fechar_Recordset(Rs)
            Catch ex3 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Passes True for the payable tab and False for the receivable tab. With any other tab
    ''' selected, nothing happens.
    ''' </summary>
    Private Sub btn_Imprimir_Espelho_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Espelho.Click
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Espelho_Titulos(False)
            Case "Contas a Pagar"
                Call Espelho_Titulos(True)
        End Select
    End Sub
    ''' <summary>
    ''' Same choice by tab as the mirror button, but for the selected titles report.
    ''' </summary>
    Private Sub btn_Imprimir_Espelho_Selecionados_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Espelho_Selecionados.Click
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                Call Relatorio_Espelho_Titulos_Selecionados(False)
            Case "Contas a Pagar"
                Call Relatorio_Espelho_Titulos_Selecionados(True)
        End Select
    End Sub
    ''' <summary>
    ''' The receipts button and the payment order button below call the same routine,
    ''' Relatorio_Recibos.
    ''' </summary>
    Private Sub btn_Imprimir_Recibos_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Recibos.Click
        Call Relatorio_Recibos()
    End Sub
    Private Sub btn_Imprimir_OrdemPagamento_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Ordem_Pagamento.Click
        Call Relatorio_Recibos()
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to a marker for this action before running the multi-title routine with True.
    ''' </summary>
    Private Sub btn_Incluir_Serasa_Pefin_Click(sender As Object, e As EventArgs) Handles btn_Incluir_Serasa_Pefin.Click
        frm_Nome = Me.Name & "_Incluir_Pefin"
        Call Baixar_Multiplos_Titulos(True)
    End Sub
    ''' <summary>
    ''' Puts the form back to its initial state. Default interest and fine rates are restored, and
    ''' the branch comes from the session's Codigo_Filial. The branch name is looked up for that
    ''' branch and company.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            Call Type_Cast(Me)
            txt_PrJuros_Mensal.Text = Pr_Juro_Padrao
            txt_PrMulta_Mensal.Text = Pr_Multa_Padrao
            Call Formata_Campos()
            txt_Filial.Text = Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS",
                                                     "CD_FILIAL = " & txt_Filial.Text & " AND " &
                                                     "CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If
            ' The status date is refreshed from the server only when the status update group is
            ' visible.
            If Me.grbAtualizarSituacaoTitulos.Visible = True Then
                Me.txtDataAtualizacaoSituacao.Text = Busca_DataHora_Servidor(1)
            End If
            Call Habilita_Campo(1, Me)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears X_BAIXAR or X_BAIXAR_CP on every row of the current tab's grid, then zeroes the
    ''' selection total labels.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Títulos."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    For i As Integer = 0 To dgv_Contas_AReceber.RowCount - 1
                        dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 0
                    Next
                Case "Contas a Pagar"
                    For i As Integer = 0 To dgv_Contas_APagar.RowCount - 1
                        dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value = 0
                    Next
            End Select
            ' The labels are set to plain 0 here, and Formata_Campos then applies their display
            ' format.
            lbl_VlSaldo_Selecionado.Text = 0
            lbl_VlJuros_Selecionado.Text = 0
            lbl_VlMulta_Selecionado.Text = 0
            lbl_VlSaldo_Total_Selecionado.Text = 0
            lbl_VlBaixado.Text = 0
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            Call Loading_Fim(False)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The search key is sent only when ValidarCamposFiltroBusca accepts the filters. Otherwise the
    ''' user is asked to fill in at least one filter.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs)
        Try
            If ValidarCamposFiltroBusca() Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
            Else
                Mensagem_Padrao("Por gentileza utilize ao menos um dos filtros para prosseguir com sua pesquisa.", 1)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
