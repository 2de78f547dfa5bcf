' Sets which buttons and fields of the title settlement form are usable, from the user's
' permission recordset (TbPermissoes) and a command code, and prepares the form for a new, edited
' or finished settlement. The origin is taken from the first two characters of lab_Origem: "CR"
' uses the receivables grid of frm_Financeiro_Baixa_Titulos and "CP" uses the payables grid.
' Command 1 opens the fields and decides whether discount is allowed, sometimes by querying
' whether the instalment is overdue. It then fills the currency rate, the remaining amount, the
' server date, default codes from Ds_Configuracao_Financeira and the accounting account. Command 4
' locks the form and passes the current and previous screen snapshots to Grava_Vetor_Dados_Tela.
' The two helper routines turn a retained-tax description into an index and use it to pick the
' settlement account for titles created from purchase invoices.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits Form

    ''' <summary>
    ''' Comando picks the form state: 1 prepares a new settlement, 3 opens the fields for editing
    ''' and 4 locks them after the work is done. Any other value changes nothing except the status
    ''' text. This is true even when the user has some permission.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint with the wait message before the slower
            ' database work below runs.
            Application.DoEvents()

            ' With none of the include, delete or alter rights, the form is forced read-only
            ' whatever Comando asks for, and all four edit buttons are turned off.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1

                        ' Without include permission the fields stay locked, but the rest of this
                        ' branch still runs and fills in the rate, date and default values.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = (TbPermissoes.Fields("X_EXCLUIR").Value = True)
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)
                        ' ReDim(0) leaves each snapshot array with Length 1. Command 4 uses that
                        ' length to tell a fresh entry from one that already has a saved baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Cd_Lancamento_Cheque = ""
                        pnl_VlMulta.Visible = X_Gerar_Multa_Separado
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Both flags are reset here. X_Fornecedor_Despesa is read again further
                        ' down in the CP defaults, so only calls made after this line can set it
                        ' to True.
                        X_Fornecedor_Despesa = False
                        X_Conciliado = False

                        ' The discount boxes are only adjusted for CR origins. For CP they keep
                        ' whatever state Habilita_Campo and Configura_Campos gave them.
                        Select Case Mid(lab_Origem.Text, 1, 2)
                            Case "CR"

                                ' With both the financial-discount and overdue-discount flags,
                                ' discount is always open. With only the financial-discount flag,
                                ' the instalment is checked for delay first. Without the
                                ' financial-discount flag, the boxes are closed.
                                If X_Autoriza_Desconto_Financeiro And X_Autoriza_Desconto_Titulo_Vencido Then
                                    txt_VlDesconto.Enabled = True
                                    lab_VlDesconto.Enabled = True
                                    txt_VlDesconto.BackColor = SystemColors.Window
                                    lab_VlDesconto.Enabled = True
                                    txt_PrDesconto.Enabled = True
                                    txt_PrDesconto.BackColor = SystemColors.Window
                                    Label25.Enabled = True
                                ElseIf Not X_Autoriza_Desconto_Titulo_Vencido And X_Autoriza_Desconto_Financeiro Then
                                    If Not X_Autoriza_Desconto_Titulo_Vencido Then
                                        Dim TbVerificaAtraso As New ADODB.Recordset
                                        Dim SQL_Parcela As String = ""
                                        Dim Td_Atraso As ADODB.Recordset
                                        Td_Atraso = TbVerificaAtraso
                                        With Td_Atraso
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                        End With
                                        If TbVerificaAtraso.State = 1 Then TbVerificaAtraso.Close()
                                        ' The query looks in both the receivables view and the
                                        ' received-cheques view for this launch and instalment
                                        ' with a positive delay. Val followed by CLng puts only a
                                        ' number into the SQL, so text such as "12a" becomes 12
                                        ' and an empty box becomes 0.
                                        SQL_Parcela = "SELECT CD_LANCAMENTO, NR_ATRASO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS " & _
                                        " WHERE CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & _
                                        " AND NR_PARCELA = " & CLng(Val(ed_NrParcela.Text)) & _
                                        " AND NR_ATRASO > 0" & _
                                        " UNION SELECT CD_LANCAMENTO, NR_ATRASO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA" & _
                                        " WHERE CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & _
                                        " AND NR_PARCELA = " & CLng(Val(ed_NrParcela.Text)) & _
                                        " AND NR_ATRASO > 0"

                                        ' Abrir_RecordSet receives the caller's method and form
                                        ' names along with the recordset and the SQL. The
                                        ' recordset was set beforehand to use a client-side cursor
                                        ' on CnBanco.
                                        Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbVerificaAtraso, SQL_Parcela)

                                        SQL_Parcela = String.Empty

                                        ' The query already keeps only rows with NR_ATRASO > 0, so
                                        ' any returned row means the instalment is late. For
                                        ' example, a row with NR_ATRASO 3 locks the discount
                                        ' boxes, while no rows leaves them open.
                                        If Td_Atraso.RecordCount > 0 Then
                                            If Td_Atraso.Fields("NR_ATRASO").Value > 0 Then
                                                txt_VlDesconto.Enabled = False
                                                lab_VlDesconto.Enabled = False
                                                txt_VlDesconto.BackColor = SystemColors.ButtonFace
                                                lab_VlDesconto.Enabled = False
                                                txt_PrDesconto.Enabled = False
                                                txt_PrDesconto.BackColor = SystemColors.ButtonFace
                                                Label25.Enabled = False
                                            Else
                                                txt_VlDesconto.Enabled = True
                                                lab_VlDesconto.Enabled = True
                                                txt_VlDesconto.BackColor = SystemColors.Window
                                                lab_VlDesconto.Enabled = True
                                                txt_PrDesconto.Enabled = True
                                                txt_PrDesconto.BackColor = SystemColors.Window
                                                Label25.Enabled = True
                                            End If
                                        Else
                                            txt_VlDesconto.Enabled = True
                                            lab_VlDesconto.Enabled = True
                                            txt_VlDesconto.BackColor = SystemColors.Window
                                            lab_VlDesconto.Enabled = True
                                            txt_PrDesconto.Enabled = True
                                            txt_PrDesconto.BackColor = SystemColors.Window
                                            Label25.Enabled = True
                                        End If
                                        ' The recordset is closed and both references released, so
                                        ' each call runs a fresh query.
                                        TbVerificaAtraso.Close()
                                        TbVerificaAtraso = Nothing
                                        Td_Atraso = Nothing
                                    End If
                                Else
                                    txt_VlDesconto.Enabled = False
                                    lab_VlDesconto.Enabled = False
                                    txt_VlDesconto.BackColor = SystemColors.ButtonFace
                                    lab_VlDesconto.Enabled = False
                                    txt_PrDesconto.Enabled = False
                                    txt_PrDesconto.BackColor = SystemColors.ButtonFace
                                    Label25.Enabled = False
                                End If

                        End Select

                        If txt_Moeda.Enabled Then
                            txt_Moeda.Focus()
                        End If

                        'BUSCA A COTAÇÃO DA MOEDA
                        Dim Vl_Cotacao As String = ""

                        Select Case Mid(lab_Origem.Text, 1, 2)
                            Case "CR"

                                ' The latest rate for the row's currency is found by adding ORDER
                                ' BY DT_COTACAO DESC to the condition. If the grid row's currency
                                ' is DBNull, Vl_Cotacao stays empty and the rate box is cleared.
                                ' This reads CurrentRow of the parent form, so a row must be
                                ' selected there.
                                If Not IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_MOEDA").Value) Then
                                    Vl_Cotacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "CD_MOEDA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_MOEDA").Value & " ORDER BY DT_COTACAO DESC", "", "")
                                End If

                                txt_VlCotacao.Text = Vl_Cotacao

                                ' The amount proposed for this settlement is the instalment value
                                ' minus the sum of VL_PAGAMENTO for earlier settlements. For
                                ' example, 1000 minus payments of 300 and 200 gives 500. When the
                                ' detail grid is empty, txt_VlRecebido keeps its current text.
                                If dgv_Detalhamento.RowCount > 0 Then
                                    txt_VlRecebido.Text = CDbl(ed_VlParcela.Text) - CDbl(Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS").Compute("Sum(VL_PAGAMENTO)", ""))
                                End If

                                ' A warning is shown whenever the selected receivable's limit flag
                                ' is not 1.
                                If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_X_MOVIMENTA_LIMITE_CREDITO").Value = 1 Then
                                    lbl_Movimenta_Limite_Credito.Visible = False
                                Else
                                    lbl_Movimenta_Limite_Credito.Text = "LANÇAMENTO NÃO MOVIMENTA LIMITE DE CRÉDITO"
                                    lbl_Movimenta_Limite_Credito.Visible = True
                                End If

                            Case "CP"

                                ' The CP branch does the same rate lookup and remaining-amount
                                ' calculation, but from the payables grid and the payables
                                ' settlement table.
                                If Not IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_MOEDA_CP").Value) Then
                                    Vl_Cotacao = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "CD_MOEDA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_MOEDA_CP").Value & " ORDER BY DT_COTACAO DESC", "", "")
                                End If

                                txt_VlCotacao.Text = Vl_Cotacao

                                If dgv_Detalhamento.RowCount > 0 Then
                                    txt_VlRecebido.Text = CDbl(ed_VlParcela.Text) - CDbl(Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS").Compute("Sum(VL_PAGAMENTO)", ""))
                                End If

                        End Select

                        ' The settlement date comes from the database server, not the local clock.
                        txt_DtRecebimento.Text = Busca_DataHora_Servidor(1)

                        ' The null-conditional operator turns a missing configuration into
                        ' Nothing, and GetValueOrDefault then gives False. A company and branch
                        ' with no configuration therefore behaves like the flag being off.
                        Dim xBuscarContaContabilContasPagar = (_repositorioFinanceiro.ObterConfiguracao(Codigo_Empresa, Codigo_Filial)?.BuscarContaContabilContasAPagar).GetValueOrDefault(False)

                        Call Carrega_Dados_Cabecalho()

                        ' Busca_Conta_Contabil gets True only when the flag is on and the origin
                        ' is CP. Because the header is loaded first, the lookup runs with the
                        ' header data already on screen.
                        Call Busca_Conta_Contabil(xBuscarContaContabilContasPagar AndAlso Mid(lab_Origem.Text, 1, 2) = "CP")

                        'PEGA DADOS DE BAIXA PADRÃO GRAVADAS EM CONFIGURAÇÃO FINANCEIRA
                        Select Case Mid(lab_Origem.Text, 1, 2)
                            ' Defaults come from the first row of the first table and overwrite
                            ' whatever the earlier calls put in these boxes. Each value is copied
                            ' only when its code is numeric, so a blank or DBNull code leaves the
                            ' field as it was.
                            Case "CR"

                                'Possui cadastro na configuração financeira
                                If Ds_Configuracao_Financeira.Tables.Count > 0 Then
                                    If Ds_Configuracao_Financeira.Tables(0).Rows.Count > 0 Then
                                        If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO").ToString) Then
                                            txt_Moeda.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO").ToString
                                            lbl_Moeda.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_MOEDA_PADRAO").ToString
                                        End If

                                        If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CORRENTE_PADRAO").ToString) Then
                                            txt_Conta_Corrente.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CORRENTE_PADRAO").ToString
                                            lbl_Conta_Corrente.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_CONTA_CORRENTE_PADRAO").ToString

                                        End If

                                        If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO").ToString) Then
                                            txt_Historico.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO").ToString
                                            lbl_Historico.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_HISTORICO_PADRAO").ToString

                                        End If

                                        ' When the configuration asks for the account lookup, the
                                        ' account from Busca_Conta_Contabil is kept and the
                                        ' default account is not applied.
                                        If Not xBuscarContaContabilContasPagar Then
                                            If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO").ToString) Then
                                                txt_Conta_CTB.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO").ToString
                                                lbl_Conta_CTB.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_CONTA_CONTABIL_PADRAO").ToString
                                            End If
                                        End If
                                    End If
                                End If

                            ' CP reads the same defaults from the _CP columns. The default account
                            ' is also skipped when the title was found to belong to an expense
                            ' supplier.
                            Case "CP"

                                'Possui cadastro na configuração financeira
                                If Ds_Configuracao_Financeira.Tables.Count > 0 Then
                                    If Ds_Configuracao_Financeira.Tables(0).Rows.Count > 0 Then
                                        If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO_CP").ToString) Then
                                            txt_Moeda.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO_CP").ToString
                                            lbl_Moeda.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_MOEDA_PADRAO_CP").ToString
                                        End If

                                        If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CORRENTE_PADRAO_CP").ToString) Then
                                            txt_Conta_Corrente.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CORRENTE_PADRAO_CP").ToString
                                            lbl_Conta_Corrente.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_CONTA_CORRENTE_PADRAO_CP").ToString

                                        End If

                                        If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO_CP").ToString) Then
                                            txt_Historico.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO_CP").ToString
                                            lbl_Historico.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_HISTORICO_PADRAO_CP").ToString

                                        End If

                                        If Not xBuscarContaContabilContasPagar Then
                                            If Not X_Fornecedor_Despesa Then

                                                If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO_CP").ToString) Then
                                                    txt_Conta_CTB.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO_CP").ToString
                                                    lbl_Conta_CTB.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_CONTA_CONTABIL_PADRAO_CP").ToString
                                                End If

                                            End If
                                        End If


                                    End If
                                End If

                                ' Titles created from taxes withheld on a purchase invoice get
                                ' their account from the tax configuration. This runs last, so it
                                ' overrides the default account set just above.
                                If xOrigemGeradaViaImpostoRetidoNfCompra() Then
                                    BuscaContaContabilFornecedor(Nr_Tipo_Imposto_Retido_NF(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DS_OBS_CP").Value))
                                End If
                        End Select

                        ' Fields are formatted after all values are in place, and any validation
                        ' marks left from a previous entry are cleared.
                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()


                    ' Editing only happens with alter permission; without it, nothing on the form
                    ' changes. Unlike command 1, the snapshots, date and defaults are not reset,
                    ' so the values on screen stay as they are.
                    Case 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            pnl_VlMulta.Visible = X_Gerar_Multa_Separado

                            btn_Cancelar.Enabled = True

                            ' The discount rules are the same as in command 1: both flags open the
                            ' boxes, only the financial flag depends on the overdue query, and no
                            ' financial flag closes them.
                            Select Case Mid(lab_Origem.Text, 1, 2)
                                Case "CR"
                                    If X_Autoriza_Desconto_Financeiro And X_Autoriza_Desconto_Titulo_Vencido Then
                                        txt_VlDesconto.Enabled = True
                                        lab_VlDesconto.Enabled = True
                                        txt_VlDesconto.BackColor = SystemColors.Window
                                        lab_VlDesconto.Enabled = True
                                        txt_PrDesconto.Enabled = True
                                        txt_PrDesconto.BackColor = SystemColors.Window
                                        Label25.Enabled = True
                                    ElseIf Not X_Autoriza_Desconto_Titulo_Vencido And X_Autoriza_Desconto_Financeiro Then
                                        If Not X_Autoriza_Desconto_Titulo_Vencido Then
                                            Dim TbVerificaAtraso As New ADODB.Recordset
                                            Dim SQL_Parcela As String = ""
                                            Dim Td_Atraso As ADODB.Recordset
                                            Td_Atraso = TbVerificaAtraso
                                            With Td_Atraso
                                                .ActiveConnection = CnBanco
                                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                            End With
                                            If TbVerificaAtraso.State = 1 Then TbVerificaAtraso.Close()
                                            ' This is the same overdue query as in command 1,
                                            ' keyed on the launch and instalment boxes.
                                            SQL_Parcela = "SELECT CD_LANCAMENTO, NR_ATRASO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS " & _
                                            " WHERE CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & _
                                            " AND NR_PARCELA = " & CLng(Val(ed_NrParcela.Text)) & _
                                            " AND NR_ATRASO > 0" & _
                                            " UNION SELECT CD_LANCAMENTO, NR_ATRASO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA" & _
                                            " WHERE CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & _
                                            " AND NR_PARCELA = " & CLng(Val(ed_NrParcela.Text)) & _
                                            " AND NR_ATRASO > 0"

                                            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbVerificaAtraso, SQL_Parcela)

                                            SQL_Parcela = String.Empty

                                            ' Any returned row means a positive delay and locks
                                            ' the discount boxes; no rows leaves them open.
                                            If Td_Atraso.RecordCount > 0 Then
                                                If Td_Atraso.Fields("NR_ATRASO").Value > 0 Then
                                                    txt_VlDesconto.Enabled = False
                                                    lab_VlDesconto.Enabled = False
                                                    txt_VlDesconto.BackColor = SystemColors.ButtonFace
                                                    lab_VlDesconto.Enabled = False
                                                    txt_PrDesconto.Enabled = False
                                                    txt_PrDesconto.BackColor = SystemColors.ButtonFace
                                                    Label25.Enabled = False
                                                Else
                                                    txt_VlDesconto.Enabled = True
                                                    lab_VlDesconto.Enabled = True
                                                    txt_VlDesconto.BackColor = SystemColors.Window
                                                    lab_VlDesconto.Enabled = True
                                                    txt_PrDesconto.Enabled = True
                                                    txt_PrDesconto.BackColor = SystemColors.Window
                                                    Label25.Enabled = True
                                                End If
                                            Else
                                                txt_VlDesconto.Enabled = True
                                                lab_VlDesconto.Enabled = True
                                                txt_VlDesconto.BackColor = SystemColors.Window
                                                lab_VlDesconto.Enabled = True
                                                txt_PrDesconto.Enabled = True
                                                txt_PrDesconto.BackColor = SystemColors.Window
                                                Label25.Enabled = True
                                            End If
                                            TbVerificaAtraso.Close()
                                            TbVerificaAtraso = Nothing
                                            Td_Atraso = Nothing
                                        End If
                                    Else
                                        txt_VlDesconto.Enabled = False
                                        lab_VlDesconto.Enabled = False
                                        txt_VlDesconto.BackColor = SystemColors.ButtonFace
                                        lab_VlDesconto.Enabled = False
                                        txt_PrDesconto.Enabled = False
                                        txt_PrDesconto.BackColor = SystemColors.ButtonFace
                                        Label25.Enabled = False

                                    End If
                            End Select
                        End If

                    Case 4

                        ' The fields are locked; Novo and Editar are then offered according to the
                        ' include and alter rights, and Salvar, Excluir and Cancelar are turned
                        ' off.
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()


                        ' The current screen values are captured as the new snapshot before the
                        ' comparison below.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A previous snapshot longer than 1 exists only after an earlier command 4
                        ' without a command 1 since. So a settlement just created skips this call,
                        ' while a later edit passes its before and after values along with the
                        ' settlement table for the origin and lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then

                            Select Case Mid(lab_Origem.Text, 1, 2)
                                Case "CR"

                                    Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                                Case "CP"

                                    Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                            End Select
                        End If

                        ' The current snapshot becomes the baseline that the next command 4
                        ' compares against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select
            End If

            ' If an exception occurs, this line is skipped and the status bar keeps showing the
            ' wait message.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every error in any branch ends here and is passed to Trata_Erros with this method's
            ' name and the form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns the exact observation text of a retained-tax title into an index from "0" to "5". Any
    ''' text matching none of the six gives an empty string, which BuscaContaContabilFornecedor
    ''' treats as having no tax row.
    ''' </summary>
    Private Function Nr_Tipo_Imposto_Retido_NF(obs As String) As String

        Dim i As String = String.Empty

        Select Case obs

            Case "Imposto Retido NF Compra INSS"
                i = "0"
            Case "Imposto Retido NF Compra ISSQN"
                i = "1"
            Case "Imposto Retido NF Compra IRRF"
                i = "2"
            Case "Imposto Retido NF Compra PIS"
                i = "3"
            Case "Imposto Retido NF Compra COFINS"
                i = "4"
            Case "Imposto Retido NF Compra CSLL"
                i = "5"
            Case Else
                i = String.Empty
        End Select

        Return i
    End Function
    ''' <summary>
    ''' NrPosicaoLinha turns the tax index into a row position in Ds_Configuracao_Imposto_Retido. An
    ''' empty position falls back to the supplier-level configurations, and if neither applies, the
    ''' account boxes are left unchanged.
    ''' </summary>
    Private Sub BuscaContaContabilFornecedor(Ds_Imposto As String)
        Dim Nr_Linha As String
        Nr_Linha = NrPosicaoLinha(Ds_Imposto)
        Select Case Nr_Linha
            ' Any non-empty position is used as the row index, converted from the string, to read
            ' that tax's settlement account code and description.
            Case Is <> ""
                txt_Conta_CTB.Text = Ds_Configuracao_Imposto_Retido.Tables(0).Rows(Nr_Linha).Item("CD_CONTA_CONTABIL_BAIXA").ToString
                lbl_Conta_CTB.Text = Ds_Configuracao_Imposto_Retido.Tables(0).Rows(Nr_Linha).Item("DS_CONTA_CONTABIL_BAIXA").ToString
            Case Else
                ' For the supplier-expense configuration, the description is looked up in the plan
                ' of accounts for the current company. Busca_Conta_Contabil(True) then runs with
                ' that account already in the box.
                If xTemConfiguracaoImpostoEntidadeFornecedorDespesa() Then
                    txt_Conta_CTB.Text = Cd_Conta_Fornecedor_Despesa
                    lbl_Conta_CTB.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & Cd_Conta_Fornecedor_Despesa & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    Busca_Conta_Contabil(True)
                ElseIf xTemConfiguracaoImpostoEntidadeContaContabeis() = True Then
                    txt_Conta_CTB.Text = Cd_Conta_Fornecedor_Despesa
                    lbl_Conta_CTB.Text = Ds_Conta_Fornecedor_Despesa
                End If
        End Select
    End Sub

End Class
