' Keeps financial titles and cheques up to date from a maintenance form, using the shared
' connection CnBanco and the current user's code Codigo_Usuario. Atualiza_Valor_Cotacao takes the
' latest exchange rate for the currency in txt_Moeda and rewrites one title's rate and value, plus
' the value of each installment still open. Update_Cheques writes the value typed in txt_Para into
' one chosen column of every cheque the user flagged in the temporary maintenance table, then
' reloads the list. The text of cmb_Exibir decides which table pair either routine touches.
' Alinha_Header and Formata_Campos tidy the grid headers and the number boxes, and every routine
' passes its exceptions to Trata_Erros with its own method name.
Imports ADODB


Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

#Region "Form"


    ''' <summary>
    ''' Runs once the form has closed and hands the form to Libera_Form; an exception there is
    ''' passed to Trata_Erros instead of being rethrown.
    ''' </summary>
    Private Sub frm_Financeiro_Manutencao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Procedures"
    ''' <summary>
    ''' Cod_Lancamento arrives as text and is put straight into the SQL as a number, so the routine
    ''' quietly does nothing unless both it and the currency code in txt_Moeda are numeric.
    ''' </summary>
    Private Sub Atualiza_Valor_Cotacao(Cod_Lancamento As String)

        Try
            If Not IsNumeric(Cod_Lancamento) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Sorting by DT_COTACAO descending puts the most recent rate in the first row, and
            ' only that row is read below.
            Dim StSql As String = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & txt_Moeda.Text & ") ORDER BY DT_COTACAO DESC"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

            StSql = String.Empty
            ' If the currency has no rate rows, no table is changed and the routine ends by
            ' closing the recordset.
            If Rst.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                Application.DoEvents()
                ' The rate is kept as text and turned into SQL through CDbl and then Replace, so a
                ' comma decimal becomes a dot: "5,25" becomes 5.25, prints as "5,25" under a comma
                ' culture, and is sent as 5.25.
                Dim Valor_Cotacao As String = Rst.Fields.Item("VL_COTACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Título a Pagar."
                Application.DoEvents()
                ' Only the receivable and payable views change data, and the title's VL_TITULO is
                ' recomputed from its currency amount, for example 100 × 5.25 = 525.
                Select Case cmb_Exibir.Text
                    Case Is = "TÍTULOS À RECEBER"
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET VL_COTACAO = " & Replace(CDbl(Valor_Cotacao), ",", ".") & ", VL_TITULO = VL_TITULO_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                    Case Is = "TÍTULOS À PAGAR"
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR   SET VL_COTACAO = " & Replace(CDbl(Valor_Cotacao), ",", ".") & ", VL_TITULO = VL_TITULO_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                End Select

                frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas Financeiras."
                Application.DoEvents()
                ' The same recordset is reused for the installment query, so it has to be closed
                ' before it is opened again.
                If Rst.State = ObjectStateEnum.adStateOpen Then Rst.Close()
                Select Case cmb_Exibir.Text
                    Case Is = "TÍTULOS À RECEBER"
                        ' The VL_SALDO > 0 filter limits repricing to installments that still have
                        ' a balance; settled installments keep their stored value.
                        StSql = "SELECT NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ") AND (VL_SALDO > 0)"
                    Case Is = "TÍTULOS À PAGAR"
                        StSql = "SELECT NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS   WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ") AND (VL_SALDO > 0)"
                End Select
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

                StSql = String.Empty
                If Rst.RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados das Parcelas Financeiras."
                    Application.DoEvents()

                    ' Each open installment gets its own UPDATE, keyed by the title code and
                    ' NR_PARCELA, which sets VL_PARCELA to VL_PARCELA_MOEDA times the same latest
                    ' rate used for the title.
                    While Not Rst.EOF
                        Select Case cmb_Exibir.Text
                            Case Is = "TÍTULOS À RECEBER"
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = VL_PARCELA_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Rst.Fields.Item("NR_PARCELA").Value)
                            Case Is = "TÍTULOS À PAGAR"
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS   SET VL_PARCELA = VL_PARCELA_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & Rst.Fields.Item("NR_PARCELA").Value)
                        End Select

                        Rst.MoveNext()
                    End While
                End If

            End If
            Rst.Close()
            Rst = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the rows of TMP_FINANCEIRO_MANUTENCAO that this user flagged with X_ATUALIZAR = 1. The
    ''' GROUP BY over every selected column turns identical rows into one, and the resulting row
    ''' count is the number of titles shown in the confirmation.
    ''' </summary>
    Private Sub Update_Cheques()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos à Atualizar."
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim StSql As String = "SELECT CD_LANCAMENTO, CD_USUARIO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_DOCUMENTO, X_ATUALIZAR, VL_TITULO FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE (X_ATUALIZAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_LANCAMENTO, CD_USUARIO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, X_ATUALIZAR, VL_TITULO, DT_VENCIMENTO"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

            StSql = String.Empty
            If Rst.RecordCount > 0 Then

                ' The combo text is the column name, except that "DATA DE VENCIMENTO" is mapped to
                ' DT_BOMPARA; any other text is used exactly as it appears.
                Dim Campo As String = cmb_Campos.Text
                Select Case cmb_Campos.Text
                    Case "DATA DE VENCIMENTO"
                        Campo = "DT_BOMPARA"

                End Select

                ' "Nenhum" means no column was chosen, so the routine leaves before asking for
                ' confirmation or changing anything.
                If Campo = "Nenhum" Then
                    MsgBox("Nenhum Campo a Atualizar.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Rst.Close()
                    Rst = Nothing
                    dgv_Pesquisa.Focus()
                    Exit Sub
                End If

                ' Answering No stops the routine before any UPDATE runs, and focus goes back to
                ' the grid.
                If MsgBox("CONFIRMA ATUALIZAR DADOS DOS TÍTULOS SELECIONADOS?" & vbNewLine & "QUANTIDADE DE TÍTULOS A ATUALIZAR: " & Rst.RecordCount, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Rst.Close()
                    Rst = Nothing
                    dgv_Pesquisa.Focus()
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."
                Application.DoEvents()
                ' Moves back to the first row so the update loop starts there, after RecordCount
                ' has already been read for the prompt.
                Rst.MoveFirst()

                Dim Tipo_Campo As String = ""
                Dim Tabela_Campo As String = ""
                ' The column's SQL type is read from INFORMATION_SCHEMA.COLUMNS for the chosen
                ' cheque table, and it decides below how txt_Para is checked and written.
                Select Case cmb_Exibir.Text
                    Case Is = "CHEQUES EMITIDOS"
                        Tipo_Campo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_CHEQUES_EMITIDOS' AND COLUMN_NAME = '" & Campo & "'", "", "")
                        Tabela_Campo = "TBL_FINANCEIRO_CHEQUES_EMITIDOS"
                    Case Is = "CHEQUES RECEBIDOS"
                        Tipo_Campo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_CHEQUES_RECEBIDOS'   AND COLUMN_NAME = '" & Campo & "'", "", "")
                        Tabela_Campo = "TBL_FINANCEIRO_CHEQUES_RECEBIDOS"
                End Select

                ' The status text is set only once, before the loop, so it names just the first
                ' title.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Título " & Rst.Fields.Item("CD_LANCAMENTO").Value & "."
                Application.DoEvents()
                While Not Rst.EOF

                    ' txt_Para does not change inside the loop, so every check below either passes
                    ' or fails on the first row, and a failure leaves all titles unchanged.
                    Select Case Tipo_Campo
                        Case "varchar"
                            ' Text columns are quoted with any single quote doubled, so O'NEIL is
                            ' written as 'O''NEIL'. CD_USUARIOAT records who made the change.
                            CnBanco.Execute("UPDATE DBO." & Tabela_Campo & " SET " & Campo & " = '" & Replace(txt_Para.Text, "'", "''") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & Rst.Fields.Item("CD_LANCAMENTO").Value)
                        Case "decimal", "numeric"
                            If Not IsNumeric(txt_Para.Text) Then
                                MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Rst.Close()
                                Rst = Nothing
                                dgv_Pesquisa.Focus()
                                Exit Sub
                            End If
                            CnBanco.Execute("UPDATE DBO." & Tabela_Campo & " SET " & Campo & " = " & Replace(CDbl(txt_Para.Text), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & Rst.Fields.Item("CD_LANCAMENTO").Value)

                        Case "datetime"
                            If Not IsDate(txt_Para.Text) Then
                                MsgBox("Data para Atualização Inválido! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Rst.Close()
                                Rst = Nothing
                                dgv_Pesquisa.Focus()
                                Exit Sub
                            End If
                            ' Dates are written as quoted six-digit year-month-day text produced
                            ' by Format with "yyMMdd".
                            CnBanco.Execute("UPDATE DBO." & Tabela_Campo & " SET " & Campo & " = '" & Format(CDate(txt_Para.Text), "yyMMdd") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & Rst.Fields.Item("CD_LANCAMENTO").Value)
                        ' Any other column type is treated as numeric and the value must pass
                        ' IsNumeric. For the form of payment, wallet and bearer fields, the code
                        ' must also exist in its lookup table, otherwise the routine stops without
                        ' touching any row.
                        Case Else
                            If Not IsNumeric(txt_Para.Text) Then
                                MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Rst.Close()
                                Rst = Nothing
                                dgv_Pesquisa.Focus()
                                Exit Sub
                            End If
                            ' The dot-decimal text is built here and used both for the lookup
                            ' checks and for the UPDATE.
                            Dim Valor_Para As String = Replace(CDbl(txt_Para.Text), ",", ".")
                            Select Case cmb_Campos.Text
                                Case Is = "FORMA DE PAGAMENTO"
                                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Valor_Para) <= 0 Then
                                        MsgBox("Nenhum Forma de Pagamento Localizada com o Código Informado para Atualização.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Rst.Close()
                                        Rst = Nothing
                                        Exit Sub
                                    End If
                                Case Is = "CARTEIRA DA PARCELA"
                                    If Busca_Count("TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Valor_Para) <= 0 Then
                                        MsgBox("Nenhum Carteira Localizada com o Código Informado para Atualização.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Rst.Close()
                                        Rst = Nothing
                                        Exit Sub
                                    End If
                                Case Is = "PORTADOR"
                                    If Busca_Count("TBL_FINANCEIRO_PORTADOR", "CD_PORTADOR = " & Valor_Para) <= 0 Then
                                        MsgBox("Nenhum Portador Localizado com o Código Informado para Atualização.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Rst.Close()
                                        Rst = Nothing
                                        Exit Sub
                                    End If

                            End Select
                            CnBanco.Execute("UPDATE DBO." & Tabela_Campo & " SET " & Campo & " = " & Valor_Para & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & Rst.Fields.Item("CD_LANCAMENTO").Value)

                    End Select


                    Rst.MoveNext()
                End While
                ' After every row is written, the selected-balance label is reset to 0 and
                ' formatted again, and the cheque list for the current view is reloaded so the
                ' grid shows the new values.
                MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                lbl_VlSaldo_Total_Selecionado.Text = 0
                Formata_Campos()

                Select Case cmb_Exibir.Text
                    Case Is = "CHEQUES EMITIDOS"
                        Cheques_Emitidos()
                    Case Is = "CHEQUES RECEBIDOS"
                        Cheques_Recebidos()
                End Select

                dgv_Pesquisa.Focus()
            End If

            ' This is also the only step taken when no rows were flagged: the recordset is closed
            ' without any message.
            Rst.Close()
            Rst = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks the grid columns up by name, so a missing column raises an exception that goes to
    ''' Trata_Erros and skips the steps after it.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Pesquisa.Columns.Item("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("_VL_TITULO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With index 0 the grid shows installment value and balance; any other choice hides
            ' those and shows the title total column _VL_TITULO.
            If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                dgv_Pesquisa.Columns.Item("VL_PARCELA").Visible = True
                dgv_Pesquisa.Columns.Item("VL_SALDO").Visible = True
                dgv_Pesquisa.Columns.Item("_VL_TITULO").Visible = False
            Else
                dgv_Pesquisa.Columns.Item("VL_PARCELA").Visible = False
                dgv_Pesquisa.Columns.Item("VL_SALDO").Visible = False
                dgv_Pesquisa.Columns.Item("_VL_TITULO").Visible = True


            End If
            dgv_Pesquisa.AutoGenerateColumns = False

            ' The form's Name is passed together with the grid to ConfigurarExibicaoColunasGrid.
            ConfigurarExibicaoColunasGrid(Name, dgv_Pesquisa, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Tipo_Dados is state held outside this routine; only when it is decimal or numeric is
    ''' txt_Para forced to a number and formatted.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            Select Case Tipo_Dados
                Case "decimal", "numeric"
                    ' Resetting text that is not numeric to 0 means Format always gets a numeric
                    ' value with the "Standard" style.
                    If Not IsNumeric(txt_Para.Text) Then txt_Para.Text = 0
                    txt_Para.Text = Format(txt_Para.Text, "Standard")
            End Select

            ' The range boxes and the selected-total label get the same treatment, so empty or
            ' mistyped entries show as a formatted zero.
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0
            If Not IsNumeric(lbl_VlSaldo_Total_Selecionado.Text) Then lbl_VlSaldo_Total_Selecionado.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")
            lbl_VlSaldo_Total_Selecionado.Text = Format(lbl_VlSaldo_Total_Selecionado.Text, "Standard")

            ' "Pronto." is set only when formatting finishes without an exception; if an exception
            ' occurs, the earlier status text stays.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
