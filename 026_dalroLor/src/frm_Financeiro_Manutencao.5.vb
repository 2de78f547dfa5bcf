' Drives a financial maintenance screen over DBO.TMP_FINANCEIRO_MANUTENCAO, whose rows are
' filtered by CD_USUARIO, and it is keyed by the view chosen in cmb_Exibir. Configura_Combo adapts
' the filter controls to that view and clears the grid. Carrega_Grid reads the current user's rows
' into Ds_Pesquisa through Dt_Adapter and binds them to the grid via Bs_Pesquisa.
' Atualiza_Tabela_Temporaria writes each grid row's X_ATUALIZAR tick back to the table, then hands
' off to a view-specific update routine. All three read cmb_Exibir.Text and cmb_Mostrar_Parcelas,
' so the write-back expects a grid that Carrega_Grid loaded under the same selections.
Imports ADODB
Imports System.Data.OleDb
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Repositorio
Imports System.Text.RegularExpressions

Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets which filter controls can be used, and what cmb_Campos and cmb_Situacao_Filtro offer,
    ''' for the view in cmb_Exibir.Text. Text is matched exactly, so any other text, such as the
    ''' BAIXAS views handled in Carrega_Grid, matches no Case. In that case pnl_Portador ends
    ''' disabled and every other control keeps whatever state the previous view left.
    ''' </summary>
    Private Sub Configura_Combo()
        Try
            ' Disabled first so that only the two title views, which switch it back on, leave the
            ' panel usable.
            pnl_Portador.Enabled = False

            Select Case cmb_Exibir.Text

                'TÍTULOS A RECEBER'
                Case "TÍTULOS À RECEBER"

                    Label4.Enabled = True
                    cmb_Mostrar_Parcelas.Enabled = True
                    txt_Grupo.Enabled = True
                    Label9.Enabled = True
                    btn_Grupo.Enabled = True
                    lbl_Grupo.Enabled = True

                    txt_FrPagto.Enabled = True
                    Label19.Enabled = True
                    btn_FrPagto.Enabled = True
                    lbl_FrPagto.Enabled = True

                    txt_Carteira.Enabled = True
                    Label17.Enabled = True
                    btn_Carteira.Enabled = True
                    lbl_Carteira.Enabled = True

                    txt_Moeda.Enabled = True
                    Label39.Enabled = True
                    btn_Moeda.Enabled = True
                    lbl_Moeda.Enabled = True

                    pnl_Portador.Enabled = True

                    ' Index 0 is the per-parcel listing (Carrega_Grid shows NR_PARCELA and
                    ' DT_VENCIMENTO for it), so the list offers parcel-level fields. Otherwise it
                    ' offers title-level fields such as VALOR DO TÍTULO and PORTADOR.
                    If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                        'CAMPOS DO COMBO
                        cmb_Campos.Items.Clear()
                        cmb_Campos.Items.Add("Nenhum")
                        cmb_Campos.Items.Add("DATA DE VENCIMENTO")
                        cmb_Campos.Items.Add("VALOR DA PARCELA")
                        cmb_Campos.Items.Add("CARTEIRA DA PARCELA")

                        ' After Clear, the selection is reset to "Nenhum" so it never points at an
                        ' item from the previous list.
                        cmb_Campos.SelectedIndex = 0
                        cmb_Campos.Enabled = True
                    Else
                        'CAMPOS DO COMBO
                        cmb_Campos.Items.Clear()
                        cmb_Campos.Items.Add("Nenhum")
                        cmb_Campos.Items.Add("FORMA DE PAGAMENTO")
                        cmb_Campos.Items.Add("CARTEIRA DA PARCELA")
                        cmb_Campos.Items.Add("VALOR DO TÍTULO")
                        cmb_Campos.Items.Add("VALOR DA COTAÇÃO")
                        cmb_Campos.Items.Add("PORTADOR")

                        cmb_Campos.SelectedIndex = 0
                        cmb_Campos.Enabled = True
                    End If

                    'SITUACAO'
                    cmb_Situacao_Filtro.Enabled = True
                    cmb_Situacao_Filtro.Items.Clear()
                    cmb_Situacao_Filtro.Items.Add("TODOS")
                    cmb_Situacao_Filtro.Items.Add("DESCONTADO")
                    cmb_Situacao_Filtro.Items.Add("ENDOSSADO")
                    cmb_Situacao_Filtro.Items.Add("LUCROS E PERDAS")
                    cmb_Situacao_Filtro.Items.Add("CARTÓRIO")
                    cmb_Situacao_Filtro.Items.Add("PROTESTADO")
                    cmb_Situacao_Filtro.Items.Add("SPC")
                    cmb_Situacao_Filtro.Items.Add("SERASA")
                    cmb_Situacao_Filtro.Items.Add("SUSTADO")
                    cmb_Situacao_Filtro.Items.Add("CANCELADO")
                    cmb_Situacao_Filtro.Items.Add("CHEQUE DEVOLVIDO")
                    cmb_Situacao_Filtro.Items.Add("BAIXADO")
                    cmb_Situacao_Filtro.Items.Add("PROCED.COBRANÇA EFETUADO")
                    cmb_Situacao_Filtro.Items.Add("LIQUIDAÇÃO DESCONTO")
                    cmb_Situacao_Filtro.Items.Add("NENHUM")
                    cmb_Situacao_Filtro.SelectedIndex = 0

                    cmb_Campos.Enabled = True

                'TÍTULOS A PAGAR'
                Case "TÍTULOS À PAGAR"

                    Label4.Enabled = True
                    cmb_Mostrar_Parcelas.Enabled = True
                    txt_Grupo.Enabled = True
                    Label9.Enabled = True
                    btn_Grupo.Enabled = True
                    lbl_Grupo.Enabled = True

                    txt_FrPagto.Enabled = True
                    Label19.Enabled = True
                    btn_FrPagto.Enabled = True
                    lbl_FrPagto.Enabled = True

                    txt_Carteira.Enabled = True
                    Label17.Enabled = True
                    btn_Carteira.Enabled = True
                    lbl_Carteira.Enabled = True

                    txt_Moeda.Enabled = True
                    Label39.Enabled = True
                    btn_Moeda.Enabled = True
                    lbl_Moeda.Enabled = True

                    pnl_Portador.Enabled = True

                    If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                        'CAMPOS DO COMBO
                        cmb_Campos.Items.Clear()
                        cmb_Campos.Items.Add("Nenhum")
                        cmb_Campos.Items.Add("DATA DE VENCIMENTO")
                        cmb_Campos.Items.Add("VALOR DA PARCELA")
                        cmb_Campos.Items.Add("CARTEIRA DA PARCELA")
                        cmb_Campos.Items.Add("DATA DE PAGAMENTO")

                        cmb_Campos.SelectedIndex = 0
                        cmb_Campos.Enabled = True
                    Else
                        'CAMPOS DO COMBO
                        cmb_Campos.Items.Clear()
                        cmb_Campos.Items.Add("Nenhum")
                        cmb_Campos.Items.Add("FORMA DE PAGAMENTO")
                        cmb_Campos.Items.Add("CARTEIRA DA PARCELA")
                        cmb_Campos.Items.Add("VALOR DO TÍTULO")
                        cmb_Campos.Items.Add("VALOR DA COTAÇÃO")
                        cmb_Campos.Items.Add("PORTADOR")

                        cmb_Campos.SelectedIndex = 0
                        cmb_Campos.Enabled = True
                    End If

                    'SITUACAO'
                    cmb_Situacao_Filtro.Enabled = False

                'CHEQUES RECEBIDOS'
                Case "CHEQUES RECEBIDOS"

                    ' Cheques are not split into parcels, and Carrega_Grid ignores
                    ' cmb_Mostrar_Parcelas for them, so the parcel selector and its label are
                    ' switched off.
                    Label4.Enabled = False
                    cmb_Mostrar_Parcelas.Enabled = False
                    txt_Grupo.Enabled = True
                    Label9.Enabled = True
                    btn_Grupo.Enabled = True
                    lbl_Grupo.Enabled = True

                    txt_FrPagto.Enabled = True
                    Label19.Enabled = True
                    btn_FrPagto.Enabled = True
                    lbl_FrPagto.Enabled = True

                    txt_Carteira.Enabled = True
                    Label17.Enabled = True
                    btn_Carteira.Enabled = True
                    lbl_Carteira.Enabled = True

                    txt_Moeda.Enabled = True
                    Label39.Enabled = True
                    btn_Moeda.Enabled = True
                    lbl_Moeda.Enabled = True

                    'CAMPOS DO COMBO
                    cmb_Campos.Items.Clear()
                    cmb_Campos.Items.Add("Nenhum")
                    cmb_Campos.Items.Add("DATA DE VENCIMENTO")
                    cmb_Campos.SelectedIndex = 0
                    cmb_Campos.Enabled = True

                    'SITUACAO'
                    cmb_Situacao_Filtro.Enabled = True
                    cmb_Situacao_Filtro.Items.Clear()
                    cmb_Situacao_Filtro.Items.Add("TODOS")
                    cmb_Situacao_Filtro.Items.Add("DESCONTADO")
                    cmb_Situacao_Filtro.Items.Add("ENDOSSADO")
                    cmb_Situacao_Filtro.Items.Add("LUCROS E PERDAS")
                    cmb_Situacao_Filtro.Items.Add("CARTÓRIO")
                    cmb_Situacao_Filtro.Items.Add("PROTESTADO")
                    cmb_Situacao_Filtro.Items.Add("SPC")
                    cmb_Situacao_Filtro.Items.Add("SERASA")
                    cmb_Situacao_Filtro.Items.Add("SUSTADO")
                    cmb_Situacao_Filtro.Items.Add("CANCELADO")
                    cmb_Situacao_Filtro.Items.Add("CHEQUE DEVOLVIDO")
                    cmb_Situacao_Filtro.Items.Add("BAIXADO")
                    cmb_Situacao_Filtro.Items.Add("PROCED.COBRANÇA EFETUADO")
                    cmb_Situacao_Filtro.Items.Add("LIQUIDAÇÃO DESCONTO")
                    cmb_Situacao_Filtro.Items.Add("NENHUM")
                    cmb_Situacao_Filtro.SelectedIndex = 0

                    cmb_Campos.Enabled = True

                    'CHEQUES EMITIDOS'
                Case "CHEQUES EMITIDOS"

                    ' Issued cheques turn off the group, payment form, wallet and currency
                    ' filters. Each filter's text box, label, lookup button and description label
                    ' go off together.
                    Label4.Enabled = False
                    cmb_Mostrar_Parcelas.Enabled = False

                    txt_Grupo.Enabled = False
                    Label9.Enabled = False
                    btn_Grupo.Enabled = False
                    lbl_Grupo.Enabled = False

                    txt_FrPagto.Enabled = False
                    Label19.Enabled = False
                    btn_FrPagto.Enabled = False
                    lbl_FrPagto.Enabled = False

                    txt_Carteira.Enabled = False
                    Label17.Enabled = False
                    btn_Carteira.Enabled = False
                    lbl_Carteira.Enabled = False

                    txt_Moeda.Enabled = False
                    Label39.Enabled = False
                    btn_Moeda.Enabled = False
                    lbl_Moeda.Enabled = False

                    'CAMPOS DO COMBO
                    cmb_Campos.Items.Clear()
                    cmb_Campos.Items.Add("Nenhum")
                    cmb_Campos.Items.Add("DATA DE VENCIMENTO")
                    cmb_Campos.SelectedIndex = 0
                    cmb_Campos.Enabled = True

                    'SITUACAO'
                    cmb_Situacao_Filtro.Enabled = True
                    cmb_Situacao_Filtro.Items.Clear()
                    ' Issued cheques get a shorter situation list than the received views: all,
                    ' settled and none.
                    cmb_Situacao_Filtro.Items.Add("TODOS")
                    cmb_Situacao_Filtro.Items.Add("BAIXADO")
                    cmb_Situacao_Filtro.Items.Add("NENHUM")
                    cmb_Situacao_Filtro.SelectedIndex = 0

                    cmb_Campos.Enabled = True

            End Select

            ' Emptying the dataset drops the previous view's rows, so the grid stays empty until
            ' Carrega_Grid runs for the new view.
            Ds_Pesquisa.Clear()
            dgv_Pesquisa.DataSource = Ds_Pesquisa

            If txt_Para.Enabled Then txt_Para.Focus()

        Catch ex As Exception
            ' The message passed to Trata_Erros joins the exception text with the name of the
            ' running method, found by reflection, along with the form name.
            Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name &
                  "", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the grid for the view in cmb_Exibir.Text, choosing the query and the visible columns
    ''' by view and by cmb_Mostrar_Parcelas. The result lands in Ds_Pesquisa under the table name
    ''' TMP_FINANCEIRO_MANUTENCAO and is shown through Bs_Pesquisa. Dt_Adapter stays on the form
    ''' after the call.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try
            'VERIFICANDO SE A CARTEIRA FOI INFORMADA QUANDO A MESMA FOI ASSOCIADA AO USUÁRIO
            If X_Obriga_Informar_Carteira_Manutencao_Dados Then
                Select Case cmb_Exibir.Text

                    'TÍTULOS A RECEBER'
                    Case "TÍTULOS À RECEBER",
                         "TÍTULOS À PAGAR"

                        If (Not IsNumeric(txt_Carteira.Text)) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If

                End Select
            End If

            Dim _Filtro_Campos As String

            'MONTANDO FILTRO PADRÃO
            _Filtro_Campos = "(CD_LANCAMENTO > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

            Dim _sqlstr As String

            Select Case cmb_Exibir.Text

                'TÍTULOS A RECEBER'
                Case "TÍTULOS À RECEBER",
                "TÍTULOS À PAGAR",
                "TÍTULOS A RECEBER BAIXAS",
                "TÍTULOS A PAGAR BAIXAS"

                    'SELECIONANDO TÍTULOS
                    If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                        ' Returns one row per parcel, latest due date first.
                        _sqlstr = "SELECT * FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE (" & _Filtro_Campos & ") ORDER BY DT_VENCIMENTO DESC"

                        ' Columns are looked up by name in dgv_Pesquisa, so each name must already
                        ' exist in the grid. An unknown name raises an exception that ends in the
                        ' Catch below.
                        dgv_Pesquisa.Columns("VL_PARCELA").Visible = True
                        dgv_Pesquisa.Columns("VL_SALDO").Visible = True
                        dgv_Pesquisa.Columns("DT_VENCIMENTO").Visible = True
                        dgv_Pesquisa.Columns("NR_PARCELA").Visible = True
                        dgv_Pesquisa.Columns("_VL_TITULO").Visible = False
                    Else
                        ' GROUP BY folds a title's parcels into one row. X_ATUALIZAR is aggregated,
                        ' so a title shows ticked when any of its parcels is ticked. CD_USUARIO is
                        ' grouped but not selected, since the WHERE already fixes it to one value.
                        _sqlstr = "SELECT CD_LANCAMENTO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, CAST(MAX(CAST(X_ATUALIZAR AS INT)) AS BIT) AS X_ATUALIZAR, VL_TITULO FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE (" & _Filtro_Campos & ") GROUP BY CD_LANCAMENTO, CD_USUARIO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, VL_TITULO ORDER BY CD_LANCAMENTO DESC"

                        dgv_Pesquisa.Columns("VL_PARCELA").Visible = False
                        dgv_Pesquisa.Columns("VL_SALDO").Visible = False
                        dgv_Pesquisa.Columns("DT_VENCIMENTO").Visible = False
                        dgv_Pesquisa.Columns("NR_PARCELA").Visible = False
                        dgv_Pesquisa.Columns("_VL_TITULO").Visible = True
                    End If

                    'VERIFICAR SE A COLUNA DT_PAGAMENTO É NECESSÁRIA
                    If cmb_Exibir.SelectedIndex = 4 Or cmb_Exibir.SelectedIndex = 5 Then
                        dgv_Pesquisa.Columns("_DT_PAGAMENTO").Visible = True
                    End If

                'SELECIONANDO CHEQUES EMITIDOS'
                Case "CHEQUES EMITIDOS",
                     "CHEQUES RECEBIDOS"

                    ' The query groups on every selected column, X_ATUALIZAR and DT_VENCIMENTO
                    ' included. Rows therefore merge only when all of these match, so two rows of
                    ' one CD_LANCAMENTO with different due dates or ticks stay as separate lines.
                    _sqlstr = "SELECT CD_LANCAMENTO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_DOCUMENTO, X_ATUALIZAR, VL_TITULO FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE (" & _Filtro_Campos & ") GROUP BY CD_LANCAMENTO, CD_USUARIO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, NR_DOCUMENTO, X_ATUALIZAR, VL_TITULO, DT_VENCIMENTO ORDER BY CD_LANCAMENTO DESC"

                    ' Cheques show the due date and title value, but not the parcel number, parcel
                    ' value or balance.
                    dgv_Pesquisa.Columns("VL_PARCELA").Visible = False
                    dgv_Pesquisa.Columns("VL_SALDO").Visible = False
                    dgv_Pesquisa.Columns("DT_VENCIMENTO").Visible = True
                    dgv_Pesquisa.Columns("NR_PARCELA").Visible = False
                    dgv_Pesquisa.Columns("_VL_TITULO").Visible = True
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            'INICIANDO O LOADING DO FORMULÁRIO.
            Loading_Inicia(False)

            ' Fill adds to whatever the table already holds, so the dataset is emptied first to
            ' keep old and new rows from mixing.
            Ds_Pesquisa.Clear()

            'PREENCHENDO DATATABLE
            Dt_Adapter = New OleDbDataAdapter(_sqlstr, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "TMP_FINANCEIRO_MANUTENCAO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' The DataMember is the table Fill just created, so the binding follows the name used
            ' in the Fill call.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_FINANCEIRO_MANUTENCAO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' RowCount is read after binding, so it counts the rows just loaded. When there are
            ' none, the user is asked to review the criteria instead of focus moving to the grid.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            'FINALIZANDO O LOADING DO FORMULÁRIO.
            Loading_Fim(False)

            ' Puts the binding's current position on the first row.
            Bs_Pesquisa.MoveFirst()

            _Filtro_Campos = String.Empty
            _sqlstr = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name &
              "", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the grid's X_ATUALIZAR ticks back to the table, one UPDATE per grid row, then calls
    ''' the update routine for the view. Each UPDATE matches the shape Carrega_Grid gave the grid:
    ''' by parcel in the per-parcel title view, by CD_LANCAMENTO otherwise. BAIXAS views write no
    ''' flags and go straight to AtualizarBaixasCPCR.
    ''' </summary>
    Private Sub Atualiza_Tabela_Temporaria()
        Try

            ' The method ends before any UPDATE when the grid is empty or when the current row has
            ' no numeric CD_LANCAMENTO.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value) = False Then Exit Sub

            'VERIFICANDO SE OS DADOS DA GRID FORAM ALTERADOS
            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                ' EndEdit commits a checkbox the user is still editing, so the loops below read
                ' its new value instead of the old one.
                dgv_Pesquisa.EndEdit()

                Dim _cmdBuilder As OleDbCommandBuilder
                Dim _cs As DataTable

                _cmdBuilder = New OleDbCommandBuilder(Dt_Adapter)
                _cs = Ds_Pesquisa.Tables(0).GetChanges
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela Temporária."
            ' DoEvents lets the status text repaint before the loops. Inside each loop it repaints
            ' every row's selection highlight, so the user can see which row is being written.
            Application.DoEvents()

            Select Case cmb_Exibir.Text

                'TÍTULOS A RECEBER'
                Case "TÍTULOS À RECEBER",
                     "TÍTULOS À PAGAR"

                    If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then

                        For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                            dgv_Pesquisa.Rows(i).Selected = True
                            Application.DoEvents()

                            'VERIFICANDO SE A LINHA ESTÁ MARCADA PARA ATUALIZAR OU NÃO
                            If dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value = True Then

                                ' The UPDATE is keyed by CD_LANCAMENTO, NR_PARCELA and the current
                                ' user, so only that parcel's rows for this user change.
                                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO " &
                                                "SET X_ATUALIZAR = 1 " &
                                                "WHERE CD_LANCAMENTO = " & CLng(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(dgv_Pesquisa.Rows(i).Cells("NR_PARCELA").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                            Else

                                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO " &
                                                "SET X_ATUALIZAR = 0 " &
                                                "WHERE CD_LANCAMENTO = " & CLng(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(dgv_Pesquisa.Rows(i).Cells("NR_PARCELA").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                            End If

                            dgv_Pesquisa.Rows(i).Selected = False
                            Application.DoEvents()
                        Next

                    Else

                        ' In the grouped title view each row is a whole title, so the UPDATE has
                        ' no NR_PARCELA and sets every parcel of that CD_LANCAMENTO alike. For
                        ' example, take a title with parcels 1, 2 and 3 where only parcel 2 was
                        ' ticked: the grid shows it ticked, and writing it back unchanged gives
                        ' all three parcels X_ATUALIZAR = 1.
                        For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                            dgv_Pesquisa.Rows(i).Selected = True
                            Application.DoEvents()

                            'VERIFICANDO SE A LINHA ESTÁ MARCADA PARA ATUALIZAR OU NÃO
                            If dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value = True Then

                                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO " &
                                                "SET X_ATUALIZAR = 1 " &
                                                "WHERE CD_LANCAMENTO = " & CLng(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                            Else

                                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO " &
                                                "SET X_ATUALIZAR = 0 " &
                                                "WHERE CD_LANCAMENTO = " & CLng(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                            End If

                            dgv_Pesquisa.Rows(i).Selected = False
                            Application.DoEvents()
                        Next
                    End If

                    ' Called once, after the flags of every grid row have been written.
                    Update_Titulos()

                'CHEQUES EMITIDOS'
                Case "CHEQUES EMITIDOS",
                     "CHEQUES RECEBIDOS"

                    ' Cheque rows are keyed by CD_LANCAMENTO only. If the grid holds several rows
                    ' of one launch, the tick of the last of them in grid order is what all of
                    ' them end up with.
                    For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        dgv_Pesquisa.Rows(i).Selected = True
                        Application.DoEvents()

                        'VERIFICANDO SE A LINHA ESTÁ MARCADA PARA ATUALIZAR OU NÃO
                        If dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value = True Then

                            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO " &
                                            "SET X_ATUALIZAR = 1 " &
                                            "WHERE CD_LANCAMENTO = " & CLng(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                        Else

                            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO " &
                                            "SET X_ATUALIZAR = 0 " &
                                            "WHERE CD_LANCAMENTO = " & CLng(dgv_Pesquisa.Rows(i).Cells("CD_LANCAMENTO").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                        End If

                        dgv_Pesquisa.Rows(i).Selected = False
                        Application.DoEvents()
                    Next

                    Update_Cheques()

                'TÍTULOS A RECEBER BAIXAS'
                Case "TÍTULOS A RECEBER BAIXAS",
                     "TÍTULOS A PAGAR BAIXAS"

                    ' For these views, no flags are written before this call.
                    AtualizarBaixasCPCR()

            End Select

            ' Focus returns to the grid after the update routine has run.
            dgv_Pesquisa.Focus()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name &
                        "", Me.Name, Nothing)
        End Try
    End Sub

End Class
