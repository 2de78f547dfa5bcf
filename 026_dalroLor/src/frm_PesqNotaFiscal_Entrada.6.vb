' Event handlers for a search window over incoming purchase invoices, with a header grid, an item
' grid and installment grids. On Load, the form reads purchase settings and decimal places, then
' uses the calling form (frm_Nome) and its document type to choose the column layout and whether
' X_Devolucao (return mode) is on. On Shown, it restores the saved search field and method. Enter,
' clicks and tab changes then run searches that fill the item or installment grids, choosing the
' item query by X_Devolucao and, on some paths, X_Pesquisou. Double-click, Enter or the
' multi-select button hand the chosen rows to Selecionar.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Usuarios

Partial Public Class frm_PesqNotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub frm_PesqEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Alinha_Header()

            ' The CFOP filter is reset on every load so that the later call to Get_CFOP_Devolucao,
            ' which receives it, does not start from a value left by an earlier opening.
            Filtro_CFOP_Dados_Automatico = ""

            ' When the caller is frm_NotaFiscal_Entrada, both grids keep their current data
            ' source; any other caller starts with empty grids.
            If frm_Nome <> "frm_NotaFiscal_Entrada" Then
                dgv_Pesquisa.DataSource = Nothing
                dgv_Pesquisa_Itens.DataSource = Nothing
            End If

            Dim Ds As DataSet = New DataSet
            Ds = Get_Configuracoes_Compras()

            ' Only the first row of the first returned table is read; with no tables or no rows,
            ' X_Validar_Saldo_Importacao and Nr_Ordem_Itens keep whatever values they held before.
            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then
                    X_Validar_Saldo_Importacao = Ds.Tables(0).Rows(0)("X_VALIDAR_SALDO_IMPORTACAO_NF_ENTRADA_PARCIAL").ToString()
                    Nr_Ordem_Itens = Ds.Tables(0).Rows(0)("NR_ORDENACAO_ITEM_NF_COMPRA").ToString()
                End If
            End If

            ' Both decimal-place settings come from the current branch's row in
            ' TBL_EMPRESAS_FILIAIS, each through its own query, with 0 passed as the second
            ' argument.
            nrDecimaisQtdEntrada = Funcoes.retornarValorConsulta(Of Int32)($"SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Variaveis.Codigo_Filial}", 0, False)
            nrDecimaisVlUnitarioEntrada = Funcoes.retornarValorConsulta(Of Int32)($"SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Variaveis.Codigo_Filial}", 0, False)

            Select Case frm_Nome
                Case "frm_Outras_Notas_Importar_Dados_Automaticos"
                    st_Pesquisa.Text = "Aguarde... Verificando Tipo de Devolução."
                    Application.DoEvents()

                    ' The type document text is converted to Int64 with the invariant culture
                    ' before it is put in the filter, so non-numeric text throws here and the
                    ' Catch block skips everything that follows, including the repository
                    ' creation.
                    Dim SQL_Complemento As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "CD_TIPO_DEVOLUCAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Convert.ToInt64(frm_Outras_Notas.txt_TipoDoc.Text).ToString(System.Globalization.CultureInfo.InvariantCulture), "", "")

                    ' Code 3 turns on return mode, shows the header import flag, hides the three
                    ' quantity columns of the item grid and hides btn_Nenhum. Codes 2, 4 and 6
                    ' show the flag and btn_Nenhum but leave the item columns alone. Any other
                    ' code changes neither X_Devolucao nor the columns.
                    Select Case SQL_Complemento
                        Case 3
                            ' Devolução de Compra
                            X_Devolucao = True
                            dgv_Pesquisa.Columns("X_IMPORTAR_NF").Visible = True
                            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                            btn_Nenhum.Visible = False
                        Case 2, 4, 6
                            ' Transferência ENTRE Unidade - ENTRADA Saída de Produto ou Consignação
                            ' Ressarcimento de ICMS Substituição Tributária
                            X_Devolucao = True
                            dgv_Pesquisa.Columns("X_IMPORTAR_NF").Visible = True
                            btn_Nenhum.Visible = True
                    End Select
                Case "frm_Importar_Lancamentos"
                    ' The type-based layout applies only when the caller's window caption matches
                    ' this exact text; any other caption falls through to the default layout.
                    If frm_Importar_Lancamentos.Text = "Importar Lançamentos para Emissão de Outras Notas" Then
                        ' TIPOS PONTUAIS
                        If IsNumeric(frm_Importar_Lancamentos.txt_TipoDoc.Text) Then
                            st_Pesquisa.Text = "Aguarde... Verificando Tipo de Devolução."
                            Application.DoEvents()

                            Dim SQL_Complemento As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "CD_TIPO_DEVOLUCAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & frm_Importar_Lancamentos.txt_TipoDoc.Text, "", "")

                            ' Codes 3 and 4 show the balance and invoiced quantities but keep the
                            ' import quantity hidden. In this branch, unlike the Outras Notas
                            ' branch, btn_Nenhum is hidden in every case.
                            Select Case SQL_Complemento
                                Case 3, 4
                                    ' Devolução de Compra
                                    X_Devolucao = True
                                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = True
                                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = True
                                Case Else
                                    X_Devolucao = False
                                    ' Padrão
                                    dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").Visible = True
                                    dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").Visible = True
                                    dgv_Pesquisa_Itens.Columns("X_IMPORTAR").Visible = False
                                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                            End Select
                        Else
                            ' With no numeric document type, the user is warned but the load
                            ' continues with the default layout and return mode off.
                            MsgBox("TIPO DE DOCUMENTO NÃO INFORMADO PARA IMPORTAÇÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            X_Devolucao = False
                            ' Padrão
                            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").Visible = True
                            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").Visible = True
                            dgv_Pesquisa_Itens.Columns("X_IMPORTAR").Visible = False
                            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                        End If

                        btn_Nenhum.Visible = False
                    Else
                        X_Devolucao = False
                        ' Padrão
                        dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").Visible = True
                        dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").Visible = True
                        dgv_Pesquisa_Itens.Columns("X_IMPORTAR").Visible = False
                        dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                        dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                        dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                        btn_Nenhum.Visible = False
                    End If
                Case Else
                    X_Devolucao = False
                    ' Padrão
                    dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").Visible = True
                    dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").Visible = True
                    dgv_Pesquisa_Itens.Columns("X_IMPORTAR").Visible = False
                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                    dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                    btn_Nenhum.Visible = False
            End Select

            ' In return mode the type document is read from frm_Importar_Lancamentos only when
            ' that is the caller; every other caller reads it from frm_Outras_Notas, the only
            ' other form that can set X_Devolucao in this method.
            If X_Devolucao Then
                Get_CFOP_Devolucao(Me, If(frm_Nome = "frm_Importar_Lancamentos", frm_Importar_Lancamentos.txt_TipoDoc.Text, frm_Outras_Notas.txt_TipoDoc.Text), Filtro_CFOP_Dados_Automatico)
            End If

            ' The user repository is created as the last step of a successful load, so any
            ' exception raised earlier in Load leaves it unset.
            _usuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            ' Indexes 0 to 4, 12 and 13 run the key through Numeros, using its character code;
            ' every other index runs it through Letras. The typed character is replaced by the
            ' returned one.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 1, 2, 3, 4, 12, 13
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing the method repeats the search only when there is text to search for, so
            ' changing it on an empty box does nothing.
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' Indexes 0 to 3 and 12 disable the method combo. Indexes 4 and 13 are filtered to
            ' digits in KeyPress but still allow a method choice.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 1, 2, 3, 12
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            ' The text is cleared because text typed for one field may not suit the filter of the
            ' newly chosen one.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Try
            Call SemFocus(Me, txt_Texto, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqNotaFiscal_Entrada_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Pesquisa_Itens)

            ' frm_Chamou is filled only when empty, so a value set earlier wins over frm_Nome.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Setting this index raises cmb_Campos_SelectedIndexChanged when the index actually
            ' changes, which clears txt_Texto. The next line can then raise
            ' cmb_Metodo_SelectedIndexChanged, which finds the box empty and does not search, so
            ' opening the form runs no search on its own.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)

            ' Callers frm_NotaFiscal_Entrada and frm_Custos_Desdobramentos need no extra step. For
            ' automatic-data imports, this user's rows in TMP_DEVOLUCOES_AUTOMATICAS are deleted
            ' before any new selection is made.
            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada", "frm_Custos_Desdobramentos"
                Case "frm_Outras_Notas_Importar_Dados_Automaticos"
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE CD_USUARIO = " & Codigo_Usuario)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Rather than calling Pesquisar directly, the button sends the key configured as
            ' Cd_Pesquisar, wrapped in braces as SendKeys expects, so a click behaves like
            ' pressing that shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            Call Selecionar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        ' Unlike the other handlers, this one has no Try block, so an exception from Selecionar is
        ' not passed to Trata_Erros here.
        Call Selecionar()
    End Sub
    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        ' On the Produtos tab, key navigation loads items only after a search has run
        ' (X_Pesquisou), and the query depends on return mode. The Parcelas tab loads installments
        ' without that check.
        If dgv_Pesquisa.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Produtos"
                    If X_Devolucao Then
                        If X_Pesquisou Then
                            Call Pesquisar_Itens_Devolucao(False)
                        End If
                    Else
                        If X_Pesquisou Then
                            Call Pesquisar_Itens()
                        End If
                    End If
                Case "Parcelas"
                    Call Pesquisar_Parcelas()
            End Select
        End If
    End Sub
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        If dgv_Pesquisa.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Produtos"
                    ' A mouse click loads items without checking X_Pesquisou, unlike the KeyUp and
                    ' tab handlers.
                    If X_Devolucao Then
                        Call Pesquisar_Itens_Devolucao(False)
                    Else
                        Call Pesquisar_Itens()
                    End If
                Case "Parcelas"
                    Call Pesquisar_Parcelas()
            End Select
        End If
    End Sub
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "SEL_COMPRAS_NOTAFISCAL_ENTRADA")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            ' Only the status column drives the colour, and it paints the whole row. Status 2 and
            ' 4 get their own colours, while other values leave the row style as it was.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" Then
                If Not e.Value Is Nothing Then
                    Select Case e.Value.ToString()
                        Case "2"
                            ' CADASTRO
                            dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                        Case "4"
                            ' CANCELADO
                            dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                    End Select
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        ' Switching tabs reloads the detail grid for the current header row, using the same rules
        ' as key navigation on the header grid.
        If dgv_Pesquisa.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Produtos"
                    If X_Devolucao Then
                        If X_Pesquisou Then
                            Call Pesquisar_Itens_Devolucao(False)
                        End If
                    Else
                        If X_Pesquisou Then
                            Call Pesquisar_Itens()
                        End If
                    End If
                Case "Parcelas"
                    Call Pesquisar_Parcelas()
            End Select
        End If
    End Sub
    Private Sub dgv_Pesquisa_Parcela_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa_Parcela.Click
        ' Paid-off details for an installment are loaded only while the Parcelas tab is selected,
        ' even though this grid raised the event.
        If dgv_Pesquisa_Parcela.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Call Pesquisar_Baixa_Parcelas()
            End Select
        End If
    End Sub
    Private Sub dgv_Pesquisa_Parcela_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa_Parcela.KeyUp
        If dgv_Pesquisa_Parcela.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Call Pesquisar_Baixa_Parcelas()
            End Select
        End If
    End Sub
    Private Sub dgv_Pesquisa_Itens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa_Itens.CellContentClick
        Try
            ' Any click on item cell content refreshes the partial return state for the current
            ' header row's CD_ENTRADA. With no current row, the resulting exception is reported
            ' through Trata_Erros.
            Call Atualizar_Item_Devolucao_Parcial(dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Produtos."
            Application.DoEvents()

            Loading_Inicia(False)

            ' Every item row's import flag is set to 0, unticking all products. The loop runs over
            ' the grid rows as displayed, between Loading_Inicia and Loading_Fim.
            For Linha As Integer = 0 To dgv_Pesquisa_Itens.RowCount - 1
                dgv_Pesquisa_Itens.Rows(Linha).Cells("X_IMPORTAR").Value = 0
            Next

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
