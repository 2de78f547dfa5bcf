' Handles the action buttons of a settlement screen with a receivables grid and a payables grid,
' branching on the caption of the selected tab. Most handlers read a key from the current grid row
' into the shared Codigo_Pesquisado and set frm_Nome or frm_Chamou to mark the caller, then open
' another MDI child through CentraMDIFilho. The settlement handler first makes sure a cash
' register is open for users linked to an account. For cheques, it checks the ticked rows for
' duplicate cheques, then asks for authorization, and finally opens a settlement form. Once the
' detail form closes, a cleared Me.Tag is the signal to reload the grid.
Imports System.Text
Imports dalroLor.Variaveis
Imports System.Linq
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DataAccess

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks which note form to open from the current row. On receivables, a billing-note code wins
    ''' over an issued-note code. On payables, a purchase-entry code wins over an issued-note code.
    ''' An empty grid does nothing.
    ''' </summary>
    Private Sub AbrirNotaFiscal_VendaSelecionada_Click(sender As Object, e As EventArgs) Handles AbrirNotaFiscal_VendaSelecionada.Click
        ' The cases compare the tab caption literally, so renaming a tab's text makes every branch
        ' here skip silently.
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                If dgv_Contas_AReceber.RowCount > 0 Then
                    If IsDBNull(dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value) = False Then
                        ' A cheque row (_X_CHEQUE = 1) opens the received-cheques form with the
                        ' same billing-note code instead of the billing-note form.
                        If dgv_Contas_AReceber.CurrentRow.Cells("_X_CHEQUE").Value = 1 Then
                            Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value
                            frm_Nome = "CHAMOU_CADASTRO"
                            CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                        Else
                            Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value
                            frm_Nome = "CHAMOU_CADASTRO"
                            CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
                        End If
                    ElseIf IsDBNull(dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_EMITIDA_CR").Value) = False Then
                        Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_EMITIDA_CR").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
                    Else
                        MsgBox("Não Existe Nenhuma Nota Fiscal para o Lançamento Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
            Case "Contas a Pagar"
                If dgv_Contas_APagar.RowCount > 0 Then
                    ' The purchase-entry code is checked first, so the issued-note form opens only
                    ' for payables with no entry code.
                    If IsDBNull(dgv_Contas_APagar.CurrentRow.Cells("_CD_ENTRADA_COMPRA").Value) = False Then
                        Codigo_Pesquisado = dgv_Contas_APagar.CurrentRow.Cells("_CD_ENTRADA_COMPRA").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_NotaFiscal_Entrada, 0)
                    ElseIf IsDBNull(dgv_Contas_APagar.CurrentRow.Cells("CD_NOTA_EMITIDA_CP").Value) = False Then
                        Codigo_Pesquisado = dgv_Contas_APagar.CurrentRow.Cells("CD_NOTA_EMITIDA_CP").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
                    Else
                        MsgBox("Não Existe Nenhuma Nota Fiscal para o Lançamento Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Opens the title's own record rather than its note: cheque rows go to the cheques form and
    ''' other receivables to the receivables form, both keyed by _CD_LANCAMENTO. Payables use
    ''' _CD_LANCAMENTO_CP.
    ''' </summary>
    Private Sub btn_Abrir_LancamentoSelecionado_Click(sender As Object, e As EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                If dgv_Contas_AReceber.RowCount > 0 Then
                    If dgv_Contas_AReceber.CurrentRow.Cells("_X_CHEQUE").Value = 1 Then
                        Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                    Else
                        Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 0)
                    End If
                End If
            Case "Contas a Pagar"
                If Me.dgv_Contas_APagar.RowCount > 0 Then
                    Codigo_Pesquisado = dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value
                    frm_Nome = "CHAMOU_CADASTRO"
                    CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 0)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only the receivables tab does anything; the payables case is empty. This handler marks the
    ''' caller through frm_Chamou with the form name, not through frm_Nome.
    ''' </summary>
    Private Sub btn_AbrirHistoricoResumidoDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Click
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                If Me.dgv_Contas_AReceber.RowCount > 0 Then
                    Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("CD_CLIENTE").Value
                    frm_Chamou = Me.Name
                    CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
                End If
            Case "Contas a Pagar"
        End Select
    End Sub

    ''' <summary>
    ''' Each AppendLine ends its line, so the prompt shows two lines with a trailing newline.
    ''' </summary>
    Private Function RetornarTextoAberturaCaixa() As String
        Dim mensagem As StringBuilder = New StringBuilder
        mensagem.AppendLine("Não foi encontrado um Caixa em Aberto")
        mensagem.AppendLine("Deseja realizar a Abertura do Caixa?")

        Return mensagem.ToString
    End Function

    ''' <summary>
    ''' Records an opening for the current user: opening time now, an opening value fetched from the
    ''' repository for that user, an unset close date and a zero closing value.
    ''' </summary>
    Private Sub CadastrarHistoricoCaixa()
        Dim historicoCaixa = New HistoricoCaixa() With {
            .CodigoUsuario = Variaveis.Codigo_Usuario,
            .DataAbertura = DateTime.Now,
            .DataFechamento = Nothing,
            .ValorAbertura = _financeiroRepositorio.ObterValorAberturaCaixa(Variaveis.Codigo_Usuario),
            .ValorFechamento = 0
        }

        _financeiroRepositorio.CadastrarEntidade(historicoCaixa)
    End Sub

    ''' <summary>
    ''' Settles the current title. The steps run in order: cash-register check, duplicate-cheque
    ''' check, authorization, then the settlement form. A No answer at any prompt ends the handler
    ''' without settling.
    ''' </summary>
    Private Sub btn_Baixar_Click(sender As Object, e As EventArgs)
        Try

            ' A Nothing result is treated below as "no open register" for this user.
            Dim historicoCaixa = _financeiroRepositorio.ObterHistoricoCaixa(New Usuarios.Usuario With {.Codigo = Variaveis.Codigo_Usuario}, 0)

            ' A user counts as a cash holder only when the account code is above zero.
            ' Codigo_Usuario goes through CStr and Integer.Parse, so a non-numeric value throws
            ' and lands in the Catch.
            Dim existeUsuarioComCaixa = _repositorioUsuario.ObterUsuario(Integer.Parse(CStr(Variaveis.Codigo_Usuario))).CodigoContaCorrente > 0

            ' Users without an account skip the register check entirely and go straight to
            ' settlement.
            If existeUsuarioComCaixa Then
                If historicoCaixa Is Nothing Then
                    If MsgBox(RetornarTextoAberturaCaixa(), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call CadastrarHistoricoCaixa()
                    ElseIf historicoCaixa Is Nothing Then
                        Exit Sub
                    End If
                End If
            End If

            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    If dgv_Contas_AReceber.RowCount > 0 Then
                        ' Cheque path. Every ticked row is checked for duplicates first, but only
                        ' the current row is then authorized and settled.
                        If dgv_Contas_AReceber.CurrentRow.Cells("_X_CHEQUE").Value = 1 Then
                            ' One client-side recordset is reused for every row. State = 1 means
                            ' open, so it is closed before each reopen.
                            Dim objResultado As New ADODB.Recordset
                            objResultado.ActiveConnection = ConexaoBd.CnBanco
                            objResultado.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            For X As Integer = 0 To dgv_Contas_AReceber.RowCount - 1
                                ' DBNull rows are skipped, and only the value 1 counts as ticked.
                                If IsDBNull(dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value) = False Then
                                    If dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value = 1 Then
                                        With objResultado
                                            Dim SQL As String
                                            ' Lets the UI repaint while the loop queries the
                                            ' database row by row.
                                            Application.DoEvents()
                                            If .State = 1 Then .Close()
                                            ' All three filters pass through FormatarNumeroSql, so
                                            ' the decimals reach the SQL with a dot. For example,
                                            ' a parcel of 1.234,50 shown under pt-BR becomes
                                            ' 1234.50. A non-numeric document number would throw
                                            ' in the conversion.
                                            SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA" &
                                                              " WHERE (NR_DOCUMENTO = " & FormatarNumeroSql(dgv_Contas_AReceber.Rows(X).Cells("NR_DOCUMENTO").Value) & ")" &
                                                              " AND (VL_PARCELA = " & FormatarNumeroSql(dgv_Contas_AReceber.Rows(X).Cells("VL_PARCELA").Value) & ")" &
                                                              " AND (CD_CLIENTE = " & FormatarNumeroSql(dgv_Contas_AReceber.Rows(X).Cells("CD_CLIENTE").Value) & ")"
                                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, objResultado, SQL)
                                            SQL = String.Empty

                                            ' More than one matching cheque triggers a warning.
                                            ' Yes moves on to the next ticked row. No closes the
                                            ' recordset, resets the form through Type_Cast,
                                            ' focuses the branch field and abandons the whole
                                            ' settlement.
                                            If .RecordCount > 1 Then
                                                If MsgBox("ATENÇÃO!" & vbNewLine &
                                                          vbNewLine &
                                                          "EXISTE MAIS QUE UM CHEQUE IGUAL PARA O CLIENTE: " & vbNewLine & vbNewLine &
                                                          dgv_Contas_AReceber.Rows(X).Cells("CD_CLIENTE").Value & "-" & dgv_Contas_AReceber.Rows(X).Cells("DS_CLIENTE").Value & vbNewLine &
                                                          vbNewLine &
                                                          "CHEQUE NÚMERO: " & dgv_Contas_AReceber.Rows(X).Cells("NR_DOCUMENTO").Value & " VALOR: " & dgv_Contas_AReceber.Rows(X).Cells("VL_PARCELA").Value & vbNewLine &
                                                          vbNewLine &
                                                          "DESEJA BAIXAR O REGISTRO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                                                    If .State = 1 Then .Close()
                                                    Type_Cast(Me)
                                                    txt_Filial.Focus()
                                                    Exit Sub
                                                End If
                                            End If
                                        End With
                                    End If
                                End If
                            Next
                            ' Closes the recordset left open by the last query, if any.
                            If objResultado.State = 1 Then objResultado.Close()

                            ' With payment control on, an unauthorized title needs a confirmation
                            ' and then the credit-authorization form. The "_CR" suffix on
                            ' frm_Chamou identifies this receivables caller. The default button is
                            ' No, and declining or failing authorization exits.
                            If X_Controle_Pagamento Then
                                If dgv_Contas_AReceber.CurrentRow.Cells("_X_AUTORIZADO_EXTENSO").Value = "NÃO" Then
                                    If MsgBox("Título Não Autorizado!" & vbNewLine & "Confirma Autorizar Pagamento do Documento Selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                                        Exit Sub
                                    Else
                                        frm_Chamou = Me.Name & "_CR"
                                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                        If X_Autorizou_Credito Then
                                            frm_Principal.st_Status.Text = "Aguarde... Autorizando Título."
                                            Application.DoEvents()
                                            ' Only the grid cell changes to "SIM" here, which lets
                                            ' the following steps see the title as authorized.
                                            dgv_Contas_AReceber.CurrentRow.Cells("_X_AUTORIZADO_EXTENSO").Value = "SIM"
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If

                            frm_Chamou = Me.Name & "_Contas_AReceber"
                            ' Codigo_Pesquisado gets the grid row index, not a record code, so the
                            ' cheque settlement form receives a grid position.
                            Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Index()
                            CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos_Baixas, 2)
                        Else
                            ' Non-cheque titles whose remittance flag is "S" are blocked unless
                            ' X_Baixa_Remessa allows settling them.
                            If dgv_Contas_AReceber.Rows(dgv_Contas_AReceber.CurrentRow.Index()).Cells("X_GEROU_REMESSA").Value = "S" Then
                                If X_Baixa_Remessa = False Then
                                    MsgBox("NÃO É POSSÍVEL BAIXAR UM TÍTULO COM REMESSA GERADA!", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
                                    Exit Sub
                                End If
                            End If

                            ' The same authorization steps as the cheque path, on the same column
                            ' and with the same "_CR" caller marker.
                            If X_Controle_Pagamento Then
                                If dgv_Contas_AReceber.CurrentRow.Cells("_X_AUTORIZADO_EXTENSO").Value = "NÃO" Then
                                    If MsgBox("Título Não Autorizado!" & vbNewLine & "Confirma Autorizar Pagamento do Documento Selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                                        Exit Sub
                                    Else
                                        frm_Chamou = Me.Name & "_CR"
                                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                        If X_Autorizou_Credito Then
                                            frm_Principal.st_Status.Text = "Aguarde... Autorizando Título."
                                            Application.DoEvents()
                                            dgv_Contas_AReceber.CurrentRow.Cells("_X_AUTORIZADO_EXTENSO").Value = "SIM"
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If

                            frm_Chamou = Me.Name & "_Contas_AReceber"
                            ' Tag holds the caller marker while the detail form is open. The grid
                            ' reloads only if Tag is empty once Centra_Detalhamento returns, so a
                            ' settlement that leaves Tag set shows stale rows.
                            Me.Tag = frm_Chamou
                            Centra_Detalhamento(frm_Financeiro_Baixa_Titulos_Baixa, 0)
                            If Me.Tag = "" Then
                                Call Contas_AReceber()
                            End If
                        End If
                    End If

                ' Payables get the authorization step with the "_CP" marker and the _CP column,
                ' but no cheque or remittance checks.
                Case "Contas a Pagar"
                    If Me.dgv_Contas_APagar.RowCount > 0 Then
                        If X_Controle_Pagamento = True Then
                            If dgv_Contas_APagar.CurrentRow.Cells("_X_AUTORIZADO_EXTENSO_CP").Value = "NÃO" Then
                                If MsgBox("Título Não Autorizado!" & vbNewLine & "Confirma Autorizar Pagamento do Documento Selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                                    Exit Sub
                                Else
                                    frm_Chamou = Me.Name & "_CP"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If X_Autorizou_Credito = True Then
                                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Título."
                                        Application.DoEvents()
                                        dgv_Contas_APagar.CurrentRow.Cells("_X_AUTORIZADO_EXTENSO_CP").Value = "SIM"
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        frm_Chamou = Me.Name & "_Contas_APagar"
                        Me.Tag = frm_Chamou
                        Centra_Detalhamento(frm_Financeiro_Baixa_Titulos_Baixa, 0)
                        ' Same Tag rule as receivables: an empty Tag after the detail form reloads
                        ' the payables grid.
                        If Me.Tag = "" Then Call Contas_APagar()
                    End If
            End Select
        Catch ex As Exception
            ' Any exception, including parse and cast failures above, is passed to Trata_Erros
            ' with the handler's name and this form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Baixa_Coletiva_Click(sender As Object, e As EventArgs) Handles btn_Baixa_Coletiva.Click
        ' The False argument is passed through unchanged; how Baixar_Multiplos_Titulos uses it is
        ' decided there.
        Baixar_Multiplos_Titulos(False)
    End Sub

    ''' <summary>
    ''' Convert.ToDecimal reads strings in the current culture, and the invariant output always uses
    ''' a dot with no grouping. For example, 150,75 becomes "150.75". A DBNull value throws
    ''' InvalidCastException.
    ''' </summary>
    Private Shared Function FormatarNumeroSql(valor As Object) As String
        Return Convert.ToDecimal(valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Opens the registration of the row's counterpart: the client (CD_CLIENTE) on receivables or
    ''' the supplier (CD_FORNECEDOR_CP) on payables.
    ''' </summary>
    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"
                If Me.dgv_Contas_AReceber.RowCount > 0 Then
                    Codigo_Pesquisado = dgv_Contas_AReceber.CurrentRow.Cells("CD_CLIENTE").Value
                    frm_Nome = "CHAMOU_CADASTRO"
                    CentraMDIFilho(frm_Principal, frm_Clientes, 0)
                End If
            Case "Contas a Pagar"
                If Me.dgv_Contas_APagar.RowCount > 0 Then
                    Codigo_Pesquisado = dgv_Contas_APagar.CurrentRow.Cells("CD_FORNECEDOR_CP").Value
                    frm_Nome = "CHAMOU_CADASTRO"
                    CentraMDIFilho(frm_Principal, frm_Fornecedor, 0)
                End If
        End Select
    End Sub

    Private Sub btn_Email_Click(sender As Object, e As EventArgs) Handles btn_Email.Click
        Try
            ' Sending requires at least one row ticked in X_BAIXAR. Otherwise NaoTemTitulos is
            ' called with an empty string.
            If Me.hasCheckedRow("X_BAIXAR") Then
                If MsgBox("Deseja enviar E-mail de Cobrança para clientes selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' The flag is set before sending, so it stays True even if
                    ' Enviar_Email_Cobranca throws into the Catch.
                    X_Enviou_Email = True
                    Call Enviar_Email_Cobranca()
                End If
            Else
                NaoTemTitulos("")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
