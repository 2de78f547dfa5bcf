' Shows a maximized search dialog driven by the ParametrosPesquisa object given to the
' constructor. It builds a SQL statement from the configured base query, a condition taken from
' the chosen field and typed text, a one-off filter, and grouping and ordering. It binds the
' results to the main grid and returns the chosen row's code through shared variables before
' disposing itself. When the shown event fires, the grids and field combo are loaded, a search may
' run automatically, and the client columns are hidden. Searches start from the button, Enter, the
' shortcut key or a method change. Selection starts from a double-click, Enter in the grid or the
' multi-select button, and first passes an ownership check. When opened from the invoice items
' screen, that check can rewrite a weapon register row.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.ComTypes
Imports System.Text
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Imports Mivorio.SuporteOnline

Public Class frmPesquisaPadraoPraticagem
     Inherits System.Windows.Forms.Form

     ''' <summary>
     ''' Caller-supplied settings read by nearly every method. Its filtroSqlPesquisa and sqlPesquisa
     ''' are also written here: the filter is cleared after a search, and the all-clients button
     ''' swaps both and then restores them.
     ''' </summary>
     Private configuracoesPesquisa As ParametrosPesquisa
     ''' <summary>
     ''' Result read by the caller. In multi-select mode it holds the selected rows' first-column
     ''' values joined by ";". Otherwise it takes Codigo_Pesquisado.
     ''' </summary>
     Public codigoSelecionados As String
     ''' <summary>
     ''' Index of the cell copied into CodigoPesquisadoLabel on single selection. It defaults to the
     ''' first column.
     ''' </summary>
     Private _colunaRetorno As Integer = 0
     ''' <summary>
     ''' Read only in CarregarFormulario, so it must be set before the form is shown for the
     ''' automatic search to run.
     ''' </summary>
     Private _pesquisarAutomatico As Boolean
     ''' <summary>
     ''' Created only in ConfigurarVisualizacaoColunas. Because it is declared WithEvents, assigning
     ''' it there wires btn_Colunas_Grid_Click.
     ''' </summary>
     Private WithEvents btn_Colunas_Grid As ToolStripButton

     Public Property pesquisarAutomatico() As Boolean
          Get
               Return _pesquisarAutomatico
          End Get
          Set(value As Boolean)
               _pesquisarAutomatico = value
          End Set
     End Property

     ''' <summary>
     ''' KeyPreview is set in the constructor, so form-level keys reach the shortcut routine even
     ''' while a child control has focus.
     ''' </summary>
     Private Sub frmPesquisaPraticagemArmador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
          ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
     End Sub

     ''' <summary>
     ''' Escape closes the dialog from any control. Every other character goes through Enter_Tab.
     ''' </summary>
     Private Sub frmPesquisaPraticagemArmador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
          If (e.KeyChar = Convert.ToChar(Keys.Escape)) Then
               Me.Close()
          Else
               Enter_Tab(Me, e)
          End If
     End Sub

     ''' <summary>
     ''' The grid columns must exist before DesabilitaCamposGrid can find and hide CD_CLIENTE and
     ''' DS_ENTIDADE, so the form is loaded first.
     ''' </summary>
     Private Sub frmPesquisaPraticagemArmador_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
          CarregarFormulario()
          ConfigurarVisualizacaoColunas()
          DesabilitaCamposGrid()
     End Sub

     ''' <summary>
     ''' Hides the owner columns when the caller is the invoice items screen. HabilitaCamposGrid
     ''' makes them visible again, and the search button calls this first so they are hidden again
     ''' after an all-clients search.
     ''' </summary>
     Private Sub DesabilitaCamposGrid()
          Try
               If Variaveis.frm_Chamou.Contains("frm_Notas_Faturamento_Itens") Then
                    If dgv_Pesquisa.Columns.Contains("CD_CLIENTE") Then
                         dgv_Pesquisa.Columns("CD_CLIENTE").Visible = False
                         dgv_Pesquisa.Columns("DS_ENTIDADE").Visible = False
                    End If
               End If
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub

     ''' <summary>
     ''' The extra column configuration button is added only when the new column configuration is
     ''' off and the current form name is frm_Custos_Orcados.
     ''' </summary>
     Private Sub ConfigurarVisualizacaoColunas()
          If (Not IsUtilizarNovaConfiguracaoColunasGrid(Variaveis.frm_Nome)) Then
               If _
                              ({"frm_Custos_Orcados"}.Contains(
                                  Variaveis.frm_Nome)) Then
                    Me.btn_Colunas_Grid = New ToolStripButton
                    Me.btn_Colunas_Grid.Name = "btn_Configura_Coluna_Grid"
                    Me.btn_Colunas_Grid.ToolTipText = "Configurar Visualização das Colunas"
                    Me.btn_Colunas_Grid.Image = frm_Principal.img_Menus.Images.Item(113)
                    Me.Nav_Bar.Items.Add(Me.btn_Colunas_Grid)
                    Configura_Colunas_Pesquisa(Me)
               End If
          End If
     End Sub

     ''' <summary>
     ''' The settings are stored right after InitializeComponent because the title, tab caption and
     ''' tab visibility below all read them. The optional colunaRetorno picks which cell fills
     ''' CodigoPesquisadoLabel.
     ''' </summary>
     Public Sub New(ByVal parametosPesquisa As ParametrosPesquisa, Optional ByVal colunaRetorno As Int32 = 0)
          ' Esta chamada é exigida pelo designer.
          InitializeComponent()

          'Armazena as configurações da pesquisa
          Me.configuracoesPesquisa = parametosPesquisa

          ' Adicione qualquer inicialização após a chamada InitializeComponent().
          Me.ShowInTaskbar = False
          Me.MinimizeBox = False
          Me.WindowState = FormWindowState.Maximized
          Me.AutoScroll = True
          Me.KeyPreview = True
          Me.Text = configuracoesPesquisa.tituloFormulario
          Me._colunaRetorno = colunaRetorno

          Me.tabPrincipal.TabPages(0).Text = Trim(
              Me.configuracoesPesquisa.TituloTabPanelGridSecundaria)
          Me.tabPrincipal.Visible = Me.configuracoesPesquisa.HabilitarSecundaGrid

          'Carrega a ordem dos controles
          Dim tabOrdem As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

          ' A failure while setting the tab order is reported through Trata_Erros and does not
          ' stop the form from opening.
          Try
               tabOrdem.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza Do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub
     Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
          Informacao()
     End Sub

     ''' <summary>
     ''' Multi-selection goes through the same ownership check as double-click and Enter, so a
     ''' declined transfer blocks it too.
     ''' </summary>
     Private Sub btn_MultiSelecao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_MultiSelecao.Click
          If ValidaTrocaProprietarioArmamento() Then
               Selecionar()
          End If
     End Sub

     Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
          DesabilitaCamposGrid()
          Pesquisar()
     End Sub

     Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
          Me.Close()
     End Sub

     Private Sub CamposNumerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
          'Permite apenas numeros 
          e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
     End Sub

     ''' <summary>
     ''' Enables the method combo when the configuration says the field supports pattern search. It
     ''' refreshes the all-clients button, whose visibility depends on the field caption, and clears
     ''' the text so an old value is not searched against the new field.
     ''' </summary>
     Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
          cmb_Metodo.Enabled = Me.configuracoesPesquisa.GetMetodoPesquisaCampo(cmb_Campos.SelectedIndex)
          AtivaBotaoPesquisaArmamento()
          txt_Texto.Text = ""
          txt_Texto.Focus()
     End Sub

     ''' <summary>
     ''' Changing between starts-with and contains searches again only when text has already been
     ''' typed.
     ''' </summary>
     Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
          If (Not String.IsNullOrEmpty(txt_Texto.Text.Trim())) Then
               Pesquisar()
          End If
     End Sub

     Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
          ComFocus(Me, txt_Texto)
          sta_Info.Text = cmb_Campos.Text
     End Sub

     Private Sub CamposPesquisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown

          If e.KeyCode = Keys.Enter Then
               Pesquisar()
          End If

     End Sub

     ''' <summary>
     ''' Picks a keystroke filter from the first two letters of the field name, so every field name
     ''' must have at least two characters. For example, CD_CLIENTE gives "CD" and uses the numeric
     ''' filter. The register table's NR_SERIE is sent to the letter filter despite its NR prefix.
     ''' For VL fields, NumerosD also receives the active control's current text.
     ''' </summary>
     Private Sub txt_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
          If configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex).Substring(0, 2) = "DS" _
              OrElse (configuracoesPesquisa.GetTabelaPesquisa() = "TBL_REGISTRO_ARMAMENTO" _
              AndAlso configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex) = "NR_SERIE") Then
               e.KeyChar = Letras(e.KeyChar)
          ElseIf (configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex).Substring(0, 2) = "NR" Or configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex).Substring(0, 2) = "CD") Then
               e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
          Else
               If configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex).Substring(0, 2) = "VL" Then
                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
               End If
          End If
     End Sub

     Private Sub txt_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus

          SemFocus(Me, txt_Texto, 1)

     End Sub

     ''' <summary>
     ''' Selection from a double-click is ignored when the search is configured for viewing only.
     ''' </summary>
     Private Sub dgv_Pesquisa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick
          If Not Me.configuracoesPesquisa.apenasVisualizacao Then

               If Me.ValidaTrocaProprietarioArmamento() Then
                    Selecionar()
               End If
          End If
     End Sub

     Private Sub dgv_Pesquisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown
          If (e.KeyCode = Keys.Enter) Then
               If Me.ValidaTrocaProprietarioArmamento() Then
                    Selecionar()
               End If
          End If
     End Sub

     ''' <summary>
     ''' Returns True unless the user declines an ownership transfer. It acts only when the caller
     ''' is the invoice items screen and the grid has CD_CLIENTE. It compares the invoice's trimmed
     ''' client code with the current row's client. For example, invoice " 123 " against row "456"
     ''' differs, so it asks. If an exception occurs, Trata_Erros runs and the function falls off
     ''' its end, returning False, which blocks selection.
     ''' </summary>
     Private Function ValidaTrocaProprietarioArmamento() As Boolean
          Try
               Dim Retorno As Boolean = True

               If Variaveis.frm_Chamou.Contains("frm_Notas_Faturamento_Itens") Then
                    If dgv_Pesquisa.Columns.Contains("CD_CLIENTE") Then
                         Dim ClienteNota As String = frm_Notas_Faturamento.txt_Cliente.Text
                         Dim ClienteRegistro As String = CType(dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value, String)
                         Dim NomeAntigoProprietario As Object = dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value
                         Dim NomeNovoProprietario As Object = ObterNomeNovoProprietario(frm_Notas_Faturamento.txt_Cliente.Text)

                         Dim ProdutoRegistro As Object = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
                         Dim CodigoNota As String = frm_Notas_Faturamento.txt_Codigo.Text
                         Dim NumeroSerieRegistro As Object = dgv_Pesquisa.CurrentRow.Cells("NR_SERIE").Value
                         Dim CodigoNotaRegistro As Object = dgv_Pesquisa.CurrentRow.Cells("CD_CODIGO").Value

                         If Not ClienteNota.Trim = ClienteRegistro Then
                              ' The second button (No) is the default, so pressing Enter does not
                              ' transfer by accident. Answering Yes runs the update and still
                              ' returns True, so the row is then selected.
                              If MessageBox.Show($"Armamento vinculado ao cliente ""{NomeAntigoProprietario}""! Deseja transferir armamento para o cliente da nota fiscal? ", "ATENÇÃO", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                   Dim Sql As New StringBuilder
                                   Sql.AppendLine("UPDATE ARMAMENTO")
                                   Sql.AppendLine("   SET IM_COPIA_REGISTRO = null,")
                                   Sql.AppendLine("       IM_COPIA_DOCUMENTO_IDENTIFICACAO = null,")
                                   Sql.AppendLine("       DT_VALIDADE_REGISTRO = null,")
                                   Sql.AppendLine("       DS_REGISTRO = null,")
                                   Sql.AppendLine($"       CD_CLIENTE = '{EscaparTextoSql(ClienteNota.Trim)}', ")
                                   ' The registry document fields are cleared and an observation
                                   ' is appended. CONCAT treats a NULL DS_OBS as empty. Style 103
                                   ' writes the date as dd/mm/yyyy.
                                   Sql.AppendLine($"       DS_OBS = CONCAT(DS_OBS, ' ARMAMENTO TRANSFERIDO DE {EscaparTextoSql(NomeAntigoProprietario)} PARA {EscaparTextoSql(NomeNovoProprietario)} EM ' + CONVERT(varchar(10), GETDATE(), 103))")
                                   Sql.AppendLine("  FROM TBL_REGISTRO_ARMAMENTO AS ARMAMENTO")
                                   ' The update matches on code, material, old client and serial
                                   ' number together, so only the register row shown in the grid
                                   ' changes. Each value is quote-escaped first.
                                   Sql.AppendLine($" WHERE CD_CODIGO = '{EscaparTextoSql(CodigoNotaRegistro)}' AND CD_MATERIAL = '{EscaparTextoSql(ProdutoRegistro)}' AND CD_CLIENTE = '{EscaparTextoSql(ClienteRegistro)}' AND NR_SERIE = '{EscaparTextoSql(NumeroSerieRegistro)}'")

                                   RepositorioBaseEmpresarial.ObterInstancia.Query(Sql.ToString)

                              Else
                                   Retorno = False
                              End If
                         End If
                    End If
               End If
               Return Retorno
          Catch ex As System.Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Function

     ''' <summary>
     ''' Looks up the entity name for the invoice client code, for use in the transfer note. It has
     ''' no declared type, so it returns Object, and it returns Nothing after an error.
     ''' </summary>
     Private Function ObterNomeNovoProprietario(ByVal codigo As String)
          Try
               Dim Sql As New StringBuilder
               Sql.AppendLine($"SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = '{EscaparTextoSql(Convert.ToString(codigo).Trim)}'")

               Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(Sql.ToString)
          Catch ex As System.Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Function

#Region " Rotinas "

     ''' <summary>
     ''' Sets up the form in a fixed order: icons and settings, then grid columns, then the field
     ''' combo, then an optional automatic search. If frm_Chamou is empty, it is filled with
     ''' frm_Nome so that later Contains checks have a caller name to test.
     ''' </summary>
     Private Sub CarregarFormulario()
          Try
               CarregarIconeBotoes()
               Dicas_BarraMenu(Me, Nav_Bar)
               Carrega_Configuracoes_Formulario(Me)
               ConfigurarGrid()
               If String.IsNullOrEmpty(Variaveis.frm_Chamou) Then
                    Variaveis.frm_Chamou = Variaveis.frm_Nome
               End If

               CarregarFormulario(dgv_Pesquisa, configuracoesPesquisa.GetGrid().Columns)

               If Me.configuracoesPesquisa.HabilitarSecundaGrid Then
                    CarregarFormulario(gridDadosPesquisaSecundaria, Me.configuracoesPesquisa.GridDadosPesquisaSecundaria.Columns)
               End If

               'Carrega as opções do Combo
               For Each linha As Object In Me.configuracoesPesquisa.GetComboBoxPesquisa().Items
                    Me.cmb_Campos.Items.Add(linha)
               Next

               'Seleciona o 1º registro do Combo
               cmb_Campos.SelectedIndex = Codigo_Campo
               ' Setting the field index above has already run cmb_Campos_SelectedIndexChanged and
               ' cleared the text. So setting the method index here does not trigger a search,
               ' because its handler needs non-empty text.
               cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
               dgv_Pesquisa.MultiSelect = Me.configuracoesPesquisa.habilitaMultSelecao

               ' In automatic mode, the configured text is placed in the box and searched
               ' immediately. The window is then resized, and the filter panel is shown according
               ' to habilitarFiltro.
               If Me._pesquisarAutomatico Then
                    Me.txt_Texto.Text = Me.configuracoesPesquisa.textoPesquisa
                    Pesquisar()
                    Me.Size = New Point(356, 317)
                    Me.pnl_Filtros_Pesquisa.Visible = Me.configuracoesPesquisa.habilitarFiltro
               End If
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub

     ''' <summary>
     ''' Copies each template column's name, header, binding property, width, sizing and alignment
     ''' into the target grid. The new column is addressed by the template's Index, which assumes
     ''' the target grid starts without columns so the positions match. Every template column must
     ''' be a DataGridViewTextBoxColumn for the For Each cast to succeed.
     ''' </summary>
     Private Sub CarregarFormulario(ByVal grid As System.Windows.Forms.DataGridView, ByVal colunas As System.Windows.Forms.DataGridViewColumnCollection)
          grid.AutoSize = True
          grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

          'Carregando as colunas do grid
          For Each coluna As System.Windows.Forms.DataGridViewTextBoxColumn In colunas
               grid.Columns.Add(coluna.Name, coluna.HeaderText)
               grid.Columns(coluna.Index).DataPropertyName = coluna.DataPropertyName

               'Configuração da coluna
               grid.Columns(coluna.Index).AutoSizeMode = coluna.AutoSizeMode
               grid.Columns(coluna.Index).Width = coluna.Width

               'Configuração do estilo da coluna
               grid.Columns(coluna.Index).DefaultCellStyle.Alignment = coluna.DefaultCellStyle.Alignment

               'Configuração do cabeçalho da coluna
               grid.Columns(coluna.Index).HeaderCell.Style.Alignment = coluna.HeaderCell.Style.Alignment
          Next

     End Sub

     Private Sub CarregarIconeBotoes()
          Nav_Bar.ImageList = frm_Principal.img_Menus
          btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
          btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
          btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
          btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
          btn_Sair.Image = frm_Principal.img_Menus.Images(9)
          btnPesquisarArmamentoTodosClientes.Image = frm_Principal.img_Menus.Images(96)
     End Sub

     ''' <summary>
     ''' Without automatic columns, the grid shows only the template columns copied in
     ''' CarregarFormulario, bound through their DataPropertyName.
     ''' </summary>
     Private Sub ConfigurarGrid()
          Me.dgv_Pesquisa.AutoGenerateColumns = False
     End Sub

     ''' <summary>
     ''' Any shortcut pressed with Shift is ignored. The keys are compared against the configurable
     ''' codes in Variaveis, not fixed keys.
     ''' </summary>
     Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)

          If Shift = True Then Exit Sub

          Select Case KeyCode
               Case Variaveis.Cd_InfoTab 'Tecla de Informação
                    Informacao()
               Case Variaveis.Cd_Pesquisar 'Tecla de Pesquisa
                    Pesquisar()
               Case Variaveis.Cd_Sair 'Tecla de Fechar
                    Me.Close()
          End Select

     End Sub

     Private Sub Informacao()
          Informacao_Tabelas(Me, configuracoesPesquisa.tabelaPesquisa)
     End Sub

     ''' <summary>
     ''' Builds and runs the main query. The base SQL comes first, then a field condition, optional
     ''' MontaFiltroContendo and Filtro_Binding_Source_Pesquisa processing, a one-off configured
     ''' filter, and finally GROUP BY and ORDER BY. The results are bound to the grid and the
     ''' navigation bar.
     ''' </summary>
     Private Sub Pesquisar()
          Try
               Dim Str_SQL As String
               Dim Str_Where As String = ""

               'Valida o Texto Digitado
               If Not Get_Texto_Pesquisa(txt_Texto) Then
                    Exit Sub
               End If

               ' Field names may carry an alias, such as "ARMAMENTO.NR_SERIE". In that case
               ' campoInteresse keeps only "NR_SERIE", and unqualified names are used as they are.
               Dim nomesCampo = Me.configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex).Split(".")
               Dim campoInteresse = If(nomesCampo.Count = 1, nomesCampo(0).ToString(), nomesCampo(1).ToString())


               ' With empty text no condition is added, so the base SQL runs with only the
               ' configured filter, grouping and ordering.
               If (Not String.IsNullOrEmpty(txt_Texto.Text.Trim())) Then
                    ' The branch is chosen by whether the base SQL already contains WHERE, which
                    ' decides between AND and WHERE. It also depends on whether the field allows
                    ' pattern search and on the field prefix.
                    If (configuracoesPesquisa.sqlPesquisa.Contains("WHERE") AndAlso
                              Me.configuracoesPesquisa.GetMetodoPesquisaCampo(cmb_Campos.SelectedIndex) AndAlso
                              campoInteresse.Contains("DT")) Then

                         Str_Where = $" AND ({ObterCamposCondicaoPesquisa(campoInteresse)})"

                    ElseIf (configuracoesPesquisa.sqlPesquisa.Contains("WHERE") AndAlso
                             Me.configuracoesPesquisa.GetMetodoPesquisaCampo(cmb_Campos.SelectedIndex)) Then

                         ' Method index 0 gives a starts-with pattern, such as 'abc%'. Any other
                         ' index gives a contains pattern, such as '%abc%'.
                         Str_Where = $" AND ({campoInteresse} LIKE '{IIf(Me.cmb_Metodo.SelectedIndex = 0, "", "%")}{EscaparTextoSql(Me.txt_Texto.Text)}%')"

                    ElseIf (configuracoesPesquisa.sqlPesquisa.Contains("WHERE")) Then

                         Str_Where = $" AND {ObterCamposCondicaoPesquisa(campoInteresse)}"

                    ElseIf Me.configuracoesPesquisa.GetMetodoPesquisaCampo(cmb_Campos.SelectedIndex) AndAlso campoInteresse.Substring(0, 2) = "DS" Then

                         ' Without WHERE in the base SQL, pattern search applies only to DS
                         ' fields, and the full, possibly qualified, field name is used.
                         Str_Where = $" WHERE ({Me.configuracoesPesquisa.GetCampoTabela(cmb_Campos.SelectedIndex)} LIKE '{IIf(Me.cmb_Metodo.SelectedIndex = 0, "", "%")}{EscaparTextoSql(Me.txt_Texto.Text)}%')"

                    ElseIf (Me.configuracoesPesquisa.GetTabelaPesquisa() = "TBL_REGISTRO_ARMAMENTO") Then
                         ' For these three tables, the equality condition is prefixed with the
                         ' alias that the configured SQL uses for that table.
                         Str_Where = $" WHERE ARMAMENTO.{ObterCamposCondicaoPesquisa(campoInteresse)}"
                    ElseIf (Me.configuracoesPesquisa.GetTabelaPesquisa() = "TBL_ARMAMENTO") Then
                         Str_Where = $" WHERE TBL_ARMAMENTO.{ObterCamposCondicaoPesquisa(campoInteresse)}"
                    ElseIf (Me.configuracoesPesquisa.GetTabelaPesquisa() = "TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA") Then
                         Str_Where = $" WHERE NC.{ObterCamposCondicaoPesquisa(campoInteresse)}"
                    Else
                         Str_Where = $" WHERE {ObterCamposCondicaoPesquisa(campoInteresse)}"
                    End If
               End If

               ' Index 1 is the contains method; in that case the assembled condition is also
               ' passed through MontaFiltroContendo.
               If Me.cmb_Metodo.SelectedIndex = 1 Then
                    Str_Where = MontaFiltroContendo(Str_Where, txt_Texto)
               End If

               Str_Where = Filtro_Binding_Source_Pesquisa(Str_Where)


               Str_SQL = configuracoesPesquisa.sqlPesquisa & Str_Where

               If Me.configuracoesPesquisa.filtroSqlPesquisa <> "" Then
                    ' Chooses the word that joins the configured filter to the query. If the
                    ' assembled SQL already contains " WHERE " in any case, it joins with AND.
                    ' Otherwise it uses WHERE when no field condition was added. For example,
                    ' "SELECT * FROM T" with empty text gets " WHERE filter".
                    Dim prefix = If(Str_SQL.IndexOf(" WHERE ", StringComparison.OrdinalIgnoreCase) >= 0, " AND ", If(Str_Where = "", " WHERE ", " AND "))
                    Str_SQL += $"{prefix} {Me.configuracoesPesquisa.filtroSqlPesquisa} "


                    ' The filter is cleared after one use, except for the weapon register table,
                    ' so that later searches on other tables run without it.
                    If Not Me.configuracoesPesquisa.GetTabelaPesquisa() = "TBL_REGISTRO_ARMAMENTO" Then
                         Me.configuracoesPesquisa.filtroSqlPesquisa = String.Empty
                    End If
               End If


               ' Grouping and ordering are appended last, after all conditions, each only when
               ' configured.
               Str_SQL += $" {If(Me.configuracoesPesquisa.groupBy = "", "", $"GROUP BY {Me.configuracoesPesquisa.groupBy}")}  {If(Me.configuracoesPesquisa.orderBy <> "", $"ORDER BY {Me.configuracoesPesquisa.orderBy}", "")} "


               st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
               ' Lets the status text repaint before the query blocks the UI thread.
               System.Windows.Forms.Application.DoEvents()

               Loading_Inicia()

               Dim pDtSet As New Data.DataSet
               ' The DataSet table is named after tabelaPesquisa, and the BindingSource below
               ' selects that same name as its DataMember.
               Set_Data_Pesquisa(Str_SQL.ToString, pDtSet, Me.configuracoesPesquisa.tabelaPesquisa)
               Dim BindingSource As New BindingSource

               BindingSource.DataSource = pDtSet
               BindingSource.DataMember = Me.configuracoesPesquisa.tabelaPesquisa

               ' The navigation bar and the grid share one BindingSource, so moving through
               ' records on either one keeps both in step.
               Me.Nav_Bar.BindingSource = BindingSource

               Me.dgv_Pesquisa.DataSource = BindingSource

               Ordenar_Dados_Configuracao_Usuario(BindingSource)

               ' An empty result shows a message and keeps focus where it was. Otherwise focus
               ' moves to the grid so Enter can select at once.
               If dgv_Pesquisa.RowCount = 0 Then
                    MsgBox($"Nenhum Registro Localizado.{vbNewLine}Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
               Else
                    dgv_Pesquisa.Focus()
               End If

               Loading_Fim()
               st_Pesquisa.Text = "Pronto."
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub

     ''' <summary>
     ''' Builds an equality test from the first two letters of the field name. VL fields compare
     ''' with an unquoted number from FormatDecimalValue. DT fields compare by date only, with the
     ''' text read as dd/mm/yyyy (style 103). Anything else compares with quoted, escaped text; for
     ''' example, CD_CLIENTE with O'BRIEN gives CD_CLIENTE = 'O''BRIEN'.
     ''' </summary>
     Private Function ObterCamposCondicaoPesquisa(ByVal campoTabela As String) As String
          Dim Retorno As String = String.Empty

          Select Case campoTabela.Substring(0, 2)
               Case "VL"
                    Retorno = $"{campoTabela} = {FormatDecimalValue(Me.txt_Texto.Text)}"
               Case "DT"
                    ' Format_Data receives the text box before CDate reads its text, so the date
                    ' is converted from whatever Format_Data leaves there.
                    Format_Data(Me.txt_Texto, Me.txt_Texto.Text)
                    Retorno = $"CONVERT(DATE, {campoTabela}) = CONVERT(DATE, '{CDate(Me.txt_Texto.Text)}', 103)"
               Case Else
                    Retorno = $"{campoTabela} = '{EscaparTextoSql(Me.txt_Texto.Text)}'"
          End Select

          Return Retorno
     End Function

     ''' <summary>
     ''' Doubles single quotes so a value can sit inside a quoted SQL literal. Convert.ToString
     ''' turns Nothing and DBNull into an empty string.
     ''' </summary>
     Private Function EscaparTextoSql(ByVal valor As Object) As String
          Return Convert.ToString(valor).Replace("'", "''")
     End Function

     ''' <summary>
     ''' Writes the chosen code or codes into shared variables and disposes the form. It returns
     ''' without doing anything when the grid has no rows.
     ''' </summary>
     Private Sub Selecionar()

          Try
               If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub

               st_Pesquisa.Text = "Aguarde... Selecionando Dados."

               If (Me.configuracoesPesquisa.habilitaMultSelecao) Then
                    ' Takes the selected rows in the grid's row order and joins their first cells
                    ' with ";". For example, selected codes 10 and 12 give "10;12". The shared
                    ' codigos_Pesquisados ends up holding the full joined string.
                    Dim Grid = From linha As DataGridViewRow In dgv_Pesquisa.Rows.Cast(Of Object)()
                               Where linha.Selected
                               Select linha

                    For i As Integer = 0 To Grid.Count() - 1
                         Me.codigoSelecionados += Grid.ElementAtOrDefault(i).Cells(0).Value.ToString _
                            & If(i = (Grid.Count() - 1), "", ";")
                         codigos_Pesquisados = codigoSelecionados
                    Next

               Else
                    ' A numeric code without a leading zero goes to Codigo_Pesquisado. A code such
                    ' as "0123", or non-numeric text, goes to CodigoPesquisado, so the leading
                    ' zero is kept.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells(0).Value) _
                                      AndAlso dgv_Pesquisa.CurrentRow.Cells(0).Value.ToString().Chars(0) <> "0"c Then
                         Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells(0).Value
                    Else
                         CodigoPesquisado = dgv_Pesquisa.CurrentRow.Cells(0).Value
                    End If

                    ' A DBNull cell in the chosen return column becomes an empty label rather than
                    ' an error.
                    CodigoPesquisadoLabel = If(IsDBNull(dgv_Pesquisa.CurrentRow.Cells(_colunaRetorno).Value), "", dgv_Pesquisa.CurrentRow.Cells(_colunaRetorno).Value)

                    Me.codigoSelecionados = Codigo_Pesquisado
                    codigos_Pesquisados = Codigo_Pesquisado
               End If


               ' The flag is set before Dispose so the caller can tell a selection apart from the
               ' dialog simply being closed.
               SelecionouRegistroPesquisa = True
               Me.Dispose()

          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try

     End Sub

     ''' <summary>
     ''' Loads the secondary grid filtered by the first cell of the main grid's current row. It
     ''' takes over the shared navigation bar's BindingSource, so the bar then moves through the
     ''' secondary results.
     ''' </summary>
     Private Sub PesquisaGridSecundaria()
          Try
               st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
               System.Windows.Forms.Application.DoEvents()
               Loading_Inicia()
               Dim pDtSet As New DataSet
               Set_Data_Pesquisa(RetonarSqlPesquisaGridSecundaria(configuracoesPesquisa.SqlPesquisaGridSecundaria,
                                                             configuracoesPesquisa.FiltroVinculoPrimeiraGrid,
                                                             CStr(dgv_Pesquisa.CurrentRow.Cells(0).Value),
                                                             Me.configuracoesPesquisa.OrdenarGridSecundaria,
                                                             configuracoesPesquisa.AgruparGridSecundaria), pDtSet, configuracoesPesquisa.TabelaPesquisaGridSecundaria)
               Dim BindingSource As New BindingSource

               BindingSource.DataSource = pDtSet
               BindingSource.DataMember = Me.configuracoesPesquisa.TabelaPesquisaGridSecundaria
               Me.Nav_Bar.BindingSource = BindingSource
               Me.gridDadosPesquisaSecundaria.DataSource = BindingSource
               Ordenar_Dados_Configuracao_Usuario(BindingSource)

               If gridDadosPesquisaSecundaria.RowCount = 0 Then
                    MsgBox($"Nenhum Registro Localizado.{vbNewLine}Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
               Else
                    gridDadosPesquisaSecundaria.Focus()
               End If

               Loading_Fim()
               st_Pesquisa.Text = "Pronto."
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub

     ''' <summary>
     ''' Appends WHERE, GROUP BY and ORDER BY on separate lines, skipping each one that is empty.
     ''' The code is inserted unquoted; for example, where "CD_NOTA" and code "15" give "WHERE
     ''' CD_NOTA = 15".
     ''' </summary>
     Private Function RetonarSqlPesquisaGridSecundaria(ByVal sql As String, ByVal where As String, ByVal codigoWhere As String, ByVal order As String, ByVal group As String) As String
          Dim sqlRetorno As New StringBuilder

          sqlRetorno.AppendLine(sql)
          If (where <> "") Then
               sqlRetorno.AppendLine($"WHERE {where} = {codigoWhere}")
          End If
          If (group <> "") Then
               sqlRetorno.AppendLine($"GROUP BY {group}")
          End If
          If (order <> "") Then
               sqlRetorno.AppendLine($"ORDER BY {order}")
          End If
          Return sqlRetorno.ToString()
     End Function

     ''' <summary>
     ''' Any cell click refreshes the secondary grid, but only when there are rows and the secondary
     ''' grid is enabled in the settings.
     ''' </summary>
     Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
          If (dgv_Pesquisa.RowCount > 0 AndAlso Me.configuracoesPesquisa.HabilitarSecundaGrid) Then
               PesquisaGridSecundaria()
          End If
     End Sub


     Private Sub btn_Colunas_Grid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Colunas_Grid.Click
          Try
               ' The shared frm_Nome is set to this dialog's name before the configuration form is
               ' opened.
               frm_Nome = Me.Name

               Centra_Pesquisa_Sem_Maximizar(frm_Usuarios_Configuracao_Pesquisas)
          Catch ex As Exception
               Trata_Erros((ex.Message & vbNewLine) + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
          End Try
     End Sub

     Private Sub AtivaBotaoPesquisaArmamento()
          ' Shown only when the caller is the invoice items screen and the chosen field's caption
          ' contains "SÉRIE".
          btnPesquisarArmamentoTodosClientes.Visible = Variaveis.frm_Chamou.Contains("frm_Notas_Faturamento_Itens") AndAlso cmb_Campos.Text.Contains("SÉRIE")
     End Sub

     ''' <summary>
     ''' Runs one search across all clients by swapping the shared settings and restoring them
     ''' afterwards. Pesquisar handles its own exceptions, so the restore lines run even when that
     ''' search fails.
     ''' </summary>
     Private Sub btnPesquisarArmamentoTodosClientes_Click(sender As Object, e As EventArgs) Handles btnPesquisarArmamentoTodosClientes.Click
          Try
               st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
               Dim filtro As String = Me.configuracoesPesquisa.filtroSqlPesquisa
               Dim sql As String = Me.configuracoesPesquisa.sqlPesquisa

               ' The filter is cleared so that Pesquisar does not append the original client
               ' filter again. Only its VINCULOS part is carried over, inside the replacement SQL.
               Me.configuracoesPesquisa.filtroSqlPesquisa = ""
               Me.configuracoesPesquisa.sqlPesquisa = ObterSqlPesquisaArmamentoTodosClientes(filtro)

               ' The owner columns are shown so the user can see whose weapon each row is. The
               ' next search-button click hides them again.
               HabilitaCamposGrid()

               Pesquisar()

               Me.configuracoesPesquisa.filtroSqlPesquisa = filtro
               Me.configuracoesPesquisa.sqlPesquisa = sql
               st_Pesquisa.Text = "Pronto."
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub

     Private Sub HabilitaCamposGrid()
          Try
               If Variaveis.frm_Chamou.Contains("frm_Notas_Faturamento_Itens") Then
                    If dgv_Pesquisa.Columns.Contains("CD_CLIENTE") Then
                         dgv_Pesquisa.Columns("CD_CLIENTE").Visible = True
                         dgv_Pesquisa.Columns("DS_ENTIDADE").Visible = True
                    End If
               End If
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Sub

     ''' <summary>
     ''' Returns a weapon register query across all clients, keeping only the VINCULOS condition
     ''' from the given filter. If it finds no such condition, it adds no WHERE, and Pesquisar then
     ''' starts the field condition with WHERE instead of AND.
     ''' </summary>
     Private Function ObterSqlPesquisaArmamentoTodosClientes(ByVal filtro As String) As String
          Try
               Dim Retorno As String
               Dim sqlWhere As String = String.Empty
               ' The condition runs from "(VINCULOS." up to the first "))" after it, including
               ' both parentheses. For example, in "X AND (VINCULOS.CD_CALIBRE IN (1,2)) AND Y",
               ' the start p and the position q of "))" give the length q-p+2, which yields
               ' "(VINCULOS.CD_CALIBRE IN (1,2))".
               Dim IndexQualProduto As Integer = filtro.IndexOf("(VINCULOS.")
               If IndexQualProduto <> -1 Then
                    Dim IndexUltimoParenteses As Integer = filtro.IndexOf("))", IndexQualProduto)
                    If IndexUltimoParenteses <> -1 Then
                         sqlWhere = filtro.Substring(IndexQualProduto, IndexUltimoParenteses - IndexQualProduto + 2)
                    End If
               End If
               Dim Sql As New StringBuilder
               Sql.AppendLine("SELECT")
               Sql.AppendLine("	ARMAMENTO.CD_CODIGO,")
               Sql.AppendLine("	MATERIAL.DS_MATERIAL,")
               Sql.AppendLine("	ARMAMENTO.CD_MATERIAL,")
               Sql.AppendLine("	ARMAMENTO.NR_SERIE,")
               Sql.AppendLine("	ARMAMENTO.DS_REGISTRO,")
               Sql.AppendLine("	ARMAMENTO.DT_VALIDADE_REGISTRO,")
               Sql.AppendLine("	ARMAMENTO.CD_CLIENTE,")
               Sql.AppendLine("	ENTIDADE.DS_ENTIDADE")
               Sql.AppendLine("FROM")
               ' The ARMAMENTO alias matches the prefix that Pesquisar adds when the search table
               ' is TBL_REGISTRO_ARMAMENTO.
               Sql.AppendLine("	TBL_REGISTRO_ARMAMENTO as ARMAMENTO")
               Sql.AppendLine("JOIN TBL_ENTIDADES as ENTIDADE ON ENTIDADE.CD_ENTIDADE = ARMAMENTO.CD_CLIENTE")
               Sql.AppendLine("JOIN TBL_MATERIAIS as MATERIAL ON MATERIAL.CD_MATERIAL = ARMAMENTO.CD_MATERIAL")
               Sql.AppendLine("LEFT JOIN TBL_ARMAMENTO_CALIBRES_VINCULADOS AS VINCULOS ON MATERIAL.CD_MATERIAL = VINCULOS.CD_MATERIAL")
               Sql.AppendLine("LEFT JOIN TBL_ARMAMENTO AS ARMA ON MATERIAL.CD_MATERIAL = ARMA.CD_PRODUTO")
               If Not String.IsNullOrWhiteSpace(sqlWhere) Then
                    Sql.AppendLine($"WHERE {sqlWhere}")
               End If

               Retorno = Sql.ToString
               Return Retorno
          Catch ex As Exception
               Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
          End Try
     End Function

#End Region

End Class
