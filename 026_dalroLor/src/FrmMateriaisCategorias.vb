' Maintains the links between one material and its categories, stored as rows of
' TBL_MATERIAIS_CATEGORIAS and listed in a grid filtered by the material passed to the
' constructor. Controls whose Tag maps to a column are filled and saved through the
' FuncoesPraticagem tag helpers, keyed by the record code in lblCodigo. Each action (new, edit,
' save, cancel, delete, locate) ends in ControlarBotoes, which switches between add, edit and view
' modes using the permission recordset loaded in Load. That recordset must exist before any mode
' switch. Search dialogs hand their results back through shared globals such as Codigo_Pesquisado
' and frm_Nome.
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports System.ComponentModel
Imports System.Text

Public Class FrmMateriaisCategorias
#Region "Declaração de Variáveis"
    Dim _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Code of the last record located or saved, or 0 after Novo; Localizar compares it with
    ''' lblCodigo to decide whether to reload the previous record.
    ''' </summary>
    Dim codigoAtual As Object = 0

    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}
    Dim _codigoMaterial As Integer
    Dim _descricaoMaterial As String

    ''' <summary>
    ''' Mode codes passed to ControlarBotoes: 1 add, 2 edit, 3 view after a record is located or
    ''' saved.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3
#End Region

#Region "Métodos Privados"
    Private Sub CarregarIconeBotoes()
        Try
            With Me
                ' Icons come by index from the main form's shared ImageList, so those positions
                ' must stay in step with that list.
                .bar_Menu.ImageList = frm_Principal.img_Menus
                .btnNovo.Image = frm_Principal.img_Menus.Images(0)
                .btnEditar.Image = frm_Principal.img_Menus.Images(1)
                .btnExcluir.Image = frm_Principal.img_Menus.Images(2)
                .btnSalvar.Image = frm_Principal.img_Menus.Images(5)
                .btnCancelar.Image = frm_Principal.img_Menus.Images(6)
                .btnInformacao.Image = frm_Principal.img_Menus.Images(8)
                .btnSair.Image = frm_Principal.img_Menus.Images(9)
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Any shortcut pressed with Shift held is ignored.
        If Shift Then Exit Sub

        Select Case KeyCode
            Case Variaveis.Cd_InfoTab
                Informacao_Tabelas(Me, "", "")
            Case Variaveis.Cd_Salvar
                Gravar()
            Case Variaveis.Cd_Cancelar
                Cancelar()
            Case Variaveis.Cd_Editar
                Alterar()
            Case Variaveis.Cd_Sair
                Me.Close()
            Case Variaveis.Cd_Novo
                Novo(True)
            ' F5 opens the search button that belongs to the focused text box.
            Case Keys.F5
                ChamarPesquisasSecundariosDigitacao()
        End Select
    End Sub

    Private Sub LiberarRecursos()
        LiberarForm(Me)
    End Sub


    Sub LiberarForm(Formulario As Form)
        Try
            ' Clears the shared globals that name the active and calling form before disposing it,
            ' so later searches do not see this form as the caller.
            Variaveis.frm_Nome = ""
            Variaveis.frm_Chamou = ""
            frm_Principal.st_Status.Text = "Liberando Módulo da Memória."
            Application.DoEvents()
            Formulario.Dispose()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Private Sub ChamarPesquisasSecundariosDigitacao()
        If TypeOf Me.ActiveControl Is TextBox Then
            ' Pairs a text box with its button by name, e.g. txtCodigoCategoria becomes
            ' btnCodigoCategoria; the first match is cast to Button and clicked.
            Dim botoes As Control() = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)
            If botoes.Count > 0 Then
                DirectCast(botoes.First, Button).PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Puts the form in add mode and sets codigoAtual to 0. With validarRegistro False every check
    ''' is skipped; Load and the delete path use that. With checks on, it returns False when New is
    ''' disabled, or when the user chooses to save and validation or saving fails.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        System.Windows.Forms.Application.DoEvents()
        If validarRegistro Then
            If Not btnNovo.Enabled Then
                Return False
            End If
            ' Edit disabled and Save enabled means add or edit mode; together with a code in
            ' lblCodigo it marks an open record that may need saving. Answering No discards it.
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso lblCodigo.Text <> "" Then
                Dim resp As MsgBoxResult = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                If resp = MsgBoxResult.Yes Then
                    If Not FiltrosValidos() Then
                        Return False
                    End If
                    If Not Gravar() Then Return False
                End If
            End If
        End If
        ControlarBotoes(ADICIONAR_REGISTRO)
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Alterar()
        If btnEditar.Enabled = False Then Exit Sub

        ControlarBotoes(ALTERAR_REGISTRO)
        txtCodigoCategoria.Focus()
    End Sub

    Private Sub Cancelar()
        ' Carrego Registro Anterior
        If IsNumeric(lblCodigo.Text) Then
            Call Localizar(lblCodigo.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub
    Private Sub Pesquisar()
        Dim resp As MsgBoxResult
        Dim gravou As Boolean = True

        ' The save prompt only appears while a record is open in add or edit mode; if saving fails
        ' the search is skipped.
        If lblCodigo.Text <> "" Then
            If btnEditar.Enabled = False Then
                resp = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If resp = MsgBoxResult.Yes Then gravou = Gravar()
            End If
        End If
        If gravou Then
            frm_Nome = Me.Name
            ' The search dialog is expected to leave the chosen code in Codigo_Pesquisado, which
            ' is then passed to Localizar.
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()
            Localizar(Codigo_Pesquisado)
        End If
    End Sub

    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled Then Return False
        If Not FiltrosValidos() Then Return False

        ' Writes every tagged control to TBL_MATERIAIS_CATEGORIAS under the code in lblCodigo. On
        ' success the record is read back, the form goes to view mode and the grid is refreshed,
        ' so it shows the saved row.
        If FuncoesPraticagem.GravarDadosPorTag(Me.Controls, "TBL_MATERIAIS_CATEGORIAS", "CD_CODIGO", Me.lblCodigo.Text) Then
            codigoAtual = Me.lblCodigo.Text
            LocalizarDadosPorTag(Me.Controls, "TBL_MATERIAIS_CATEGORIAS", "CD_CODIGO", Me.lblCodigo.Text)
            ControlarBotoes(LOCALIZAR_REGISTRO)
            PesquisarDadosGrid()
            Gravar = True
        Else
            Gravar = False
        End If
    End Function

    Private Sub Excluir()
        Dim Msg_Certeza As String

        ' The delete path needs both the Delete button enabled and a numeric record code;
        ' otherwise the Else branch treats the action as discarding an unsaved entry.
        If btnExcluir.Enabled = True And IsNumeric(lblCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' Reads the e-commerce flag of the category typed in txtCodigoCategoria, not of the
            ' link record; a True value blocks deletion before any confirmation.
            Dim x As Boolean = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_INTEGRAR_ECOMMERCE FROM TBL_CATEGORIA_MATERIAL WHERE CD_CATEGORIA = {txtCodigoCategoria.Text}")

            If x Then
                MsgBox($"Categorias vinculadas ao ecommerce não podem ser excluídas.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            Else

                Msg_Certeza = $"Confirma Exclusão da Categoria de código {lblCodigo.Text}?"

                If MsgBox(Msg_Certeza, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Loading_Inicia only runs once the user confirms; the early exits above return
                ' before it.
                Call Procedures.Loading_Inicia(False)

                Try
                    Call Procedures.Deleta_RegTabela("TBL_MATERIAIS_CATEGORIAS", "CD_CODIGO", lblCodigo.Text)
                    PesquisarDadosGrid()

                Catch ex As Exception
                    Call Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Me.Name, Nothing)
                End Try

                ' After deletion, or after a failed one reported by Trata_Erros, the form is reset
                ' to a blank add mode without prompting.
                Call Novo(False)

            End If
        Else
            Msg_Certeza = "Cancelar Cadastro?"
            If MsgBox(Msg_Certeza, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Call Novo(False)
        End If
        ' Reached by both the delete path and the discard path.
        Call Procedures.Loading_Fim(False)
    End Sub

    ''' <summary>
    ''' On a match it fills the tagged controls and the category description, switches to view mode,
    ''' loads the audit data into stb_Usuarios and stores the code in codigoAtual.
    ''' </summary>
    Private Sub Localizar(codigoCategoria As String)
        If FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_MATERIAIS_CATEGORIAS", "CD_CODIGO", codigoCategoria) Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCodigoCategoria.Text, "TBL_CATEGORIA_MATERIAL", lblCategoria, txtCodigoCategoria, "DS_CATEGORIA", "CD_CATEGORIA", "", True, False)
            ControlarBotoes(LOCALIZAR_REGISTRO)
            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_MATERIAIS_CATEGORIAS", stb_Usuarios, $" CD_CODIGO = {codigoCategoria}")
            codigoAtual = lblCodigo.Text
        Else 'se nenhum registro foi encontrado com o código informado, vamos exibir um novo registro mas não o salvamos.
            ' Clearing the code first keeps Novo from offering to save the record that was not
            ' found.
            Me.lblCodigo.Text = String.Empty
            If Novo(True) Then
                ' If after Novo the label holds a code different from codigoAtual, the previous
                ' record is reloaded and opened in edit mode.
                If Me.lblCodigo.Text <> "" AndAlso Not codigoAtual = Me.lblCodigo.Text Then
                    Call Localizar(codigoAtual)
                    Me.ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If

    End Sub

    Private Function FiltrosValidos() As Boolean
        ' Runs the category validation directly so its error state is current. It passes Nothing
        ' as the event arguments, which works because that handler never reads them.
        Me.txtCodigoCategoria_Validating(Me.txtCodigoCategoria, Nothing)
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()
        frm_Principal.st_Status.Text = "Pronto."
        ' Validation is judged only by whether any control on the form has an ErrorProvider
        ' message; the first such control gets focus.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function


    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of include, delete or alter rights, every field and action button is
            ' disabled, whatever mode was asked for.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then


                Call Me.HabilitarCampos(False)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        Call Me.HabilitarCampos(_tbPermissoes.Fields("X_INCLUIR").Value)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode Delete serves as "discard the new entry" (the Else branch of
                        ' Excluir), so it needs both include and delete rights.
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        ' Clears the tagged controls in the category group box, which empties
                        ' lblCodigo and the category fields for a fresh entry.
                        Call InicializaCamposPorTag(Me.gbxCategoria.Controls)
                        frm_Principal.ErrorProvider.Clear()
                        btnCodigoCategoria.Enabled = True
                        txtCodigoCategoria.Focus()

                    Case ALTERAR_REGISTRO
                        ' Without alter rights an edit request leaves the form in its current
                        ' state.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Call Me.HabilitarCampos(True)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            SetarFocoBarMenu(Me, bar_Menu)
                            btnCodigoCategoria.Enabled = True
                            txtCodigoCategoria.Focus()
                        End If

                    Case LOCALIZAR_REGISTRO
                        Call Me.HabilitarCampos(False)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                        ' The category search button is only usable in add or edit mode.
                        btnCodigoCategoria.Enabled = False
                        txtCodigoCategoria.Focus()
                End Select
            End If

            ' The record code box is always disabled after a mode change, which overrides
            ' HabilitarCampos.
            txtCodigo.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub HabilitarCampos(Optional habilitar As Boolean = True)
        Me.txtCodigo.Enabled = habilitar
        Me.txtCodigoCategoria.Enabled = habilitar
    End Sub
#End Region

#Region "Métodos Públicos"
    ''' <summary>
    ''' Lists every category with its parent's description via a self left join, turning the active
    ''' and e-commerce flags into 'SIM'/'NÃO', and shows them in the modal search dialog. It always
    ''' returns Nothing; the choice comes back through Codigo_Pesquisado.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim query As New StringBuilder()
        query.AppendLine("SELECT CATEGORIA.CD_CATEGORIA, CATEGORIA.DS_CATEGORIA, ")
        query.AppendLine("	CASE CATEGORIA.X_ATIVO")
        query.AppendLine("		WHEN 0 THEN	'NÃO'")
        query.AppendLine("		ELSE 'SIM' ")
        query.AppendLine("	END AS X_ATIVO,")
        query.AppendLine("	CASE CATEGORIA.X_INTEGRAR_ECOMMERCE")
        query.AppendLine("		WHEN 0 THEN	'NÃO'")
        query.AppendLine("		ELSE 'SIM' ")
        query.AppendLine("	END AS X_INTEGRAR_ECOMMERCE,")
        query.AppendLine("	CATEGORIA.CD_CATEGORIA_PAI , CATEGORIA_PAI.DS_CATEGORIA AS DS_CATEGORIA_PAI	")
        query.AppendLine("FROM TBL_CATEGORIA_MATERIAL CATEGORIA")
        query.AppendLine("LEFT JOIN TBL_CATEGORIA_MATERIAL CATEGORIA_PAI")
        query.AppendLine("	ON CATEGORIA_PAI.CD_CATEGORIA = CATEGORIA.CD_CATEGORIA_PAI")

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Armadores"
        parametros.AdicionarColunaGrid("Código", "CATEGORIA.CD_CATEGORIA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição", "CATEGORIA.DS_CATEGORIA", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Ativo", "X_ATIVO", False, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Ecommerce", "X_INTEGRAR_ECOMMERCE", False, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Código Pai", "CD_CATEGORIA_PAI", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Pai", "DS_CATEGORIA_PAI", True, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_CATEGORIA_MATERIAL"
        parametros.sqlPesquisa = query.ToString
        Dim TelaPesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
        TelaPesquisa.ShowDialog()
        TelaPesquisa.Dispose()

        Return Nothing
    End Function

#End Region

#Region "Eventos do Formulário"
    Private Sub FrmCategoriasMateriais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call LiberarRecursos()
    End Sub

    Private Sub FrmCategoriasMateriais_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab order is set before anything else so that the controls created by the designer
        ' are ordered across first.
        Dim tabOrder As nMivorio.TabOrder.TabOrderManager
        tabOrder = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            tabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            ' Loads the permission recordset that ControlarBotoes reads; it must run before Novo
            ' below, which switches modes.
            Call Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            Me.WindowState = FormWindowState.Maximized
            ' False skips the New-button and save-prompt checks, which cannot apply while the form
            ' is still loading.
            Novo(False)

            DesabilitarCamposCabecelho()
            ' The material header only shows the values given to the constructor and stays
            ' disabled; the grid query filters by txtCodigoMaterial.
            txtCodigoMaterial.Text = _codigoMaterial
            txtDescricaoMaterial.Text = _descricaoMaterial

            ' Grid columns come from the designer and bind by property name, so the query column
            ' names CD_CODIGO, DS_CATEGORIA and CD_CATEGORIA must match them.
            dgvCategorias.AutoGenerateColumns = False
            dgvCategorias.ReadOnly = False
            PesquisarDadosGrid()
        Catch ex As Exception
            Call Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the material whose categories are managed; the values are kept in fields and only
    ''' shown during Load.
    ''' </summary>
    Public Sub New(ByVal codigoMaterial As Integer, ByVal descricaoMaterial As String)

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()
        Me._codigoMaterial = codigoMaterial
        Me._descricaoMaterial = descricaoMaterial
        ' Adicione qualquer inicialização após a chamada InitializeComponent().

    End Sub

    Private Sub DesabilitarCamposCabecelho()
        txtDescricaoMaterial.Enabled = False
        txtCodigoMaterial.Enabled = False
    End Sub

    Private Sub FrmMateriaisCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub SomenteNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoCategoria.KeyPress, txtCodigo.KeyPress
        ' Each typed character is replaced by whatever Funcoes.Numeros returns for its character
        ' code. This applies to both code fields.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub FrmMateriaisCategorias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Lets Enter_Tab handle Enter presses anywhere on the form.
        Procedures.Enter_Tab(Me, e)
    End Sub

#End Region


#Region "Eventos dos Botões"
    Private Sub btnCodigoCategoria_Click(sender As Object, e As EventArgs) Handles btnCodigoCategoria.Click
        ' Opens the category search of the FrmCategoriasMateriais form; a selection is signalled
        ' through the shared SelecionouRegistroPesquisa flag.
        FrmCategoriasMateriais.ChamarFormularioPesquisa(True)

        If SelecionouRegistroPesquisa Then
            ' The flag is reset at once so a later search does not see a stale selection.
            SelecionouRegistroPesquisa = False
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CATEGORIA_MATERIAL", lblCategoria, txtCodigoCategoria, "DS_CATEGORIA", "CD_CATEGORIA", "", True, False)
        End If
    End Sub

    Private Sub btnAjuda_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Call Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_MATERIAIS_CATEGORIAS", "")
    End Sub

    Private Sub TirarFocoBotaoPesquisa(sender As Object, e As EventArgs) Handles btnCodigoCategoria.MouseClick
        ' Moves focus off the search button after a mouse click, so focus goes to the next control
        ' instead of staying on the button.
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btnHistoricoAlteracoes_Click(sender As Object, e As EventArgs)

        If Not IsNumeric(txtCodigo.Text) Then Exit Sub
        ' The log search reads the table name from frm_Nome and the record code from
        ' Codigo_Pesquisado, so both are set before it opens.
        frm_Nome = "TBL_MATERIAIS_CATEGORIAS"
        Codigo_Pesquisado = txtCodigo.Text
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

#End Region

#Region "Inicio dgv"


    Private Sub dgvCategorias_DoubleClick(sender As Object, e As EventArgs) Handles dgvCategorias.DoubleClick
        ' Opens the link record of the double-clicked row through Localizar.
        Localizar(dgvCategorias.CurrentRow.Cells("CD_CODIGO").Value)
    End Sub

    ''' <summary>
    ''' Reloads the grid with the categories linked to the current material. It returns True when
    ''' the result is empty and False otherwise, e.g. 3 rows give False; an exception is reported
    ''' and also yields False.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean
        Try
            Dim query As New StringBuilder()
            query.AppendLine("SELECT CD_CODIGO, DS_CATEGORIA, TBL_CATEGORIA_MATERIAL.CD_CATEGORIA ")
            query.AppendLine("FROM TBL_MATERIAIS_CATEGORIAS")
            query.AppendLine("INNER JOIN TBL_CATEGORIA_MATERIAL ON TBL_CATEGORIA_MATERIAL.CD_CATEGORIA = TBL_MATERIAIS_CATEGORIAS.CD_CATEGORIA")
            query.AppendLine($"WHERE TBL_MATERIAIS_CATEGORIAS.CD_MATERIAL = {txtCodigoMaterial.Text}")
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()


            Dim tb_DadosEstoque As New DataSet
            Dim bdsEstoque As New BindingSource()

            ' Fills a DataSet table named TBL_MATERIAIS_CATEGORIAS; the BindingSource DataMember
            ' below must use the same name.
            Call Set_Data_Pesquisa(query.ToString(), tb_DadosEstoque, "TBL_MATERIAIS_CATEGORIAS", 0L)
            bdsEstoque = New BindingSource With {
                    .DataSource = tb_DadosEstoque,
                    .DataMember = "TBL_MATERIAIS_CATEGORIAS"
                }

            ' Applies the user's saved sort order before binding, so the grid opens already
            ' sorted.
            Call Ordenar_Dados_Configuracao_Usuario(bdsEstoque)


            dgvCategorias.DataSource = bdsEstoque

            frm_Principal.st_Status.Text = "Pronto."

            Return bdsEstoque.Count = 0
        Catch ex As Exception
            Call Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function


#End Region

#Region "Eventos dos campos"


    Private Sub txtCodigoCategoria_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigoCategoria.Validating
        ' An empty code clears the error icon (empty message) without checking anything else.
        If txtCodigoCategoria.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCategoria, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        Dim codigoCategoriaInformado As Long
        ' Text that does not parse as a Long is flagged and cleared before any database lookup.
        If Not Long.TryParse(txtCodigoCategoria.Text, codigoCategoriaInformado) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCategoria, "Nenhum Registro Localizado!", ErrorIconAlignment.MiddleLeft)
            txtCodigoCategoria.Text = String.Empty
            Exit Sub
        End If

        Dim Material = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Object)($"SELECT CD_CATEGORIA AS Codigo, DS_CATEGORIA AS Descricao FROM TBL_CATEGORIA_MATERIAL WHERE CD_CATEGORIA = {codigoCategoriaInformado}")

        If Material Is Nothing Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCategoria, "Nenhum Registro Localizado!", ErrorIconAlignment.MiddleLeft)
            txtCodigoCategoria.Text = String.Empty
            Exit Sub
        End If

        ' Rewrites the box with the code returned by the database and shows its description; both
        ' members are read late-bound from the query's aliases Codigo and Descricao.
        txtCodigoCategoria.Text = Material.Codigo
        lblCategoria.Text = Material.Descricao

        ' Finds grid rows with the same category but another link code; a new record compares
        ' against -1, so any match counts. E.g. editing link 7 with category 12 ignores row 7, but
        ' a row 9 with category 12 is a duplicate.
        Dim categoriaDuplicada = From linha As DataGridViewRow In Me.dgvCategorias.Rows.Cast(Of Object)() Where linha.Cells("CD_CATEGORIA").Value = txtCodigoCategoria.Text AndAlso linha.Cells("CD_CODIGO").Value <> If(txtCodigo.Text = "", -1, txtCodigo.Text) Select True

        ' Sets the duplicate message, or clears the error when there is no duplicate.
        Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCategoria, If(categoriaDuplicada.Count <> 0, "Já existe essa categoria informada para este produto", ""), ErrorIconAlignment.MiddleLeft)

    End Sub
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text = String.Empty Then Exit Sub

        ' Typing a record code loads it; an unknown code falls into the add-mode path of
        ' Localizar.
        Localizar(txtCodigo.Text)


    End Sub

#End Region

    Private Sub txtCodigoCategoria_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoCategoria.KeyDown
        ' Enter in the category field saves at once, which still goes through the enabled-button
        ' and validation checks in Gravar.
        If e.KeyCode = Keys.Enter Then
            Call Gravar()
        End If
    End Sub


End Class
