' Part of a Windows Forms screen that lists management contracts for invoice generation. It checks
' whether the typed contract is still active, highlights blocked customers in the grid and aligns
' the grid headers. For fixed contracts, it rewrites the current user's temporary contract rows
' from invoices already issued. That last routine reads the user's fixed contracts, totals each
' contract's eligible invoices, writes quantity, material value, an observation text and the used
' entry codes back to the temporary table, recomputes the total, deletes rows with no material
' value and rebinds the grid. All database work uses the shared ADO connection CnBanco and is
' scoped by Codigo_Usuario.
Imports ADODB
Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the contract box holds a number. An inactive contract flags the box, warns
    ''' the user and clears the grid, while an active one clears the flag. Non-numeric text does
    ''' nothing.
    ''' </summary>
    Private Sub ValidarContratoGestaoSelecionado()

        If IsNumeric(txt_Contrato.Text) Then

            ' X_ATIVO is converted to Boolean, so a false or zero value counts as inactive.
            If Not Convert.ToBoolean(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ATIVO", "TBL_CONTRATOS_GESTAO", "CD_CONTRATO = " & txt_Contrato.Text, "", "")) Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Este contrato está inativo.", ErrorIconAlignment.MiddleLeft)

                MsgBox($"O contrato {txt_Contrato.Text} foi alterado para inativo, por gentileza verifique e tente novamente", MsgBoxStyle.Critical)

                ' Clearing the DataSource removes the list that was built for the contract now
                ' found to be inactive.
                dgv_Contratos.DataSource = Nothing

            Else

                ' Passing an empty message clears any error icon left by an earlier check.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", ErrorIconAlignment.MiddleLeft)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Paints the customer name cell salmon only when its text equals the exact blocked-customer
    ''' marker; other cells keep their default style. Exceptions go to Trata_Erros instead of
    ''' interrupting grid painting.
    ''' </summary>
    Private Sub dgv_Contratos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Contratos.CellFormatting
        Try

            If dgv_Contratos.Columns(e.ColumnIndex).Name = "DS_FANTASIA" Then

                If Not e.Value Is Nothing Then

                    If e.Value.ToString = "CLIENTE BLOQUEADO [INATIVO]" Then

                        e.CellStyle.BackColor = Color.Salmon

                    End If

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Header alignment is set by column name, so each named column must exist in the bound source.
    ''' A missing column throws, the remaining lines are skipped, and the error is reported through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Contratos.Columns("CD_CONTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contratos.Columns("CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("DS_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contratos.Columns("DT_INICIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("DT_FIM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contratos.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contratos.Columns("VL_MATERIAIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contratos.Columns("NR_MELHOR_DIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contratos.Columns("CD_LISTA_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turning off AutoGenerateColumns after binding keeps later rebinds from adding
            ' columns beyond those already present.
            dgv_Contratos.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does anything only when X_Obs_Contrato_Vinculado is set. Cod_Entidade restricts invoices to
    ''' one customer only when it is numeric; otherwise every customer's invoices are considered.
    ''' </summary>
    Private Sub Busca_Contrato_Vinculados(ByVal Cod_Entidade As String)
        Try

            If X_Obs_Contrato_Vinculado Then
                Dim Rs_Contrato As New ADODB.Recordset
                Dim Rs_NF As New ADODB.Recordset
                Rs_NF.ActiveConnection = CnBanco
                Rs_NF.CursorLocation = CursorLocationEnum.adUseClient

                Dim Rs_Temp As New ADODB.Recordset
                Rs_Temp.ActiveConnection = CnBanco
                Rs_Temp.CursorLocation = CursorLocationEnum.adUseClient

                Dim NR_Documento_NF As String = ""
                Dim CD_Lancamento As String = ""
                Dim VL_Total_NFC As String = "0"
                Dim QT_M3_NFC As String = "0"
                Dim Cmd_Sql As String = ""
                ' Base filter shared by every per-contract query: invoices tied to a contract,
                ' with a document number and a positive main product quantity.
                Dim Campo_In As String = "(CD_CONTRATO > 0)" &
                                         " AND (NR_DOCUMENTO_NF > 0)" &
                                         " AND (NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT > 0)"

                If IsNumeric(Cod_Entidade) Then
                    Campo_In &= " AND (CD_CLIENTE_NF = " & Cod_Entidade & ")"
                End If

                ' The range applies only when both dates parse. Dates are sent as
                ' yyyy-MM-dd so the server reads them the same way in any locale.
                If IsDate(txt_DtInicial_Emissao.Text) AndAlso IsDate(txt_DtFinal_Emissao.Text) Then
                    Campo_In &= " AND (DT_EMISSAO_NF BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' DoEvents after each status text lets the status bar repaint during long database
                ' work.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contrato Fixos - Gerar OBS."
                Application.DoEvents()

                With Rs_Contrato
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Grouping by CD_CONTRATO yields one row per fixed contract, even when the
                    ' user's temporary table holds several lines for it.
                    Cmd_Sql = "SELECT CD_CONTRATO FROM DBO.TMP_CONTRATOS_GESTAO WHERE DS_ORIGEM = 'FIXO' AND CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_CONTRATO"
                    .Open(Cmd_Sql, , 2, 2)
                    Cmd_Sql = String.Empty

                    If .RecordCount > 0 Then
                        While Not .EOF
                            ' The accumulators are reset for each contract so that totals and
                            ' lists never carry over between contracts.
                            NR_Documento_NF = ""
                            CD_Lancamento = ""
                            VL_Total_NFC = 0
                            QT_M3_NFC = 0

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contrato Vinculado."
                            Application.DoEvents()

                            With Rs_NF
                                ' Rs_NF is reused for every contract, so it is closed before being
                                ' reopened with a new query.
                                If .State = 1 Then
                                    .Close()
                                End If

                                ' Selects status 2 invoices for this contract and skips entries
                                ' already listed as used. Sorting by document number keeps the
                                ' observation list in order.
                                Cmd_Sql = "SELECT CD_LANCAMENTO" &
                                                ", NR_DOCUMENTO_NF" &
                                                ", VL_PRODUTOS" &
                                                ", NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT" &
                                          " FROM DBO.SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS" &
                                          " WHERE " & Campo_In &
                                                " AND CD_STATUS = 2" &
                                                " AND CD_CONTRATO = " & Rs_Contrato.Fields("CD_CONTRATO").Value &
                                                " AND CD_LANCAMENTO NOT IN(SELECT CD_LANCAMENTO FROM DBO.SEL_NOTAS_FATURAMENTO_CONTRATOS_NF_UTILIZADAS WHERE CD_STATUS = 2)" &
                                          " ORDER BY NR_DOCUMENTO_NF"

                                .Open(Cmd_Sql, , 2, 2)
                                Cmd_Sql = String.Empty
                                If .RecordCount > 0 Then
                                    While Not .EOF
                                        ' Example: two invoices with products 1000 and 500 and
                                        ' quantities 8 and 4 give VL_Total_NFC 1500 and QT_M3_NFC
                                        ' 12, with lists such as "101,102," ending in a trailing
                                        ' comma.
                                        VL_Total_NFC += CDbl(.Fields("VL_PRODUTOS").Value)
                                        QT_M3_NFC += CDbl(.Fields("NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT").Value)
                                        NR_Documento_NF &= .Fields("NR_DOCUMENTO_NF").Value & ","
                                        CD_Lancamento &= .Fields("CD_LANCAMENTO").Value & ","

                                        .MoveNext()
                                    End While
                                End If
                            End With

                            ' Only contracts with at least one invoice and a positive summed
                            ' quantity are updated. The others keep their VL_MATERIAIS as it was
                            ' and may be removed by the delete after the loop.
                            If Trim(NR_Documento_NF) <> "" AndAlso QT_M3_NFC > 0 Then
                                If Trim(CD_Lancamento) <> "" Then
                                    ' Drops the trailing comma left by the loop.
                                    CD_Lancamento = Mid(CD_Lancamento, 1, Len(CD_Lancamento) - 1)
                                End If

                                ' With the example above and contract 55, the text becomes "Notas
                                ' Fiscais: 101,102 Contrato Nro: 55 Qtd: 12 M3".
                                NR_Documento_NF = "Notas Fiscais: " & Mid(NR_Documento_NF, 1, Len(NR_Documento_NF) - 1)
                                NR_Documento_NF &= " Contrato Nro: " & Rs_Contrato.Fields("CD_CONTRATO").Value
                                NR_Documento_NF &= " Qtd: " & QT_M3_NFC & " M3"

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Qtde/Obs. Contrato Vinculado."
                                Application.DoEvents()
                                ' CStr formats numbers with the current culture, so replacing the
                                ' comma with a dot keeps decimals valid in the SQL text; for
                                ' example, 12,5 becomes 12.5.
                                CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET NR_QUANTIDADE = " & Replace(CStr(CDbl(QT_M3_NFC)), ",", ".") &
                                                       ", VL_MATERIAIS = " & Replace(CStr(CDbl(VL_Total_NFC)), ",", ".") &
                                                       ", DS_OBS_NF_CONTRATO = '" & NR_Documento_NF & "'" &
                                                       ", DS_LANCAMENTO_NF_UTILIZADA = '" & CD_Lancamento & "'" &
                                                " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                  " AND CD_CONTRATO = " & Rs_Contrato.Fields("CD_CONTRATO").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Total Contrato Vinculado."
                                Application.DoEvents()
                                ' Must run after the first update because the total is based on
                                ' the new NR_QUANTIDADE; for example, 12 times a unit price of 80
                                ' gives 960.
                                CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET VL_TOTAL = NR_QUANTIDADE * VL_UNITARIO" &
                                                " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                  " AND CD_CONTRATO = " & Rs_Contrato.Fields("CD_CONTRATO").Value)
                            End If

                            .MoveNext()
                        End While

                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Contrato sem Nota Fiscal Vinculada."
                        Application.DoEvents()

                        ' Runs once after the loop, and only when fixed contracts were found. It
                        ' removes any row of this user with VL_MATERIAIS zero or below, whatever
                        ' its origin.
                        CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE VL_MATERIAIS <= 0 AND CD_USUARIO = " & Codigo_Usuario)
                    End If

                    .Close()
                End With
                ' Rs_Contrato was already closed inside the With block; Rs_NF is closed here only
                ' if it is still open.
                Rs_Contrato = Nothing
                If Rs_NF.State = 1 Then
                    Rs_NF.Close()
                End If
                Rs_NF = Nothing

                ' Rebinds the grid to Bs_Titulos once all updates and deletions are done.
                dgv_Contratos.DataSource = Bs_Titulos
            End If
        Catch ex As Exception
            ' Any error is reported together with the method name. The remaining steps are
            ' skipped, so updates issued earlier in the loop are already applied.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
