' Lookup dialog that lists service orders which have maneuver items but no voyage-log entry yet,
' lets the user filter them, and returns the chosen order codes to whoever opened it. Pesquisar
' builds the SQL from several sources: the combo-driven main filter, an optional date range, the
' branch list in txtFilial, and any extra filter boxes added by clicking column headers while
' btnFiltroMultiplo is checked. The result is bound through one BindingSource to both the grid and
' the navigator. Selecionar joins the first-column values of the selected rows with ";" into
' codigoSelecionados, sets SelecionouRegistroPesquisa and closes. The caller reads both after
' ShowDialog returns, the same pattern btnFiliais_Click uses with frmPesquisaPadraoPraticagem.
Imports Mivorio.Empresarial.Bibliotecas

Public Class frmPraticagemManutencaoApontamentoViagensConsultaOrdem

    ''' <summary>
    ''' Indexed by cmb_Campos.SelectedIndex in Pesquisar. Index 0 is compared numerically, index 1
    ''' (maneuver count) goes through HAVING instead of this array, and 2 and 3 are text columns
    ''' searched with LIKE. CD_ORDEM is table-qualified because several joined tables carry it.
    ''' </summary>
    Private camposPesquisa() As String = {"TBL_ORDEM_SERVICO.CD_ORDEM", "QTD_MANOBRAS", "DS_ENTIDADE", "TBL_ORDEM_SERVICO.DS_OBS"}
    ''' <summary>
    ''' Filled by Selecionar with codes separated by ";" and read by the caller after the dialog
    ''' closes; Selecionar appends to it rather than resetting it.
    ''' </summary>
    Public codigoSelecionados As String

    Public Sub New()
        InitializeComponent()
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        ' KeyPreview lets the form's KeyDown and KeyPress handlers see keys first, so shortcuts
        ' and Escape work whichever control has focus.
        Me.KeyPreview = True

        Dim tabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
        ' A failure to reorder tabs is reported through Trata_Erros and does not stop the form
        ' from opening.
        Try
            tabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frmPraticagemManutencaoApontamentoViagensConsultaOrdem_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemManutencaoApontamentoViagensConsultaOrdem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Escape closes the dialog without a selection; every other key is handed to Enter_Tab.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.Close()
        Else
            Enter_Tab(Me, e)
        End If
    End Sub

    Private Sub frmPraticagemManutencaoApontamentoViagensConsultaOrdem_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Loading runs once the form is visible; the constructor only sets window behaviour.
        CarregarFormulario()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Informacao()
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Selecionar()
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnFiltroMultiplo_Click(sender As Object, e As EventArgs) Handles btnFiltroMultiplo.Click
        ' Checked is toggled by hand here. While checked, header clicks add filter boxes, and
        ' unchecking removes all of them.
        Me.btnFiltroMultiplo.Checked = Not btnFiltroMultiplo.Checked
        If Me.btnFiltroMultiplo.Checked = False Then
            LimparFiltroMultiplos()
        End If
    End Sub

    Private Sub btnFiliais_Click(sender As Object, e As EventArgs) Handles btnFiliais.Click
        Dim parametros As New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Filiais"
        parametros.AdicionarColunaGrid("Código", "CD_FILIAL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_FILIAL", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "SEL_EMPRESAS_FILIAIS_PESQUISA"
        parametros.sqlPesquisa = "select CD_FILIAL, DS_FILIAL FROM SEL_EMPRESAS_FILIAIS_PESQUISA"
        ' Multi-selection makes the lookup return codes joined by ";", which Pesquisar turns into
        ' the IN list, e.g. "1;3" becomes IN (1,3).
        parametros.habilitaMultSelecao = True

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        pesquisa.ShowDialog()

        ' The branch filter is only overwritten when the lookup reports a selection; closing it
        ' without one keeps the previous value.
        If Variaveis.SelecionouRegistroPesquisa Then
            txtFilial.Text = pesquisa.codigoSelecionados
        End If
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        ' The method choice (prefix or contains) only applies to the text columns at indexes 2 and
        ' 3; index 0 uses equality and index 1 uses HAVING.
        cmb_Metodo.Enabled = (cmb_Campos.SelectedIndex > 1)
        txt_Texto.Text = ""
        txt_Texto.Focus()
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        ' Changing the method re-runs the search at once, but only when there is text to match.
        If Not String.IsNullOrEmpty(txt_Texto.Text.Trim()) Then
            Pesquisar()
        End If
    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        ComFocus(Me, txt_Texto, "", 0)
        sta_Info.Text = cmb_Campos.Text
    End Sub

    Private Sub CamposPesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        ' Enter searches only from the last box in tab order. AdicionarCampoFiltro numbers each
        ' new box txt_Texto.TabIndex plus the TextBox count before adding it, so the last one
        ' equals txt_Texto.TabIndex + count - 1. For example, with txt_Texto at 5 and three boxes
        ' in the panel, only the box with TabIndex 7 triggers the search.
        If e.KeyCode = Keys.Return And sender.TabIndex = txt_Texto.TabIndex + pnlPesquisa.Controls.OfType(Of TextBox).Count() - 1 Then
            ' Pending validation errors block the search, and Seta_Foco_Erro sends focus to the
            ' error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Else
                Pesquisar()
            End If
        End If
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        ' Text columns go through Letras; the order code and maneuver count at indexes 0 and 1
        ' accept only what Numeros lets through.
        If cmb_Campos.SelectedIndex > 1 Then
            e.KeyChar = Letras(e.KeyChar, False)
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub CampoNumericos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataInicio.KeyPress, txtDataFim.KeyPress
        ' Date boxes accept only what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposData_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtDataInicio.Validating, txtDataFim.Validating
        ' An empty date is allowed and just has its error icon cleared. An invalid non-empty date
        ' cancels Validating, which keeps focus in the box.
        If Not String.IsNullOrEmpty(sender.Text.Trim()) Then
            e.Cancel = Not ValidarDataTextBox(sender, False)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, sender, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        If e.KeyCode = Keys.Return Then
            Selecionar()
        End If
    End Sub

    Private Sub dgv_Pesquisa_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.ColumnHeaderMouseClick
        ' A filter box is only added for a column not already filtered. VerificarExisteCampoFiltro
        ' also rejects the maneuver count.
        If btnFiltroMultiplo.Checked And Not VerificarExisteCampoFiltro(dgv_Pesquisa.Columns(e.ColumnIndex).DataPropertyName) Then
            AdicionarCampoFiltro(dgv_Pesquisa.Columns(e.ColumnIndex))
        End If
    End Sub


#Region "Métodos"
    Private Sub CarregarFormulario()
        Try
            CarregarIconeBotoes()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)

            ConfigurarGrid()

            ' Gives the mandatory IN clause in Pesquisar a branch value before the first search.
            txtFilial.Text = Codigo_Filial
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub CarregarIconeBotoes()
        Nav_Bar.ImageList = frm_Principal.img_Menus
        btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnFiltroMultiplo.Image = frm_Principal.img_Menus.Images(132)
    End Sub

    Private Sub ConfigurarGrid()
        ' Columns come only from the grid's own definitions; their DataPropertyName becomes the
        ' filter box Tag and SQL column in AdicionarCampoFiltro.
        dgv_Pesquisa.AutoGenerateColumns = False
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shift is a Boolean, so comparing it with Nothing means False: shortcuts fire only when
        ' Shift is not held.
        If Shift = Nothing Then
            Select Case KeyCode
                Case Cd_InfoTab
                    Informacao()
                Case Cd_Pesquisar
                    Pesquisar()
                Case Cd_Sair
                    Close()
            End Select
        End If
    End Sub

    Private Sub Informacao()
        ' Passes the maneuvers table name to the shared Informacao_Tabelas helper.
        Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "")
    End Sub

    Private Sub Pesquisar()
        Try
            Dim selectSql As New Text.StringBuilder
            Dim whereSql As New Text.StringBuilder

            ' QTD_MANOBRAS counts maneuver items per order, which is why every other selected
            ' column appears in the GROUP BY below.
            selectSql.Append(" SELECT TBL_ORDEM_SERVICO.CD_ORDEM, DT_EMISSAO, COUNT(CD_ITEM) as QTD_MANOBRAS, DS_ENTIDADE, TBL_ORDEM_SERVICO.DS_OBS")
            selectSql.Append(" FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS")
            selectSql.Append(" JOIN TBL_ORDEM_SERVICO on TBL_ORDEM_SERVICO.CD_ORDEM = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ORDEM")
            selectSql.Append(" JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_ORDEM_SERVICO.CD_CLIENTE")
            ' The left join plus the IS NULL test below keeps only orders that have no voyage-log
            ' row yet.
            selectSql.Append(" LEFT OUTER JOIN TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS on TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.CD_ORDEM = TBL_ORDEM_SERVICO.CD_ORDEM ")

            ' Each clause appended ends in "and", and the branch IN clause is always appended
            ' last, so the WHERE never ends on a dangling AND.
            whereSql.Append(" WHERE TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.CD_ORDEM is null AND ")

            ' More than the two baseline controls means header-click filter boxes exist;
            ' LimparFiltroMultiplos keeps exactly those two.
            If pnlPesquisa.Controls.Count > 2 Then
                For Each campo As TextBox In pnlPesquisa.Controls.OfType(Of TextBox)
                    If Not campo.Tag = "" And Not campo.Tag = Nothing And campo.Text <> "" Then
                        ' CD_ORDEM exists in several joined tables, so it must be table-qualified;
                        ' other tags are compared as quoted, escaped text.
                        If campo.Tag = "CD_ORDEM" Then
                            whereSql.Append($"TBL_ORDEM_SERVICO.CD_ORDEM = {ValorNumericoSql(campo.Text)} and ")
                        Else
                            whereSql.Append($"{campo.Tag} =  '{EscaparTextoSql(campo.Text)}' and ")
                        End If
                    End If
                Next
            End If

            If txtDataInicio.Text <> "" Then
                whereSql.Append($" DT_EMISSAO >= '{EscaparTextoSql(txtDataInicio.Text)}' And ")
            End If

            If txtDataFim.Text <> "" Then
                whereSql.Append($" DT_EMISSAO <= '{EscaparTextoSql(txtDataFim.Text)}' And ")
            End If

            ' Index 1 (maneuver count) is skipped here because it is an aggregate, handled by
            ' HAVING after GROUP BY.
            If (Not String.IsNullOrEmpty(txt_Texto.Text.Trim()) And cmb_Campos.SelectedIndex <> 1) Then
                If cmb_Metodo.Enabled Then
                    ' Method index 0 is a prefix match and any other index a contains match: for
                    ' "ABC" this gives 'ABC%' versus '%ABC%'.
                    whereSql.Append($" ({camposPesquisa(cmb_Campos.SelectedIndex)}  LIKE '{IIf(cmb_Metodo.SelectedIndex = 0, "", "%")}{EscaparTextoSql(txt_Texto.Text)}%') and ")
                Else
                    whereSql.Append($" ({camposPesquisa(cmb_Campos.SelectedIndex)} = {ValorNumericoSql(txt_Texto.Text)}) and ")
                End If
            End If

            ' Branch codes arrive separated by ";" from the lookup or the default, e.g. "2;5"
            ' becomes IN (2,5).
            whereSql.Append($"TBL_ORDEM_SERVICO.CD_FILIAL in ({txtFilial.Text.Replace(";", ",")}) ")

            selectSql.Append(whereSql)
            selectSql.Append(" GROUP BY TBL_ORDEM_SERVICO.CD_ORDEM, DT_EMISSAO, DS_ENTIDADE, TBL_ORDEM_SERVICO.DS_OBS ")

            If cmb_Campos.SelectedIndex = 1 Then
                ' A non-numeric count adds no HAVING clause, so orders are not filtered by count.
                If IsNumeric(txt_Texto.Text) Then
                    selectSql.Append($" HAVING COUNT(CD_ITEM) = {txt_Texto.Text}")
                End If

            End If
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query runs.
            Application.DoEvents()
            Loading_Inicia(False)

            Dim ds As New DataSet

            Set_Data_Pesquisa(selectSql.ToString, ds, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", 0L)

            ' The navigator and grid share one BindingSource, so both move through the same rows.
            Dim bs As New BindingSource() With {
                 .DataSource = ds,
                 .DataMember = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS"
             }
            Nav_Bar.BindingSource = bs
            dgv_Pesquisa.DataSource = bs

            Ordenar_Dados_Configuracao_Usuario(bs)

            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox($"Nenhum Registro Localizado.{vbCrLf}Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                ' Focusing the grid lets Enter or a double click select straight away.
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Selecionar()
        Try
            Dim registros As IEnumerable(Of DataGridViewRow)

            ' With an empty grid nothing is returned and the dialog stays open.
            If dgv_Pesquisa.RowCount > 0 Then
                st_Pesquisa.Text = "Aguarde... Selecionando Dados."

                ' Only highlighted rows are taken.
                registros = dgv_Pesquisa.Rows.Cast(Of Object).
                Select(Function(linha) CType(linha, DataGridViewRow)).
                Where(Function(linha) linha.Selected).
                Select(Function(linha) linha)

                For indice = 0 To registros.Count - 1
                    ' Takes each row's first-cell value and skips the separator after the last
                    ' one: rows 10 and 12 give "10;12".
                    codigoSelecionados += registros(indice).Cells(0).Value.ToString() & If(indice = registros.Count - 1, "", ";")
                Next

                ' Tells the caller a selection was made, as opposed to a plain close.
                SelecionouRegistroPesquisa = True

                Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function VerificarExisteCampoFiltro(tagCampo As String) As Boolean
        ' The maneuver count is an aggregate, and Pesquisar puts filter boxes in the WHERE clause,
        ' so this column is reported as existing to block a box for it.
        If tagCampo = "QTD_MANOBRAS" Then
            Return True
        End If

        ' Added boxes carry the column's DataPropertyName as Tag, giving at most one box per
        ' column.
        For Each campo As TextBox In pnlPesquisa.Controls.OfType(Of TextBox)
            If campo.Tag = tagCampo Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub AdicionarCampoFiltro(ByRef campoGrid As DataGridViewColumn)
        Try
            Dim lblPesquisa As New Label
            Dim txtPesquisa As New TextBox

            ' Both panels grow by two text-box heights per new filter while pnlPesquisa is under
            ' 400 px; e.g. a 54 px panel with 20 px boxes becomes 94.
            If pnlPesquisa.Height < 400 Then
                pnlPesquisa.Size = New Size(pnlPesquisa.Width, (pnlPesquisa.Height) + (txt_Texto.Height * 2))
                pnl_Filtros_Pesquisa.Size = New Size(pnl_Filtros_Pesquisa.Width, (pnl_Filtros_Pesquisa.Height) + (txt_Texto.Height * 2))
            End If

            lblPesquisa.Text = campoGrid.HeaderText
            lblPesquisa.Name = $"lbl{campoGrid.HeaderText}"
            ' The label sits 40 px above the panel bottom and its box 14 px below the label,
            ' inside the space just added: a 94 px panel puts the label at 54 and the box at 68.
            lblPesquisa.Location = New Point(txt_Texto.Location.X, pnlPesquisa.Height - 40)
            lblPesquisa.Tag = "lbl" & campoGrid.DataPropertyName

            txtPesquisa.Tag = campoGrid.DataPropertyName
            txtPesquisa.Name = $"txt{campoGrid.DataPropertyName}"
            txtPesquisa.Size = New Size(txt_Texto.Width, txt_Texto.Height)
            txtPesquisa.Location = New Point(lblPesquisa.Location.X, lblPesquisa.Location.Y + 14)
            ' Hooking KeyDown lets Enter in the newest box run the search.
            AddHandler txtPesquisa.KeyDown, AddressOf CamposPesquisa_KeyDown
            ' Numbered after all TextBoxes already in the panel, so the new box is last in tab
            ' order, which CamposPesquisa_KeyDown tests for.
            txtPesquisa.TabIndex = txt_Texto.TabIndex + pnlPesquisa.Controls.OfType(Of TextBox).Count()

            pnlPesquisa.Controls.Add(txtPesquisa)
            pnlPesquisa.Controls.Add(lblPesquisa)

            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub LimparFiltroMultiplos()
        If pnlPesquisa.Controls.Count <> 2 Then
            ' Walks backwards because each removal shifts later indexes; the first two controls
            ' are kept.
            For indice = pnlPesquisa.Controls.Count - 1 To 2 Step -1
                pnlPesquisa.Controls.Remove(pnlPesquisa.Controls(indice))
            Next
            Application.DoEvents()

            ' Sets both panels back to fixed heights, undoing the growth from
            ' AdicionarCampoFiltro.
            pnlPesquisa.Height = 54
            pnl_Filtros_Pesquisa.Height = 162
        End If
    End Sub

    Private Function EscaparTextoSql(valor As String) As String
        ' Doubling single quotes keeps user text inside the SQL literal: O'Brien becomes O''Brien.
        Return valor.Replace("'", "''")
    End Function

    Private Function ValorNumericoSql(valor As String) As String
        ' Numeric input goes in unquoted and anything else becomes an escaped string literal, so
        ' "12" stays 12 and "A'B" becomes 'A''B'.
        If IsNumeric(valor) Then
            Return valor
        End If
        Return $"'{EscaparTextoSql(valor)}'"
    End Function
#End Region
End Class
