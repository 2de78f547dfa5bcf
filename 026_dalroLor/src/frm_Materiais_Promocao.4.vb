' Backs the promotional-price maintenance form for products. Load reads permissions, system
' settings and the unit-price decimal count for the current branch, then starts a blank record.
' Shown either opens a record requested by another screen or loads the grid from the
' SEL_MATERIAIS_PROMOCAO view and formats the inputs. Toolbar buttons send the configured shortcut
' key, so every action runs through the KeyDown dispatcher. Closing prompts to save while a record
' is being edited, and then releases the ADO recordsets.
Imports Ninject

Partial Public Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats a unit price with thousands grouping and exactly _numeroCasasDecimaisValorUnitario
    ''' decimals, using the current culture's separators. For example, with 3 decimals, 1234.5
    ''' becomes 1,234.500 in an invariant-style culture. Any count outside 1 to 7, including the 0
    ''' that Load stores when the branch is not found, falls back to two decimals.
    ''' </summary>
    Private Function ObterQuantidadeCasasDecimaisValorUnitario(valor As Double) As String
        Try
            Select Case _numeroCasasDecimaisValorUnitario
                Case 1
                    Return Format(valor, "#,#0.0")
                Case 2
                    Return Format(valor, "#,##0.00")
                Case 3
                    Return Format(valor, "#,###0.000")
                Case 4
                    Return Format(valor, "#,####0.0000")
                Case 5
                    Return Format(valor, "#,#####0.00000")
                Case 6
                    Return Format(valor, "#,######0.000000")
                Case 7
                    Return Format(valor, "#,#######0.0000000")
                Case Else
                    Return Format(valor, "#,##0.00")
            End Select
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Replaces non-numeric text in the price, discount, sale value and minimum quantity fields
    ''' with 0 before formatting, so the CDbl conversions below cannot fail on blank input.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            '
            If Not IsNumeric(txt_VlPromocao.Text) Then
                txt_VlPromocao.Text = 0
            End If
            If Not IsNumeric(txt_PrMaximoDesconto_Produto_Promocao.Text) Then
                txt_PrMaximoDesconto_Produto_Promocao.Text = 0
            End If
            If Not IsNumeric(txt_PrDesconto.Text) Then
                txt_PrDesconto.Text = 0
            End If
            If Not IsNumeric(lbl_VlVenda.Text) Then
                lbl_VlVenda.Text = 0
            End If
            If Not IsNumeric(txtQuantidadeMinima.Text) Then
                txtQuantidadeMinima.Text = 0
            End If
            ' Pr_Desconto is only reset to 0 here and is not reformatted by this method.
            If Not IsNumeric(Pr_Desconto) Then
                Pr_Desconto = 0
            End If

            ' The promotional price follows the branch's unit-price decimals, while the other
            ' fields use the "Standard" format (grouped, two decimals). For example, "12,5" in a
            ' pt-BR culture becomes "12,50".
            txt_VlPromocao.Text = ObterQuantidadeCasasDecimaisValorUnitario(txt_VlPromocao.Text)
            txt_PrMaximoDesconto_Produto_Promocao.Text = Format(CDbl(txt_PrMaximoDesconto_Produto_Promocao.Text), "Standard")
            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "Standard")
            lbl_VlVenda.Text = Format(CDbl(lbl_VlVenda.Text), "Standard")
            txtQuantidadeMinima.Text = Format(CDbl(txtQuantidadeMinima.Text), "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a WHERE clause from the filter fields, queries SEL_MATERIAIS_PROMOCAO ordered by
    ''' start date, binds the result to dgv_Detalhamento and tries to reselect the row at
    ''' Linha_Atual. With X_Pesquisar False it returns at once and leaves the grid and error icons
    ''' untouched. With ajustarDataPesquisa True the period comes from the adjustment date fields
    ''' instead of the main ones.
    ''' </summary>
    Private Sub Carrega_Grid_Itens(Optional X_Pesquisar As Boolean = True, Optional ajustarDataPesquisa As Boolean = False)
        Dim X_Gerenciais_Periodo_Inicio As String = txt_DtInicio.Text
        Dim X_Gerenciais_Periodo_Fim As String = txt_DtFim.Text
        Try
            If X_Pesquisar = False Then
                Exit Sub
            End If
            '
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrMaximoDesconto_Produto_Promocao, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao, "", ErrorIconAlignment.MiddleLeft)

            If ajustarDataPesquisa Then
                X_Gerenciais_Periodo_Inicio = txtDataInicioAjuste.Text
                X_Gerenciais_Periodo_Fim = txtDataFimAjuste.Text
            End If

            Dim by_Pesquisa As New Text.StringBuilder
            ' Base filter applied to every search: positive material code, and rows that are
            ' either global (null company or branch) or belong to the logged-in company and
            ' branch.
            by_Pesquisa.Append(String.Format(" (CD_MATERIAL > 0) AND (CD_EMPRESA IS NULL OR CD_EMPRESA = {0}) AND (CD_FILIAL IS NULL OR CD_FILIAL = {1})", Codigo_Empresa, Codigo_Filial))
            '
            If btn_Mostrar_Todos.Checked = True Then
            Else
                ' When "show all" is checked, only the base filter applies. Otherwise each filter
                ' is added only when its field holds a valid date or number, so blank fields widen
                ' the search. Dates are reformatted as yyyy-MM-dd before being embedded.
                by_Pesquisa.Append(If(IsDate(X_Gerenciais_Periodo_Inicio), String.Format(" AND (DT_INICIO >= CONVERT(DATETIME, '{0}', 102))",
                                                                               Format(CDate(X_Gerenciais_Periodo_Inicio), "yyyy-MM-dd")), ""))
                by_Pesquisa.Append(If(IsDate(X_Gerenciais_Periodo_Fim), String.Format(" AND (DT_FIM <= CONVERT(DATETIME, '{0}', 102))",
                                                                               Format(CDate(X_Gerenciais_Periodo_Fim), "yyyy-MM-dd")), ""))
                ' CD_EMPRESA
                by_Pesquisa.Append(If(IsNumeric(txt_Filial.Text), String.Format(" AND (CD_EMPRESA = {0}) AND (CD_FILIAL = {1})",
                                                                                 Codigo_Empresa, txt_Filial.Text), ""))

                by_Pesquisa.Append(If(IsNumeric(txt_Produto.Text), String.Format(" AND (CD_MATERIAL = {0})", txt_Produto.Text), ""))
                ' Single quotes in the name are doubled so the text stays inside the SQL literal
                ' of the LIKE pattern.
                by_Pesquisa.Append(If(Trim(txt_Nome_Produto.Text) <> "", String.Format(" AND (DS_MATERIAL Like '%{0}%')", txt_Nome_Produto.Text.Replace("'", "''")), ""))
                by_Pesquisa.Append(If(IsNumeric(txt_SubGrupo.Text), String.Format(" AND (CD_SUBGRUPO = {0})", txt_SubGrupo.Text), ""))
                by_Pesquisa.Append(If(IsNumeric(txt_FrPagto.Text), String.Format(" AND (CD_FORMA_PAGAMENTO = {0})", txt_FrPagto.Text), ""))
                by_Pesquisa.Append(If(IsNumeric(txt_Promocao.Text), String.Format(" AND (CD_NOME_PROMOCAO = {0})", txt_Promocao.Text), ""))
            End If
            Dim dt As New DataSet
            Dim bs As New BindingSource
            Dim dc_Sql As String = String.Format("SELECT * FROM DBO.SEL_MATERIAIS_PROMOCAO WHERE {0} ORDER BY DT_INICIO", by_Pesquisa.ToString)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia()
            ' Fills the DataSet table named SEL_MATERIAIS_PROMOCAO. The BindingSource's DataMember
            ' must use that same table name.
            Set_Data_Pesquisa(dc_Sql, dt, "SEL_MATERIAIS_PROMOCAO")
            bs.DataSource = dt
            bs.DataMember = dt.Tables("SEL_MATERIAIS_PROMOCAO").TableName
            '
            dgv_Detalhamento.DataSource = bs
            If dgv_Detalhamento.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Reselects the previously current row. With a single row, row 0 is used.
                ' Otherwise Linha_Atual is used when it is still inside the result. For example,
                ' Linha_Atual = 5 with only 3 rows falls back to row 0. Linha_Atual = 0 leaves the
                ' default selection.
                If Linha_Atual > 0 Then
                    If dgv_Detalhamento.RowCount = 1 Then
                        dgv_Detalhamento.Rows(0).Selected = True
                    Else
                        If dgv_Detalhamento.RowCount > Linha_Atual Then
                            dgv_Detalhamento.Rows(0).Selected = False
                            dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                        Else
                            dgv_Detalhamento.Rows(0).Selected = True
                        End If
                    End If
                End If
            End If
            Loading_Fim()
            Dim Conta_Selecionadas As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs before the first grid load in Shown, so these named columns must already be defined on
    ''' the grid. A missing column raises an exception that is reported through Trata_Erros. Turning
    ''' off AutoGenerateColumns makes later bindings use only the defined columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("DT_INICIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_FIM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_PROMOCIONAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns("PR_MAXIMO_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes each ADO recordset only if it is open (State 1, adStateOpen), then drops the
    ''' reference and lets Libera_Form release the form.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_Promocao_Itens.State = 1 Then TbMateriais_Promocao_Itens.Close()
            TbMateriais_Promocao_Itens = Nothing
            If TbMateriais_Promocao_Total.State = 1 Then TbMateriais_Promocao_Total.Close()
            TbMateriais_Promocao_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Procedures.Libera_Form(Me)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Maps each configured shortcut key (Cd_*) to its action, but only when Shift is not held.
    ''' Each branch exits after running its action, so one key press triggers at most one action.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Call Novo(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before opening the search, a user with edit rights who is mid-edit on an
                ' existing record (edit button disabled, CD_ID found) is offered a save. Declining
                ' clears the error icons so the search can proceed.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_ID.Text, "TBL_MATERIAIS_PROMOCAO", "CD_ID") Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any error icon still shown, for example after a failed save, cancels the search.
                ' Setting frm_Nome identifies this form as the caller of the search window.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                Variaveis.frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqMateriais_Promocao, "frm_Materiais_Promocao")
                Call Localizar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_PROMOCAO", "SEL_MATERIAIS_PROMOCAO")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab is given every key press on the form.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO" and a code to find,
    ''' only that record is located. Header alignment, grid load, formatting and maximizing are
    ''' skipped on that path.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            ' The system setting read in Load decides whether the grid is filled on open. Passing
            ' False keeps the grid empty until the user searches.
            If X_Mostrar_Todos_Produtos_Promocao Then
                Call Carrega_Grid_Itens()
            Else
                Call Carrega_Grid_Itens(False)
            End If
            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Load order matters: permissions must be in TbPermissoes before KeyDown or FormClosing read
    ''' X_ALTERAR, and the recordsets need the connection and client cursor before any record is
    ''' opened.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Procedures.Cria_TxtFoco(Me)
            '
            TbMateriais_Promocao_Itens.ActiveConnection = CnBanco
            TbMateriais_Promocao_Itens.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '
            TbMateriais_Promocao_Total.ActiveConnection = CnBanco
            TbMateriais_Promocao_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '
            Dim Dt_Configuracoes As New DataSet
            Dt_Configuracoes = Get_Configuracoes_Padrao_Sistema()
            ' Settings are read only when the configuration query returns a row. Otherwise the
            ' flags keep their prior values. CBool on the text of each column fails for values
            ' that are not boolean text, and that failure is caught below.
            If Dt_Configuracoes.Tables.Count > 0 Then
                If Dt_Configuracoes.Tables(0).Rows.Count > 0 Then
                    X_Mostrar_Todos_Produtos_Promocao = CBool(Dt_Configuracoes.Tables(0).Rows(0).Item("X_MOSTRAR_TODOS_PRODUTOS_PROMOCAO").ToString)
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(Dt_Configuracoes.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString)
                    X_Validar_Filial_Promocao = CBool(Dt_Configuracoes.Tables(0).Rows(0).Item("X_VALIDAR_FILIAL_PRODUTO_PROMOCAO").ToString)
                    validarFiliaisCarteiraPagamento = CBool(Dt_Configuracoes.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL"))
                End If
            End If
            ' Keeps the "show all" toggle consistent with the setting, so Carrega_Grid_Itens skips
            ' the optional filters when it is on.
            If X_Mostrar_Todos_Produtos_Promocao Then
                Me.btn_Mostrar_Todos.Checked = True
            End If
            ' The database context is resolved from the IoC kernel and used for the branch lookup
            ' that follows.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

            ' Takes the unit-price decimal count from the current branch. If no branch matches,
            ' the null-conditional yields Nothing and the If falls back to 0, which
            ' ObterQuantidadeCasasDecimaisValorUnitario treats as two decimals.
            _numeroCasasDecimaisValorUnitario = If(_contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Filial)(Function(x) x.Codigo = Variaveis.Codigo_Filial).FirstOrDefault?.CasasDecimaisValorUnitario, 0)

            ' Starts the form on a blank record once all settings are loaded.
            Call Novo(0)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with edit rights get the unsaved-record prompt, and only while the edit button is
    ''' disabled. Cancel is the default button and keeps the form open. Yes saves first. No clears
    ''' the error icons, and disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                    End Select
                End If
                ' Whatever was chosen, error icons still present (for example from a failed save)
                ' keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends the key bound to its action, so the button and the keyboard
    ''' shortcut run the same code in KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The help key has no branch in this KeyDown handler.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
