' Maintains armament records in TBL_ARMAMENTO. Each record ties one product from TBL_MATERIAIS
' (restricted to rows with CD_CONTROLE_ARMAMENTO <> 0) to a model, measure, calibre, map group and
' armament type, and shows a grid of serial numbers for that product. Toolbar clicks and shortcut
' keys lead into Novo, Alterar, Gravar, Excluir, Cancelar and Pesquisar. Those routines put the
' screen into a mode through ControlarBotoes, and the Enabled state of the buttons then serves as
' the form's mode: when btnEditar is disabled, a record is being added or edited. Each lookup
' field opens frmPesquisaPadraoPraticagem after resetting the shared globals frm_Nome and
' Codigo_Pesquisado, reads the code back once the dialog closes, and resolves its description
' label again when the textbox is validated. The permissions recordset loaded in Load is read by
' ControlarBotoes and FormClosing, and it must be released when the form closes.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO
Public Class frmArmamento
    ''' <summary>
    ''' User permissions for this form, filled by Get_Permissao_Usuario during Load. Its X_INCLUIR,
    ''' X_EXCLUIR and X_ALTERAR fields decide which buttons ControlarBotoes enables, so the
    ''' recordset must be loaded before any mode change. LiberarRecursos closes it and sets it to
    ''' Nothing.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Code of the record on screen, held as Object. Novo sets it to 0, and a successful locate or
    ''' save sets it to the string in txtCodigo. txtCodigo_Validating compares the typed code
    ''' against it, so leaving the field on the same code does not reload the record.
    ''' </summary>
    Private _codigoAtual As Object = 0
    ''' <summary>
    ''' Screen snapshot taken by ControlarBotoes each time a record is located. It starts with a
    ''' single element, which marks "no snapshot yet".
    ''' </summary>
    Private _vetorDadosAtual(0) As String
    ''' <summary>
    ''' Baseline snapshot from the previous locate. Its length stays 1 until the first locate
    ''' replaces it, and that length check is what suppresses history logging on the first record.
    ''' </summary>
    Private _vetorDadosAnterior(0) As String
    ''' <summary>
    ''' txtCodigo value captured together with _vetorDadosAnterior. Differences are logged only when
    ''' the record being located has this same code, so changing records never compares one armament
    ''' against another.
    ''' </summary>
    Private _codigoVetorAnterior As String = ""

    ''' <summary>
    ''' Repository shared by the product-duplicate checks, Gravar and Excluir. ObterDetalhamentoGrid
    ''' builds its own instance instead of using this one.
    ''' </summary>
    Private _estoqueRepositorio As EstoqueRepositorio = New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    ''' <summary>
    ''' Command codes accepted by ControlarBotoes: add clears the fields for a new entry, alter
    ''' unlocks the loaded record, and locate switches to read-only view.
    ''' </summary>
    Private Const _adicionarRegistro As Byte = 1
    Private Const _alterarRegistro As Byte = 2
    Private Const _localizarRegistro As Byte = 3

    ''' <summary>
    ''' Public values set just before frmArmamentoNumeroSerie is opened. Adicionar sets True with
    ''' the product code from txtProduto. A grid double-click sets False with the Codigo value of
    ''' the clicked row.
    ''' </summary>
    Public _novoRegistro As Boolean = True
    Public _codigoProduto As Integer = 0

#Region "SETUP DO FORMULÁRIO"

    ''' <summary>
    ''' Closing the form releases the permissions recordset and the form's resources.
    ''' </summary>
    Private Sub frmArmamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub frmArmamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab order is fixed across the layout before any field is filled or focused.
        Dim tabOrder As New TabOrderManager(Me)
        Try
            tabOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions must be in _tbPermissoes before anything below, or any later call,
            ' reaches ControlarBotoes or FormClosing.
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, barMenu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            ' Defaults for an empty form. The capacity "0" is not empty, so it passes the
            ' required-field check in ValidarDadosInformados as long as it stays there. Tipo de
            ' uso starts on its second item, the same index that Novo restores.
            txtCapacidade.Text = "0"
            cmbTipoUso.SelectedIndex = 1
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza Do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards every key with its Shift state. ExecutarAcaoTeclaAtalho ignores every shortcut
    ''' while Shift is held.
    ''' </summary>
    Private Sub frmArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmArmamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Offers to save only for users with X_Alterar, and only while a record is being added or
    ''' edited (btnEditar disabled). Yes closes only if Gravar succeeds. No discards the edits and
    ''' clears error icons. Cancel keeps the form open. For the MDI-closing reason, which the Escape
    ''' handler also simulates, the form disposes itself explicitly.
    ''' </summary>
    Private Sub frmArmamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Without X_Alterar, none of this block runs. No prompt appears, and the close
            ' continues with whatever Cancel value it arrived with.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btnEditar.Enabled Then
                    ' DefaultButton3 makes Cancel the default answer, so pressing Enter neither
                    ' saves nor throws away the edits.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                ' Dispose is called only when the close comes through
                                ' MdiFormClosing. This includes the synthetic event that
                                ' barMenu_KeyDown raises on Escape, where Dispose is what actually
                                ' removes the form.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If

                        Case MsgBoxResult.No
                            ' The ErrorProvider belongs to the main form and is shared, so the
                            ' validation icons left by this form are cleared there when edits are
                            ' discarded.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If
                End If

            End If

        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "BARRA DE FERRAMENTAS"

#Region "BOTÕES PADRÕES"

    ''' <summary>
    ''' Serial numbers can be added only from edit mode. btnNovo_Click disables the button again,
    ''' because a new record has no code to attach items to.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Try
            Alterar()
            btnAdicionarItem.Enabled = True
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            Excluir()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Try
            Pesquisar()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            Gravar()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try
            Cancelar()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_ARMAMENTO", "")
    End Sub

    Private Sub btnHistoricoAlteracoes_Click(sender As Object, e As EventArgs) Handles btnHistoricoAlteracoes.Click
        ' The change log is opened only for a saved record. The table name and code are handed
        ' over through the globals frm_Nome and Codigo_Pesquisado before the log search opens.
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_ARMAMENTO"
            Codigo_Pesquisado = txtCodigo.Text
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

#End Region

#Region "BOTÕES ADICIONAIS"

    ''' <summary>
    ''' Novo(True) may prompt to save the current entry first. The serial-number grid is then
    ''' reloaded, and with an empty product it asks for product 0.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Try
            Novo(True)
            btnAdicionarItem.Enabled = False
            ' Refreshes the grid so it no longer shows serial numbers of the record that was on
            ' screen before.
            CarregarGridNumeroSerie()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Product search that lists only materials with CD_CONTROLE_ARMAMENTO &lt;&gt; 0, the same
    ''' filter used when the product code is validated.
    ''' </summary>
    Private Sub btnProduto_Click(sender As Object, e As EventArgs) Handles btnProduto.Click
        Try
            frm_Nome = Me.Name
            ' Resetting the code to 0 first means a cancelled search returns 0.
            ' ObterPesquisaProduto("0") then blanks both the product field and its label.
            Codigo_Pesquisado = 0

            Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisa de Produto"
            parametro.AdicionarColunaGrid("Código", "CD_MATERIAL", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Descrição", "DS_MATERIAL", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametro.tabelaPesquisa = "TBL_MATERIAIS"
            parametro.sqlPesquisa = "SELECT CD_MATERIAL, DS_MATERIAL FROM TBL_MATERIAIS WHERE CD_CONTROLE_ARMAMENTO <> 0"

            Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
            frm.ShowDialog()

            ' btnNovo is passed so ObterPesquisaProduto can tell when the form is in add mode
            ' (Novo disabled) and jump to an armament that already uses the chosen product.
            ObterPesquisaProduto(Codigo_Pesquisado.ToString(), btnNovo)
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Model search. Only a positive selected code fills the field and label, so cancelling leaves
    ''' the current model unchanged.
    ''' </summary>
    Private Sub btnModelos_Click(sender As Object, e As EventArgs) Handles btnModelos.Click
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
        parametro.tituloFormulario = "Pesquisa de Modelo"
        parametro.AdicionarColunaGrid("Código", "CD_MODELO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Descrição", "DS_MODELO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        parametro.tabelaPesquisa = "TBL_MATERIAIS_MODELO"
        parametro.sqlPesquisa = "SELECT CD_MODELO, DS_MODELO FROM TBL_MATERIAIS_MODELO"

        Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
        frm.ShowDialog()

        ' BuscaNomePesquisaSecundaria receives the selected code and fills lblModelos and
        ' txtModelos from TBL_MATERIAIS_MODELO.
        If Codigo_Pesquisado > 0 Then
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MATERIAIS_MODELO", lblModelos, txtModelos, "DS_MODELO", "CD_MODELO", "", True, False)
        End If
    End Sub

    Private Sub btnMedidas_Click(sender As Object, e As EventArgs) Handles btnMedidas.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisa de Medida"
            parametro.AdicionarColunaGrid("Código", "CD_MEDIDA", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Descrição", "DS_MEDIDA", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametro.tabelaPesquisa = "TBL_MATERIAIS_MEDIDAS"
            parametro.sqlPesquisa = "SELECT CD_MEDIDA, DS_MEDIDA FROM TBL_MATERIAIS_MEDIDAS"

            Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
            frm.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MATERIAIS_MEDIDAS", lblMedidas, txtMedidas, "DS_MEDIDA", "CD_MEDIDA", "", True, False)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCalibre_Click(sender As Object, e As EventArgs) Handles btnCalibre.Click
        PesquisaCalibre(lblCalibre, txtCalibre)
    End Sub

    ''' <summary>
    ''' Takes the label and textbox as parameters, so the same calibre search can fill any pair.
    ''' btnCalibre_Click and txtCalibre_KeyDown pass the calibre controls.
    ''' </summary>
    Private Sub PesquisaCalibre(ByVal lbl As Control, ByVal txt As Control)
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisa de Calibre"
            parametro.AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametro.tabelaPesquisa = "TBL_CALIBRES_ARMAMENTOS"
            parametro.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_CALIBRES_ARMAMENTOS"

            Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
            frm.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CALIBRES_ARMAMENTOS", lbl, txt, "DS_DESCRICAO", "CD_CODIGO", "", True, False)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#Region "MÉTODOS AUXILIARES"

    ''' <summary>
    ''' Builds the SELECT for the armament search. The aliases PRODUTO, MODELO, MEDIDAS and CALIBRES
    ''' must match the column names that ChamarFormularioPesquisa adds to the grid.
    ''' </summary>
    Private Function RetornarDadosArmamento() As String
        Dim sbSql As StringBuilder = New StringBuilder()

        sbSql.AppendLine("SELECT TBL_ARMAMENTO.CD_CODIGO,")
        sbSql.AppendLine("       TBL_ARMAMENTO.CD_PRODUTO,")
        sbSql.AppendLine("       PRODUTO.DS_MATERIAL,")
        sbSql.AppendLine("       TBL_ARMAMENTO.CD_MODELO,")
        sbSql.AppendLine("       MODELO.DS_MODELO,")
        sbSql.AppendLine("       TBL_ARMAMENTO.CD_MEDIDA,")
        sbSql.AppendLine("       MEDIDAS.DS_MEDIDA,")
        sbSql.AppendLine("       TBL_ARMAMENTO.CD_CALIBRE,")
        sbSql.AppendLine("       CALIBRES.DS_DESCRICAO")
        sbSql.AppendLine("FROM TBL_ARMAMENTO ")

        ' LEFT JOINs keep armaments whose product, model, measure or calibre has no matching row.
        ' Their descriptions come back empty instead of the row being dropped.
        sbSql.AppendLine("LEFT JOIN TBL_MATERIAIS PRODUTO ON PRODUTO.CD_MATERIAL = TBL_ARMAMENTO.CD_PRODUTO")
        sbSql.AppendLine("LEFT JOIN TBL_MATERIAIS_MODELO MODELO ON MODELO.CD_MODELO = TBL_ARMAMENTO.CD_MODELO")
        sbSql.AppendLine("LEFT JOIN TBL_MATERIAIS_MEDIDAS MEDIDAS ON MEDIDAS.CD_MEDIDA = TBL_ARMAMENTO.CD_MEDIDA")
        sbSql.AppendLine("LEFT JOIN TBL_CALIBRES_ARMAMENTOS CALIBRES ON CALIBRES.CD_CODIGO = TBL_ARMAMENTO.CD_CALIBRE")

        Return sbSql.ToString()
    End Function

    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        ' An empty field or the code already on screen does nothing. _codigoAtual.ToString() turns
        ' the 0 left by Novo into "0", so typing "0" on a new form is also skipped.
        If txtCodigo.Text <> "" AndAlso Not (txtCodigo.Text = _codigoAtual.ToString()) Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub txtProduto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtProduto.Validating
        ' Runs the same product lookup as the search button, so typing a product code while adding
        ' can also jump to the armament that already uses it.
        ObterPesquisaProduto(txtProduto.Text, btnNovo)
    End Sub

    ''' <summary>
    ''' Puts the code into txtProduto and resolves its label with the armament filter. Then, in add
    ''' mode (btnNovo disabled) and with a numeric code, it asks the repository for armaments with
    ''' that product and 0 as the second argument. If any exist, LocalizarPorMaterial loads that
    ''' armament. For example, choosing product 15 while adding shows the existing armament of
    ''' product 15 rather than starting a second one.
    ''' </summary>
    Private Sub ObterPesquisaProduto(ByVal codigoProduto As String, ByVal botaoNovo As ToolStripButton)
        txtProduto.Text = codigoProduto
        ' A code that is not a positive number, such as "" or "0", clears both the textbox and the
        ' label here.
        RetornarPesquisaTextBox(lblProduto, txtProduto, "TBL_MATERIAIS", "DS_MATERIAL", "CD_MATERIAL", "CD_CONTROLE_ARMAMENTO <> 0")

        If IsNumeric(codigoProduto) AndAlso botaoNovo.Enabled = False Then
            Dim lista As List(Of Mivorio.Empresarial.Entities.Estoque.Cadastros.Armamento) = _estoqueRepositorio.ObterArmamento(CInt(codigoProduto), 0)
            If lista.Count > 0 Then
                LocalizarPorMaterial(codigoProduto)
            End If
        End If
    End Sub

    Private Sub txtModelos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtModelos.Validating
        RetornarPesquisaTextBox(lblModelos, txtModelos, "TBL_MATERIAIS_MODELO", "DS_MODELO", "CD_MODELO")
    End Sub

    Private Sub txtMedidas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMedidas.Validating
        RetornarPesquisaTextBox(lblMedidas, txtMedidas, "TBL_MATERIAIS_MEDIDAS", "DS_MEDIDA", "CD_MEDIDA")
    End Sub

    Private Sub txtCalibre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCalibre.Validating
        RetornarPesquisaTextBox(lblCalibre, txtCalibre, "TBL_CALIBRES_ARMAMENTOS", "DS_DESCRICAO", "CD_CODIGO")
    End Sub

    Private Sub txtGrupoMapaArmamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGrupoMapaArmamento.Validating
        RetornarPesquisaTextBox(lblGrupoMapaArmamento, txtGrupoMapaArmamento, "TBL_GRUPO_MAPA_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
    End Sub

    ''' <summary>
    ''' Re-resolves all six description labels from the codes that a locate or a reset just put in
    ''' the textboxes. Unlike the product field's Validating handler, the product lookup here passes
    ''' no CD_CONTROLE_ARMAMENTO filter.
    ''' </summary>
    Private Sub RetornarDescricaoLabels()
        RetornarPesquisaTextBox(lblProduto, txtProduto, "TBL_MATERIAIS", "DS_MATERIAL", "CD_MATERIAL")
        RetornarPesquisaTextBox(lblModelos, txtModelos, "TBL_MATERIAIS_MODELO", "DS_MODELO", "CD_MODELO")
        RetornarPesquisaTextBox(lblMedidas, txtMedidas, "TBL_MATERIAIS_MEDIDAS", "DS_MEDIDA", "CD_MEDIDA")
        RetornarPesquisaTextBox(lblCalibre, txtCalibre, "TBL_CALIBRES_ARMAMENTOS", "DS_DESCRICAO", "CD_CODIGO")
        RetornarPesquisaTextBox(lblGrupoMapaArmamento, txtGrupoMapaArmamento, "TBL_GRUPO_MAPA_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
        RetornarPesquisaTextBox(lblTipoArmamento, txtTipoArmamento, "TBL_TIPO_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
    End Sub

    Private Sub btnGrupoMapaArmamento_Click(sender As Object, e As EventArgs) Handles btnGrupoMapaArmamento.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisae Grupo Mapa Armamentos"
            parametro.AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametro.tabelaPesquisa = "TBL_GRUPO_MAPA_ARMAMENTO"
            parametro.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_GRUPO_MAPA_ARMAMENTO"

            Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
            frm.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_GRUPO_MAPA_ARMAMENTO", lblGrupoMapaArmamento, txtGrupoMapaArmamento, "DS_DESCRICAO", "CD_CODIGO", "", True, False)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The configurable search key Cd_Campo_Pesq opens the same product search as the button. The
    ''' other lookup fields follow the same pattern.
    ''' </summary>
    Private Sub txtProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProduto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnProduto_Click(sender, e)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProduto.KeyPress
        ' Each lookup textbox filters typed characters through Letras with the same second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtModelos_KeyDown(sender As Object, e As KeyEventArgs) Handles txtModelos.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnModelos_Click(sender, e)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtModelos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtModelos.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtMedidas_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMedidas.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnMedidas_Click(sender, e)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtMedidas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMedidas.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtCalibre_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCalibre.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnCalibre_Click(sender, e)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCalibre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCalibre.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtGrupoMapaArmamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGrupoMapaArmamento.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtGrupoMapaArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGrupoMapaArmamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnGrupoMapaArmamento_Click(sender, e)
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the repository for the serial-number data of the product in txtProduto, or of 0 when
    ''' the field is empty. The result is returned untyped and is used directly as the grid's
    ''' DataSource.
    ''' </summary>
    Private Function ObterDetalhamentoGrid()
        Dim repositorioEstoque As New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Return repositorioEstoque.ObterDadosNumeroSerie(If(txtProduto.Text = "", 0, txtProduto.Text))
    End Function

    ''' <summary>
    ''' Type search with multiple selection enabled. Instead of Codigo_Pesquisado, it reads
    ''' SelecionouRegistroPesquisa and codigos_Pesquisados, and it does not reset those globals
    ''' before opening the dialog.
    ''' </summary>
    Private Sub btnTipoArmamento_Click(sender As Object, e As EventArgs) Handles btnTipoArmamento.Click
        Try
            Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisa de Tipo de Armamento"
            parametro.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametro.tabelaPesquisa = "TBL_TIPO_ARMAMENTO"
            parametro.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_TIPO_ARMAMENTO"
            parametro.habilitaMultSelecao = True

            Dim frm As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametro, 0)
            frm.ShowDialog()

            ' The selected codes are written to the field and then passed through
            ' RetornarPesquisaTextBox. That routine keeps the text only if it is a positive
            ' number, and otherwise blanks the field and its label.
            If SelecionouRegistroPesquisa Then
                txtTipoArmamento.Text = codigos_Pesquisados
                RetornarPesquisaTextBox(lblTipoArmamento, txtTipoArmamento, "TBL_TIPO_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTipoArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoArmamento.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            btnTipoArmamento_Click(sender, e)
        End If
    End Sub

    Private Sub txtTipoArmamento_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtTipoArmamento.Validating
        RetornarPesquisaTextBox(lblTipoArmamento, txtTipoArmamento, "TBL_TIPO_ARMAMENTO", "DS_DESCRICAO", "CD_CODIGO")
    End Sub

    ''' <summary>
    ''' Escape on the toolbar runs the closing logic with a synthetic MdiFormClosing event. That way
    ''' the save prompt appears and, unless the user cancels, the form disposes itself. The Cancel
    ''' flag of the synthetic event is not read afterwards.
    ''' </summary>
    Private Sub barMenu_KeyDown(sender As Object, e As KeyEventArgs) Handles barMenu.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' The reason must be MdiFormClosing because only that reason reaches the Me.Dispose
            ' calls in frmArmamento_FormClosing.
            Dim fce As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            frmArmamento_FormClosing(Me, fce)
        End If
    End Sub

#Region "AUXILIARES ROTINAS - Métodos auxiliares"

#Region "IMAGENS"

    ''' <summary>
    ''' Button images are taken by index from the main form's shared ImageList, so these indices
    ''' depend on the order of images in that list. barMenu also gets the list itself.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        barMenu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnSair.Image = frm_Principal.img_Menus.Images(9)
        btnHistoricoAlteracoes.Image = frm_Principal.img_Menus.Images(96)

        btnAdicionarItem.Image = frm_Principal.img_Menus.Images(64)

    End Sub

#End Region

#Region "LOCALIZAR E GRAVAR - Métodos auxiliares"

    ''' <summary>
    ''' Loads the armament linked to a product code instead of an armament code. Non-numeric input
    ''' returns silently. A product with no armament leaves the screen as it is, unlike Localizar,
    ''' which falls back to a new record.
    ''' </summary>
    Private Sub LocalizarPorMaterial(ByVal codigoMaterial As String)
        Try
            Dim codigoMaterialNumerico As Long
            If Not Long.TryParse(codigoMaterial, codigoMaterialNumerico) Then
                Exit Sub
            End If

            ' When this returns True, the controls hold the found row, so txtCodigo.Text now
            ' contains that armament's code. The snapshot taken in ControlarBotoes and
            ' _codigoAtual both depend on it.
            If LocalizarDadosPorTag(Me.Controls,
                                     "TBL_ARMAMENTO",
                                     "CD_PRODUTO",
                                     codigoMaterialNumerico.ToString()) Then

                ControlarBotoes(_localizarRegistro)
                _codigoAtual = txtCodigo.Text

                ' Fills the stb_Usuarios status bar with the registration details of the same row,
                ' selected by CD_PRODUTO.
                LocalizarDadosSobreCadastro("TBL_ARMAMENTO", stb_Usuarios, " CD_PRODUTO = " & codigoMaterialNumerico.ToString())
                RetornarDescricaoLabels()
                CarregarGridNumeroSerie()
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Loads an armament by code and puts the screen in view mode. Codes that are not numeric or
    ''' not found clear txtCodigo and start a new record through Novo(True), which may first ask to
    ''' save the pending entry. Gravar and Cancelar also come through here to reload a record.
    ''' </summary>
    Private Sub Localizar(ByVal codigo As String)
        Try
            Dim codigoNumerico As Long
            ' Long.TryParse guards the lookup. "abc" goes straight to the else branch, just like a
            ' valid number with no matching row.
            If Long.TryParse(codigo, codigoNumerico) AndAlso
               LocalizarDadosPorTag(Me.Controls,
                                     "TBL_ARMAMENTO",
                                     "CD_CODIGO",
                                     codigoNumerico.ToString()) Then

                ControlarBotoes(_localizarRegistro)
                _codigoAtual = txtCodigo.Text

                LocalizarDadosSobreCadastro("TBL_ARMAMENTO", stb_Usuarios, " CD_CODIGO = " & codigoNumerico.ToString())
                RetornarDescricaoLabels()
                CarregarGridNumeroSerie()
            Else
                ' The code is cleared before Novo, so a failed lookup never leaves an unknown code
                ' on a form that looks like a saved record.
                txtCodigo.Text = ""

                ' If Novo refuses (btnNovo disabled) or returns the result of a save prompt as
                ' False, the form is left as it is.
                If Not Novo(True) Then
                    Exit Sub
                End If

                ' Runs only if txtCodigo still holds a code different from _codigoAtual after
                ' Novo. The record in _codigoAtual is then reloaded and the form goes into edit
                ' mode.
                If txtCodigo.Text <> "" AndAlso Not (_codigoAtual = txtCodigo.Text) Then
                    Localizar(_codigoAtual)
                    ControlarBotoes(_alterarRegistro)
                End If

            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "MENUS - Métodos auxiliares"

    ''' <summary>
    ''' Keyboard shortcuts, active only without Shift. The Cd_ values are key codes defined outside
    ''' this form. Because Select Case takes the first matching case, F2 is checked before any of
    ''' them.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)

        If Not Shift Then

            Select Case KeyCode

                ' F2 enters edit mode only while the product field is disabled, meaning the record
                ' is being viewed and not already edited.
                Case Keys.F2
                    If Not txtProduto.Enabled Then
                        Alterar()
                    End If

                Case Cd_Cancelar
                    Cancelar()

                Case Cd_Editar
                    Alterar()

                Case Cd_Excluir
                    Excluir()

                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_ARMAMENTO", "")

                Case Cd_Novo
                    Novo(True)

                Case Cd_Pesquisar
                    Pesquisar()

                Case Cd_Sair
                    Me.Close()

                Case Cd_Salvar
                    Gravar()

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Saves the screen. It returns False when Save is disabled, when a required field is empty,
    ''' when the product already belongs to another armament, or when the write fails. On success it
    ''' stores the code, switches to view mode and reloads the record. An exception is reported, and
    ''' the function then returns Boolean's default, False.
    ''' </summary>
    Private Function Gravar() As Boolean
        Try
            If Not btnSalvar.Enabled Then
                Return False
            End If

            If Not ValidarDadosInformados() Then
                Return False
            End If

            ' Duplicate check. It passes the product and the current code ("0" for an unsaved
            ' record). A non-empty result blocks the save with a message. CInt is reached only
            ' after validation has ensured the product field is filled.
            Dim lista As List(Of Mivorio.Empresarial.Entities.Estoque.Cadastros.Armamento) = _estoqueRepositorio.ObterArmamento(CInt(txtProduto.Text), If(txtCodigo.Text <> "", txtCodigo.Text, "0"))
            If lista.Count > 0 Then
                MsgBox("O produto já está vinculado a um Armamento", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else

                ' The current txtCodigo, which is empty for a new record, is passed to the write.
                ' Afterwards txtCodigo is read as the record's code.
                If GravarDadosPorTag(Me.Controls,
                                     "TBL_ARMAMENTO",
                                     "CD_CODIGO",
                                     txtCodigo.Text) Then
                    _codigoAtual = txtCodigo.Text

                    ' This mode switch takes the snapshot of the edited screen. If the record was
                    ' previously located under the same code, the differences are logged to the
                    ' change history at this point, before the reload below.
                    ControlarBotoes(_localizarRegistro)

                    ' Reloads the saved row so the labels, the grid, the status bar and a fresh
                    ' snapshot match what is in the database.
                    Localizar(_codigoAtual)

                    Return True
                End If

            End If

            Return False
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless Editar is enabled, which happens only in view mode for a user with
    ''' X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(_alterarRegistro)
            txtProduto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With Excluir enabled and a numeric code, it asks for confirmation, deletes the product's
    ''' serial numbers, then deletes the armament, and resets to a blank record. Without a saved
    ''' code, it only asks whether to abandon the entry and then resets.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                ' DefaultButton2 makes No the default, so Enter does not confirm the deletion.
                If MsgBox(String.Format("Confirma exclusão do armamento de código {0} e seus números de séries vinculados?", txtCodigo.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' Serial numbers are removed by CD_MATERIAL before the armament. If that first
                ' delete throws, the armament is not removed, yet the form still resets below
                ' because the error is caught here.
                Try
                    Deleta_RegTabela("TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS", "CD_MATERIAL", txtProduto.Text)
                    _estoqueRepositorio.RemoverArmamento(txtCodigo.Text)
                Catch erro As Exception
                    Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", erro.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

                End Try

                ' Novo(False) skips the Novo permission check and the save prompt, since the
                ' record on screen has just been deleted.
                Novo(False)
            Else
                ' This branch also runs when Excluir is disabled, so it may ask to cancel even in
                ' view mode.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Novo(False)
            End If
        Catch erro As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", erro.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks all six required fields on every call, so each one gets its error icon set or
    ''' cleared. The answer then comes from Verifica_ErrorProvider scanning the whole form, not from
    ''' these six checks alone.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ValidarCampo(txtProduto, "É necessário informar o produto.")
        ValidarCampo(txtTipoArmamento, "É necessário informar o tipo armamento.")
        ValidarCampo(txtModelos, "É necessário informar o modelo.")
        ValidarCampo(txtCapacidade, "É necessário informar a capacidade.")
        ValidarCampo(txtMedidas, "É necessário informar a medida.")
        ValidarCampo(txtCalibre, "É necessário informar o calibre.")

        frm_Principal.st_Status.Text = "Pronto."

        ' On failure, the user is told and focus moves to a control that has an error icon.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False
        Else
            Return True

        End If
    End Function

    ''' <summary>
    ''' Only an empty string counts as missing. Whitespace such as " " passes. A filled field passes
    ''' an empty message, which replaces any earlier error text for it.
    ''' </summary>
    Private Sub ValidarCampo(ByVal campo As TextBox, ByVal mensagem As String)
        Provider_Erro(frm_Principal.ErrorProvider, campo, If(String.IsNullOrEmpty(campo.Text), mensagem, ""), ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Resets the form for a new entry and returns whether it did. With validarRegistro True, it
    ''' refuses when Novo is disabled and offers to save an unsaved entry first. Exceptions are
    ''' reported, and the function then returns Boolean's default, False.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Callers that have just deleted or abandoned the record pass False to skip both the
            ' permission check and the prompt.
            If validarRegistro Then

                If Not btnNovo.Enabled Then
                    Return False
                End If

                ' The prompt appears only in add or edit mode (Editar disabled, Salvar enabled)
                ' with a product filled in. Answering No falls through and discards the entry.
                If Not btnEditar.Enabled Then
                    If btnSalvar.Enabled Then
                        If Not txtProduto.Text = "" Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                If ValidarDadosInformados() Then
                                    ' After a Yes, the function returns the save result without
                                    ' clearing the form, so the saved record stays on screen
                                    ' rather than a blank one.
                                    Return Gravar()
                                Else
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The add mode clears the tagged fields. The labels are then re-resolved from the now
            ' empty codes, which blanks them.
            ControlarBotoes(_adicionarRegistro)
            RetornarDescricaoLabels()
            _codigoAtual = 0
            cmbTipoUso.SelectedIndex = 1

            frm_Principal.st_Status.Text = "Pronto."
            Return True

        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' A saved record is reloaded from the database, dropping unsaved edits. An unsaved entry is
    ''' wiped back to a new blank record without any prompt.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(_adicionarRegistro)
        End If
    End Sub

    ''' <summary>
    ''' Opens the serial-number form for the current product. It needs both a code and a product,
    ''' and returns Nothing in every case. The grid is reloaded once CentraMDIFilho returns.
    ''' </summary>
    Private Function Adicionar()

        If (txtCodigo.Text = "" Or txtProduto.Text = "") Then Return Nothing

        _novoRegistro = True
        _codigoProduto = CInt(txtProduto.Text)
        CentraMDIFilho(frm_Principal, frmArmamentoNumeroSerie, 2)
        CarregarGridNumeroSerie()

    End Function

    ''' <summary>
    ''' Offers to save a pending entry before searching. A save that fails stops the search so the
    ''' entry is not lost. Answering No discards it. A positive code returned by the search is then
    ''' loaded.
    ''' </summary>
    Private Sub Pesquisar()

        Try
            Dim salvou As Boolean = True

            If txtProduto.Text <> "" Then
                If Not btnEditar.Enabled Then
                    ' DefaultButton2 makes No the default, so Enter goes on to the search without
                    ' saving.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        salvou = Gravar()
                    End If
                End If
            End If

            ' salvou stays True when nothing was pending or the user declined to save, so only a
            ' failed Gravar blocks the search.
            If salvou Then
                ChamarFormularioPesquisa()
                If Codigo_Pesquisado > 0 Then
                    Localizar(Codigo_Pesquisado)
                End If
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The single place that sets the form's mode. It switches field editability with
    ''' Habilita_Campo, sets the buttons from the permission fields, and in view mode takes the
    ''' snapshot used for the change history. Both GoTo jumps skip to the status reset at Fim.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three permissions gets a read-only form in every mode, and
            ' the requested command is ignored.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
                        Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
                        Not _tbPermissoes.Fields("X_ALTERAR").Value Then

                Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
                GoTo Fim
            End If

            ' Habilita_Campo receives 1 in edit mode and 2 in view mode. In add mode it receives 1
            ' or 2 depending on X_INCLUIR.
            Select Case Comando
                Case _adicionarRegistro
                    ' IIf returns Object, and that value is passed straight to Habilita_Campo.
                    Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    ' Excluir stays available in add mode so Excluir() can take its abandon-entry
                    ' branch, but only when the user has both include and delete rights.
                    btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                    ' Clears the tagged controls and any leftover error icons before focus goes to
                    ' the product field.
                    InicializaCamposPorTag(Me.Controls)
                    frm_Principal.ErrorProvider.Clear()

                    txtProduto.Focus()

                Case _alterarRegistro
                    If Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                        GoTo Fim
                    End If

                    Habilita_Campo(1, Me)
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                    btnSalvar.Enabled = True

                    SetarFocoBarMenu(Me, barMenu)
                    ' The code field is disabled after Habilita_Campo has run, so the key cannot
                    ' change while the record is being edited.
                    txtCodigo.Enabled = False
                    txtProduto.Focus()

                Case _localizarRegistro
                    ' View mode: nothing is editable, Editar and Novo follow the permissions, and
                    ' Salvar, Cancelar and Excluir are off.
                    Habilita_Campo(2, Me)
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                    btnSalvar.Enabled = False

                    SetarFocoBarMenu(Me, barMenu)
                    frm_Principal.ErrorProvider.Clear()

                    ' Snapshot of the screen taken whenever a record is shown. When an earlier
                    ' snapshot of the same record exists, the two are compared and the differences
                    ' are written to the change history of TBL_ARMAMENTO.
                    _vetorDadosAtual = Carrega_Vetor_Dados_Tela(Me)

                    ' Both vectors start with one element, so the first record located after the
                    ' form opens only takes a snapshot and logs nothing. After that, a locate
                    ' compares against the previous snapshot when it belongs to the same record.
                    If _vetorDadosAnterior.Length > 1 AndAlso _codigoVetorAnterior = txtCodigo.Text Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_ARMAMENTO", txtCodigo.Text, _vetorDadosAtual, _vetorDadosAnterior)
                    End If

                    _vetorDadosAnterior = _vetorDadosAtual
                    _codigoVetorAnterior = txtCodigo.Text

            End Select

' Reached by both GoTo paths and by normal flow, so the status bar returns to "Pronto." unless an
' exception is thrown.
Fim:

            frm_Principal.st_Status.Text = "Pronto."
        Catch erro As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", erro.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Called from FormClosed. It closes the recordset only if it is still open, then drops it and
    ''' hands the form to Libera_Form.
    ''' </summary>
    Private Sub LiberarRecursos()
        ' 1 is ADO's open state, so calling Close on an already closed recordset is avoided.
        If _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
        End If

        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub

#End Region

    ''' <summary>
    ''' Resolves a lookup field's label. A positive whole number is looked up with the optional
    ''' filter. "", "0", "-3" or "abc" blank both controls. "1.5" passes IsNumeric, but
    ''' Convert.ToInt32 throws on it, so it ends up in the Catch.
    ''' </summary>
    Private Sub RetornarPesquisaTextBox(ByVal labelTexto As Label, ByVal campoTexto As TextBox, ByVal tabela As String, ByVal descricao As String, ByVal codigo As String, Optional ByVal filtro As String = "")
        Try
            Dim valorTexto As String = campoTexto.Text
            ' AndAlso keeps Convert.ToInt32 from running on text that IsNumeric has already
            ' rejected.
            If IsNumeric(valorTexto) AndAlso Convert.ToInt32(valorTexto) > 0 Then
                BuscaNomePesquisaSecundaria(valorTexto, tabela, labelTexto, campoTexto, descricao, codigo, filtro, True, False)
            Else
                campoTexto.Text = ""
                labelTexto.Text = ""
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the armament search built on RetornarDadosArmamento. Codigo_Pesquisado is reset to 0
    ''' first, so after the dialog closes Pesquisar can tell whether a row was chosen. The function
    ''' itself returns nothing useful.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim parametro As ParametrosPesquisa = New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisa de Armamentos"
            ' The field names combine the SQL aliases with column names. They have to stay in step
            ' with the SELECT and joins in RetornarDadosArmamento.
            parametro.AdicionarColunaGrid("Código", "ARMAMENTO.CD_CODIGO", False, 80, True, False, DataGridViewContentAlignment.MiddleCenter)
            parametro.AdicionarColunaGrid("Cód. Produto", "PRODUTO.CD_PRODUTO", False, 80, True, False, DataGridViewContentAlignment.MiddleCenter)
            parametro.AdicionarColunaGrid("Produto", "PRODUTO.DS_MATERIAL", False, 500, True, True, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Cód. Modelo", "ARMAMENTO.CD_MODELO", False, 80, True, False, DataGridViewContentAlignment.MiddleCenter)
            parametro.AdicionarColunaGrid("Modelo", "MODELO.DS_MODELO", False, 200, True, True, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Cód. Medida", "ARMAMENTO.CD_MEDIDA", False, 80, True, False, DataGridViewContentAlignment.MiddleCenter)
            parametro.AdicionarColunaGrid("Medida", "MEDIDAS.DS_MEDIDA", False, 200, True, True, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Cód. Calibre", "ARMAMENTO.CD_CALIBRE", False, 80, True, False, DataGridViewContentAlignment.MiddleCenter)
            parametro.AdicionarColunaGrid("Calibre", "CALIBRES.DS_DESCRICAO", False, 200, True, True, DataGridViewContentAlignment.NotSet)

            parametro.tabelaPesquisa = "TBL_ARMAMENTO"
            parametro.sqlPesquisa = RetornarDadosArmamento()

            Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
            frm.ShowDialog()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

#Region "NÚMEROS DE SÉRIE"

    ''' <summary>
    ''' Public so that code outside this form can refresh the grid. Within the form, it is called
    ''' after a locate, after Novo, and after the serial-number form closes.
    ''' </summary>
    Public Sub CarregarGridNumeroSerie()
        Try
            dgvDetalhamento.DataSource = ObterDetalhamentoGrid()
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnAdicionarItem_Click(sender As Object, e As EventArgs) Handles btnAdicionarItem.Click
        Adicionar()
    End Sub

    ''' <summary>
    ''' Opens the serial-number form to edit the clicked row, unless that row already has stock
    ''' movement. The code passed is the row's Codigo cell, not the product code.
    ''' </summary>
    Private Sub dgvDetalhamento_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvDetalhamento.CellMouseDoubleClick
        Try
            ' The Estoque check is a substring match on the cell text, so any value containing
            ' "Sim" blocks editing.
            If dgvDetalhamento.CurrentRow.Cells("Estoque").Value.ToString().Contains("Sim") Then
                MsgBox("Não é possível editar lançamentos com movimentação de estoque!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                _novoRegistro = False
                _codigoProduto = CInt(dgvDetalhamento.CurrentRow.Cells("Codigo").Value)
                Centra_Pesquisa(frmArmamentoNumeroSerie, "", False, False)
                CarregarGridNumeroSerie()
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
