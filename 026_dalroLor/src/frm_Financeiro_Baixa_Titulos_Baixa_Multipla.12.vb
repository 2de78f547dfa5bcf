' Generates receipts for the titles listed in the grid of a multiple-settlement form, then opens a
' report filtered to them. Relatorio_Recibos checks each grid row with a positive total balance.
' For each one it looks up the latest settlement id for the row's launch and installment, inserts
' a receipt into TBL_FINANCEIRO_RECIBO when no matching one exists, and appends a clause for that
' row to the shared selection formula in Variaveis.Ds_Formula_Relatorio. The selected tab's
' caption decides whether receivable or payable tables and columns are used. Once the loop ends,
' the formula decides whether a report is launched or a "nothing to print" message is shown.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.ConexaoBd
Imports Mivorio.Empresarial.UI
Imports System.Text
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads grid cells by column name, so the grid must expose VL_SALDO_TOTAL, CD_LANCAMENTO,
    ''' NR_PARCELA, VL_JUROS, VL_MULTA, VL_DESCONTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE and
    ''' DT_VENCIMENTO (and CD_ID_BAIXA on the payable tab). The receipt is stamped with the latest
    ''' settlement id found for the row, so the settlement should already be recorded before this
    ''' runs.
    ''' </summary>
    Private Sub Relatorio_Recibos()
        Try
            ' An empty grid returns at once, with no message and without resetting the report
            ' formula.
            If Me.dgv_Titulos.RowCount <= 0 Then Exit Sub

            Dim Pos_Atual As Integer = 0
            Dim Vl_Juros As Double = 0
            Dim Vl_Multa As Double = 0
            ' The formula is shared with the report launcher, so it is cleared before this run's
            ' rows are added; each qualifying row adds one clause.
            Variaveis.Ds_Formula_Relatorio = ""

            ' Only the exact captions "Contas a Receber" and "Contas a Pagar" are handled; any
            ' other caption leaves the formula empty, so the "no receipt" message is shown.
            Select Case Me.tab_Principal.SelectedTab.Text

                Case "Contas a Receber"

                    ' Commits any cell still being edited, so the values read below include what
                    ' the user just typed.
                    Me.dgv_Titulos.EndEdit()
                    Ds_Titulos.Tables(0).GetChanges()
                    For Pos_Atual = 0 To Me.dgv_Titulos.RowCount - 1
                        ' Rows with a zero or negative total balance are skipped entirely: no
                        ' receipt is inserted and nothing is added to the report formula.
                        If CDbl(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value) > 0 Then
                            'Buscar o id máximo das tabelas tbl_financeiro_titulos_areceber_baixas, onde foi feito a baixa recebimento
                            Dim Id_Baixa As Integer = retornarValorConsulta(Of Integer)("SELECT TOP 1 CD_ID FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE CD_LANCAMENTO = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value &
                                                                            " AND NR_PARCELA = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " ORDER BY DT_CADASTRO DESC ", 0, False)

                            'Antes de tentar gerar o recibo, verificar se já não existe recibo gerado neste lançamento e parcela   

                            If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & _
                                " AND NR_PARCELA = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " AND CD_ITEM = 1  AND (CD_ID_BAIXA IS NULL OR CD_ID_BAIXA = " & Id_Baixa & ")") <= 0 Then
                                ' Reached only when no item-1 receipt exists for this launch and
                                ' installment whose CD_ID_BAIXA is null or equals the latest
                                ' settlement id, so running the method twice does not duplicate
                                ' receipts.
                                Vl_Juros = Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_JUROS").Value
                                Vl_Multa = Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_MULTA").Value
                                ' With the flag off, the fine is folded into interest: interest 5
                                ' and fine 2 become interest 7 and fine 0. Their sum is unchanged,
                                ' so the receipt value computed below stays the same.
                                If Not X_Gerar_Multa_Separado Then
                                    Vl_Juros = Vl_Juros + Vl_Multa
                                    Vl_Multa = 0
                                End If

                                ' Updating the status bar and pumping messages lets the text
                                ' repaint before the blocking database call.
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                Application.DoEvents()
                                ' VL_RECIBO is total balance minus fine minus interest plus
                                ' discount. For example, total 107, interest 5, fine 2 and
                                ' discount 3 give 103. VL_TOTAL stores the total, VL_SALDO is 0
                                ' and DS_EXTENSO holds the total in words. Replace turns a decimal
                                ' comma into the dot that SQL literals need, and apostrophes in
                                ' the entity name are doubled.
                                CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO (    CD_EMPRESA,             CD_FILIAL,            CD_USUARIO,             CD_USUARIOAT,           CD_LANCAMENTO_CR,                                                   CD_ENTIDADE,                                                  CD_ITEM,   DS_EXTENSO,                                                                            DS_REFERENTE,                                                                             CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_RECIBO,                                                                                                                                                                                       VL_JURO,                             VL_MULTA,                                                                            VL_TOTAL,                                                                                   VL_DESCONTO,                                                                          VL_SALDO,                                                                             NR_DOCUMENTO,                                                        NR_PARCELA,                                                  DT_VENCIMENTO,     DT_RECIBO,                              DS_NOMINAL, CD_ID_BAIXA)" &
                                                "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                                    Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & ", " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_ENTIDADE").Value & ", 1,      ' " & NumeroToExtenso(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value) & "', 'RECEBIMENTO DOCUMENTO " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_DOCUMENTO").Value & "', 35,              GETDATE(),   GETDATE(),  " & Replace( _
                                                    CDbl(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value) - (Vl_Multa) - (Vl_Juros) + CDbl(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_DESCONTO").Value), ",", ".") & ", " & Replace(Vl_Juros, ",", ".") & ", " & Replace(Vl_Multa, ",", ".") & ", " & Replace(CDbl(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value), ",", ".") & ", " & Replace(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_DESCONTO").Value, ",", ".") & ", 0 , " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_DOCUMENTO").Value & ", " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Me.dgv_Titulos.Rows(Pos_Atual).Cells("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, GETDATE(), 102), '" & Replace(Convert.ToString(Me.dgv_Titulos.Rows(Pos_Atual).Cells("DS_ENTIDADE").Value), "'", "''") & "'," &
                                                                                Id_Baixa & ")")
                            End If

                            ' The filter is built for every qualifying row, whether its receipt
                            ' was inserted now or earlier, so existing receipts are printed again.
                            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                            Application.DoEvents()
                            Dim filtro As New System.Text.StringBuilder
                            ' The interpolation produces literal text such as AND
                            ' (IsNull({SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA}) OR
                            ' {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = 42), matching the same
                            ' condition used in the duplicate check.
                            filtro.Append($"AND ({"IsNull({SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA})"} OR {"{SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA}"} = {Id_Baixa})")

                            If Variaveis.Ds_Formula_Relatorio = "" Then
                                ' The first qualifying row starts the formula without a leading
                                ' OR.
                                Variaveis.Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = 1 " & filtro.ToString & " "
                            Else
                                ' Later rows are joined with OR but not wrapped in parentheses.
                                ' Each row's clause is a chain of ANDs, which depends on AND
                                ' binding tighter than OR in the formula language.
                                Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = 1 " & filtro.ToString & " "
                            End If
                        End If

                    Next

                ' Mirrors the receivable branch, using the payable settlement table and the
                ' CD_LANCAMENTO_CP column. Here the latest settlement is chosen by highest CD_ID
                ' rather than newest DT_CADASTRO, and interest and fine are computed before the
                ' duplicate check.
                Case "Contas a Pagar"

                    Me.dgv_Titulos.EndEdit()
                    Ds_Titulos.Tables(0).GetChanges()
                    For Pos_Atual = 0 To Me.dgv_Titulos.RowCount - 1
                        If CDbl(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value) > 0 Then
                            Vl_Juros = Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_JUROS").Value
                            Vl_Multa = Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_MULTA").Value
                            If Not X_Gerar_Multa_Separado Then
                                Vl_Juros = Vl_Juros + Vl_Multa
                                Vl_Multa = 0
                            End If

                            'Antes de tentar gerar o recibo, verificar se já não existe recibo gerado neste lançamento e parcela    

                            'Buscar o id maximo das tabelas tbl_financeiro_titulos_apagar_baixas, onde foi feito a baixa recebimento
                            Dim Id_Baixa As Integer = retornarValorConsulta(Of Integer)("SELECT TOP 1 CD_ID FROM TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE CD_LANCAMENTO = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value &
                                                                            " AND NR_PARCELA = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " ORDER BY CD_ID DESC ", 0, False)

                            ' Same duplicate rule as the receivable branch: the insert happens
                            ' only when no item-1 receipt has a null settlement id or the latest
                            ' settlement id for this launch and installment.
                            If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & _
                                           " AND NR_PARCELA = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " AND CD_ITEM = 1 AND (CD_ID_BAIXA IS NULL OR CD_ID_BAIXA = " & Id_Baixa & ") ") <= 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                Application.DoEvents()
                                ' Uses the same value layout as the receivable insert, including
                                ' the "RECEBIMENTO DOCUMENTO" reference text and data origin 35,
                                ' but the receipt value here is computed from the raw cell value.
                                CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO (    CD_EMPRESA,             CD_FILIAL,            CD_USUARIO,             CD_USUARIOAT,           CD_LANCAMENTO_CP,                                                   CD_ENTIDADE,                                                  CD_ITEM,      DS_EXTENSO,                                                                         DS_REFERENTE,                                                                             CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_RECIBO,                                                                                                                                                                                 VL_JURO,                             VL_MULTA,                            VL_TOTAL,                                                                               VL_DESCONTO,                                                                              VL_SALDO,                                                                          NR_DOCUMENTO,                                                      NR_PARCELA,                                                DT_VENCIMENTO,                                                                                                                  DT_RECIBO,                            DS_NOMINAL, CD_ID_BAIXA                  )" &
                                                "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                                    Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & ", " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_ENTIDADE").Value & ", 1,      ' " & NumeroToExtenso(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value) & "', 'RECEBIMENTO DOCUMENTO " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_DOCUMENTO").Value & "', 35,              GETDATE(),   GETDATE(),  " & Replace((Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value - Vl_Juros - Vl_Multa + CDbl(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_DESCONTO").Value)), ",", ".") & ", " & Replace(Vl_Juros, ",", ".") & ", " & Replace(Vl_Multa, ",", ".") & ", " & Replace(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_SALDO_TOTAL").Value, ",", ".") & ", " & Replace(Me.dgv_Titulos.Rows(Pos_Atual).Cells("VL_DESCONTO").Value, ",", ".") & ", " & "0" & ", " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_DOCUMENTO").Value & ", " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(Me.dgv_Titulos.Rows(Pos_Atual).Cells("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME,  GETDATE(), 102), '" & Replace(Convert.ToString(Me.dgv_Titulos.Rows(Pos_Atual).Cells("DS_ENTIDADE").Value), "'", "''") & "'," & Id_Baixa & ")")
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                            Application.DoEvents()
                            Dim filtro As New System.Text.StringBuilder

                            ' Unlike the receivable branch, the report filter uses the grid's own
                            ' CD_ID_BAIXA cell rather than the looked-up Id_Baixa. When that cell
                            ' is null, no settlement condition is added, so every item-1 receipt
                            ' of the installment matches.
                            If Not IsDBNull(Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_ID_BAIXA").Value) Then
                                filtro.Append($"AND {"{SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA}"} = {Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_ID_BAIXA").Value}")
                            Else
                                ' Leaves the filter empty, so the clause ends after the CD_ITEM
                                ' condition.
                                filtro.Append("")
                            End If

                            If Variaveis.Ds_Formula_Relatorio = "" Then
                                Variaveis.Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = 1 " & filtro.ToString & " "
                            Else
                                Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Me.dgv_Titulos.Rows(Pos_Atual).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = 1 " & filtro.ToString & " "
                            End If
                        End If

                    Next

            End Select

            ' Trim catches a formula that never received a clause; the user is told there is
            ' nothing to print and no report opens.
            If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                MsgBox("Nenhum Recibo a Imprimir.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Each status update is followed by DoEvents so the text shows before the next slow
            ' step.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The print settings form is opened through Centra_Pesquisa_Sem_Maximizar before the
            ' report is launched.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' When ExisteAdequacao is true, the same selection formula feeds the payment-order
            ' layout; otherwise it feeds the collective-receipt layout.
            If _adequacaoRamoAtividadeServico.ExisteAdequacao() Then
                Centra_Relatorio("rel_Financeiro_OrdemPagamento.lay", "ORDEM DE PAGAMENTO", "Emissão de Ordem de Pagamento", Nothing, "", WindowState.Normal)
            Else
                Centra_Relatorio("rel_Financeiro_Recibo.lay", "RECIBOS COLETIVOS.", "Emissão de Recibos Coletivos", Nothing, "", WindowState.Normal)
            End If

        Catch ex As Exception
            ' The message includes this method's name, obtained by reflection, together with the
            ' form name, so the error can be traced to its source.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the key returned by Busca_Descricao_Tecla(Cd_InfoTab) wrapped in braces, which is
    ''' SendKeys syntax for a named key. Whatever handles that key then runs as if the user had
    ''' pressed it.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            ' Any failure from SendKeys or the key lookup is reported through the same error
            ' routine, with this handler's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
