Imports System.ComponentModel
Imports System.Text
Imports nMivorio.TabOrder
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic
Imports ADODB
Imports Mivorio.Empresarial.DBO

Public Class FrmCategoriasMateriais

    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. ControlarBotoes reads it, so it must be loaded
    ''' before the first Novo call.
    ''' </summary>
    Private _tbPermissoes As Recordset
    'Campo usado na validação se dever ou não recarregar dados do registo ao sair do campo de código
    'Passo a armazenar o código exibido, que inicialmente para cadastro novo deve ser vazio.
    Private codigoAtual As Object = 0
    'Grava os valores dos campos em um vetor em tempo de execução. Esses dados são armazenados em cada tag dos objetos.
    Dim Vetor_Dados_Atual(0) As String
    'Grava os dados anteriores, quando há alteração em determinado registro da tela. Esses dados são armazenados em cada 
    'tag dos objetos.
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' These values must match the Case 1/2/3 branches in ControlarBotoes.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3


#Region "Funções Específicas Formulário"

    Private Sub CarregarIconeBotoes()
        Try
            ' The designer images are replaced with the shared menu image list.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btnNovo.Image = frm_Principal.img_Menus.Images(0)
            btnEditar.Image = frm_Principal.img_Menus.Images(1)
            btnExcluir.Image = frm_Principal.img_Menus.Images(2)
            btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
            btnSalvar.Image = frm_Principal.img_Menus.Images(5)
            btnCancelar.Image = frm_Principal.img_Menus.Images(6)
            btnAjuda.Image = frm_Principal.img_Menus.Images(7)
            btnInformacao.Image = frm_Principal.img_Menus.Images(8)
            btnSair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcuts are ignored while Shift is held.
        If Not Shift Then
            Select Case KeyCode
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_CATEGORIA_MATERIAL", "N/A")
                Case Cd_Pesquisar
                    Pesquisar()
                Case Cd_Sair
                    Me.Close()
                Case Cd_Novo
                    Novo(True)
                Case Cd_Excluir
                    Excluir()
                Case Cd_Salvar
                    Gravar()
                Case Cd_Editar
                    Alterar()
                Case Keys.F5
                    ' F5 opens the search linked to the text box being typed in.
                    ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    Private Sub LiberarRecursos()
        LiberarForm(Me)
    End Sub

    Public Sub LiberarForm(ByVal Formulario As Form)
        Try
            ' Clear the globals that name the open form, so other modules do not treat it as still
            ' active.
            frm_Nome = ""
            frm_Chamou = ""

            frm_Principal.st_Status.Text = "Liberando Módulo da Memória."
            Application.DoEvents()

            ' Called from FormClosed, so the form is disposed as soon as it closes.
            Formulario.Dispose()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    Private Sub ChamarPesquisasSecundariosDigitacao()
        'Valida se o TXT sendo digitado possui uma pesquisa relacionada via botão
        If TypeOf Me.ActiveControl Is TextBox Then
            ' Relies on the naming rule that txtX is paired with btnX. Find searches nested
            ' containers, and the first match is cast to Button.
            Dim pesquisas() As Control = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)
            If pesquisas.Count > 0 Then
                CType(pesquisas.First, Button).PerformClick()
            End If
        End If
    End Sub

#End Region

#Region "Funções Material"
    ''' <summary>
    ''' Starts a blank entry. With validarRegistro it respects the New button state and may save
    ''' pending input first. The return value tells callers whether the blank entry was actually
    ''' started.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        'Para o caso de chamada manual deverá validar, caso contrario não deve ser validado,
        'como no caso do enter apos gravação de registros
        If validarRegistro Then
            'Caso novo não esteja habilitado não será possível criar novo
            If Not btnNovo.Enabled Then
                Return False
            End If

            'Grava antes de iniciar novo lançamento (verificar se está habilitado para ter certeza quee passou por todas validações de novo)
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso txtDescricaoCategoria.Text <> "" Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    'Caso esteja apto para salvar, então valida, caso contrario não chama nova
                    If FiltrosValidos() = True Then
                        If Not Gravar() Then Return False
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        ControlarBotoes(ADICIONAR_REGISTRO)
        ' A new entry has no shown code yet. 0 marks that for the code-field check.
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."

        Return True

    End Function

    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtDescricaoCategoria.Focus()
        End If
    End Sub

    Private Sub Cancelar()
        ' With a saved code, cancelling reloads it from the database and discards edits. Otherwise
        ' a blank new entry is started.
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub
    Private Sub Pesquisar()
        Dim resultadoValidacao As Boolean = True

        ' Verifica se há alterações pendentes e pergunta se o usuário quer salvar antes de prosseguir para a pesquisa.
        If txtCodigo.Text <> "" AndAlso Not btnEditar.Enabled Then
            ' DefaultButton2 makes "No" the default answer.
            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                resultadoValidacao = Gravar()
            End If
        End If

        ' A failed save cancels the search, so pending edits stay on screen.
        If resultadoValidacao = False Then
            Exit Sub
        End If

        frm_Nome = Me.Name
        ' Localizar gets whatever the search dialog leaves in Codigo_Pesquisado. It stays 0 unless
        ' the dialog sets it.
        Codigo_Pesquisado = 0
        ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            Localizar(Codigo_Pesquisado)
        End If

    End Sub
    ''' <summary>
    ''' Returns False when saving is disabled, validation fails or GravarDadosPorTag fails. On
    ''' success the record is reloaded and shown in locate mode.
    ''' </summary>
    Private Function Gravar() As Boolean

        'Se o botão de gravar não estiver habilitado ou os filtros obrigatórios não forem válidos, finaliza a rotina.
        If Not btnSalvar.Enabled OrElse FiltrosValidos() = False Then
            Return False
        End If

        ' The key passed is the hidden lblCodigo, which carries the same CD_CATEGORIA tag. The
        ' reload below uses txtCodigo.Text instead.
        If GravarDadosPorTag(Me.Controls, "TBL_CATEGORIA_MATERIAL", "CD_CATEGORIA", lblCodigo.Text) Then

            ' Store the saved code so leaving the code field does not reload the same record
            ' through txtCodigo_Validating.
            codigoAtual = txtCodigo.Text
            'Depois de gravar o registro no banco de dados, localiza o mesmo para trazer todos os dados.
            LocalizarDadosPorTag(Me.Controls, "TBL_CATEGORIA_MATERIAL", "CD_CATEGORIA", txtCodigo.Text)
            ControlarBotoes(LOCALIZAR_REGISTRO)
            Gravar = True
        Else
            Gravar = False
        End If

    End Function
    Private Sub Excluir()

        'Inicia exclusão Caso o botão esteja habilitado e seja um registro já salvo.
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            'Categorias integradas ao ecommerce não podem ser excluídas
            If RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_INTEGRAR_ECOMMERCE FROM TBL_CATEGORIA_MATERIAL WHERE CD_CATEGORIA = {txtCodigo.Text}") Then
                MsgBox("Categorias vinculadas ao ecommerce não podem ser excluídas.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else

                'Solicita a confirmação do usuário antes de completar a exclusão.
                If MsgBox(String.Format("Confirma Exclusão da Categoria de código {0}?", txtCodigo.Text), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then

                    'Inicio da sequência para deletar no banco de dados.
                    Loading_Inicia(False)
                    Try
                        'Chama função que irá deletar os dados na tabela de acordo com o registro informado
                        Deleta_RegTabela("TBL_CATEGORIA_MATERIAL", "CD_CATEGORIA", txtCodigo.Text)
                    Catch ex As Exception
                        Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
                    End Try
                    ' Novo(False) skips the permission check and the save prompt. This runs
                    ' whether or not Deleta_RegTabela raised an error.
                    Novo(False)

                End If
            End If
            'Caso não tenha um registro então ele irá cancelar o registro
        ElseIf btnExcluir.Enabled AndAlso MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
            Novo(False)
        End If

    End Sub

    ''' <summary>
    ''' Loads a category by code. When it is missing, a new entry is started instead.
    ''' </summary>
    Private Sub Localizar(ByVal codigoCategoria As String)

        ' Efetuo a limpeza dos campos para que, se o registro foi excluído, não fique com dados do último registro lido.
        lblCategoriaPai.Text = ""
        txtCodigoCategoriaPai.Text = ""

        'Verifica se o registro informado em codigo existe no banco e, caso exista, já carrega as informações
        If LocalizarDadosPorTag(Me.Controls, "TBL_CATEGORIA_MATERIAL", "CD_CATEGORIA", codigoCategoria) Then

            ControlarBotoes(LOCALIZAR_REGISTRO) 'Se for localizado então, agora pode configurar o menu como localizar
            LocalizarDadosSobreCadastro("TBL_CATEGORIA_MATERIAL", stb_Usuarios, $" CD_CATEGORIA = {codigoCategoria}")

            ' Faço a busca e exibição manual das pesquisas secundárias, pois os campos de descrição 
            ' dessas pesquisas não podem ser gravados para o banco nessa tabela. 
            BuscaNomePesquisaSecundaria(txtCodigoCategoriaPai.Text, "TBL_CATEGORIA_MATERIAL", lblCategoriaPai, txtCodigoCategoriaPai, "DS_CATEGORIA", "CD_CATEGORIA", "", False, False)

            ' Remember the shown code so leaving the code field unchanged does not reload it.
            codigoAtual = txtCodigo.Text
        Else
            ' Clearing the code first keeps a code that was not found off the screen. Novo(True)
            ' may still ask to save pending input.
            txtCodigo.Text = ""
            If Novo(True) Then
                If txtCodigo.Text <> "" AndAlso Not (codigoAtual = txtCodigo.Text) Then
                    Localizar(codigoAtual)

                    ' Busco a categoria que estava anteriormente.
                    ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If
    End Sub
    Private Function FiltrosValidos() As Boolean
        'popula os erros que possam vir a existir e evitar salvar um registro inválido
        txtDescricaoCategoria_Validating(Me.txtDescricaoCategoria, Nothing)
        Me.txtCodigoCategoriaPai_Validating(Me.txtCodigoCategoriaPai, Nothing)

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()
        frm_Principal.st_Status.Text = "Pronto."

        ' Errors are kept on the main form's shared ErrorProvider, so any error left on this
        ' form's controls blocks saving.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Sets buttons and field state for add (1), edit (2) or locate (3), limited by the user's
    ''' rights.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With none of the include, delete or alter rights, the form stays read-only whatever
            ' command is passed.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Adicionar Novo Registro, via botão novo
                        ' Fields become editable only with include rights. Without them a new
                        ' record is shown read-only.
                        HabilitarCampos(_tbPermissoes.Fields("X_INCLUIR").Value)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' While adding, delete works as "discard entry". It needs both include and
                        ' delete rights.
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        'Inicializa campos com os valores padrões
                        InicializaCamposPorTag(Me.Controls)
                        ' Clear errors left from the previous record on the shared ErrorProvider.
                        frm_Principal.ErrorProvider.Clear()
                        txtDescricaoCategoria.Focus()
                    Case 2 'Editar Registro
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            HabilitarCampos(True)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            'Direciona o foco para o toobar, para que o usuário possa clicar enter e salvar registro
                            SetarFocoBarMenu(Me, Me.bar_Menu)
                            txtDescricaoCategoria.Focus()
                            ' Must follow HabilitarCampos(True). When integration is "Sim" (index
                            ' 1), the three e-commerce fields are locked again.
                            DesbilitarCampoEcommerce()
                        End If
                    Case 3 'Localizar Registro
                        HabilitarCampos(False)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        ' Delete is enabled only in edit or add mode, never straight after
                        ' locating.
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        'Direciona o foco para o toobar, para que o usuário possa clicar enter e editar ou excluir registro
                        'e também evita ficar setando o foco para clicar nos botões e depois para a digitação em campos
                        SetarFocoBarMenu(Me, Me.bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                        ' Snapshot the fields only after LocalizarDadosPorTag has filled them.
                        ' Localizar and Gravar both load the record before asking for this mode.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Vetor_Dados_Anterior starts with a single element, so the first record
                        ' located only seeds the snapshot. From then on, each locate passes the
                        ' previous and current snapshots to Grava_Vetor_Dados_Tela.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CATEGORIA_MATERIAL", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        txtDescricaoCategoria.Focus()
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub HabilitarCampos(Optional ByVal habilitar As Boolean = True)
        txtCodigo.Enabled = habilitar
        txtDescricaoCategoria.Enabled = habilitar
        txtCodigoCategoriaPai.Enabled = habilitar
        cmbAtivo.Enabled = habilitar
        btnCodigoCategoriaPai.Enabled = habilitar

        txtCodigoCategoriaEcommerce.Enabled = habilitar
        txtUrlEcommerce.Enabled = habilitar
        cmbIntegrarEcommerce.Enabled = habilitar
    End Sub

    Private Sub DesbilitarCampoEcommerce()
        ' Index 0 is "Não" in the designer's item order. Reordering the items inverts this rule.
        txtCodigoCategoriaEcommerce.Enabled = (cmbIntegrarEcommerce.SelectedIndex = 0)
        txtUrlEcommerce.Enabled = (cmbIntegrarEcommerce.SelectedIndex = 0)
        cmbIntegrarEcommerce.Enabled = (cmbIntegrarEcommerce.SelectedIndex = 0)
    End Sub


    ''' <summary>
    ''' Opens the category search and returns the picked code from the global Codigo_Pesquisado.
    ''' With incluirAtualTela False, the category on screen is left out.
    ''' </summary>
    Public Function ChamarFormularioPesquisa(Optional incluirAtualTela As Boolean = True) As String

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT CATEGORIA.CD_CATEGORIA, CATEGORIA.DS_CATEGORIA, ")
        sql.AppendLine("	CASE CATEGORIA.X_ATIVO")
        ' 0 shows as 'NÃO'. Any other value, including other non-zero values, shows as 'SIM'.
        sql.AppendLine("		WHEN 0 THEN	'NÃO'")
        sql.AppendLine("		ELSE 'SIM' ")
        sql.AppendLine("	END AS X_ATIVO,")
        sql.AppendLine("	CASE CATEGORIA.X_INTEGRAR_ECOMMERCE")
        sql.AppendLine("		WHEN 0 THEN	'NÃO'")
        sql.AppendLine("		ELSE 'SIM' ")
        sql.AppendLine("	END AS X_INTEGRAR_ECOMMERCE,")
        sql.AppendLine("	CATEGORIA.CD_CATEGORIA_PAI , CATEGORIA_PAI.DS_CATEGORIA AS DS_CATEGORIA_PAI	")
        sql.AppendLine("FROM TBL_CATEGORIA_MATERIAL CATEGORIA")
        sql.AppendLine("LEFT JOIN TBL_CATEGORIA_MATERIAL CATEGORIA_PAI")
        sql.AppendLine("	ON CATEGORIA_PAI.CD_CATEGORIA = CATEGORIA.CD_CATEGORIA_PAI")

        'Configuração corrigida para impedir que o registro posto em tela seja escolhido, evitando problemas com relacionamento de categorias.
        If Not incluirAtualTela AndAlso IsNumeric(txtCodigo.Text) Then
            sql.AppendLine($"WHERE CATEGORIA.CD_CATEGORIA <> {txtCodigo.Text}")
        End If

        Dim parametros As New ParametrosPesquisa

        parametros.tituloFormulario = "Pesquisa de Categorias"

        parametros.AdicionarColunaGrid("Código", "CATEGORIA.CD_CATEGORIA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição", "CATEGORIA.DS_CATEGORIA", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Ativo", "X_ATIVO", False, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Ecommerce", "X_INTEGRAR_ECOMMERCE", False, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Código Pai", "CD_CATEGORIA_PAI", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Pai", "DS_CATEGORIA_PAI", True, 250, False, False, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_CATEGORIA_MATERIAL"
        parametros.sqlPesquisa = sql.ToString

        Dim form As New frmPesquisaPadraoPraticagem(parametros, 0)

        form.ShowDialog()
        form.Dispose()

        Return Codigo_Pesquisado

    End Function

#End Region

#Region "Eventos Formulário"

    Private Sub FrmCategoriasMateriais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub FrmCategoriasMateriais_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Tab As New TabOrderManager(Me)
        Try

            Tab.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions must be loaded before Novo(False), because ControlarBotoes reads
            ' _tbPermissoes.
            Get_Permissao_Usuario(_tbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()


            Novo(False)

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btnCodigoCategoriaPai_Click(sender As Object, e As EventArgs) Handles btnCodigoCategoriaPai.Click
        ChamarFormularioPesquisa(False)
        ' Reset the shared flag so a later search that picks nothing is not seen as a selection.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CATEGORIA_MATERIAL", lblCategoriaPai, txtCodigoCategoriaPai, "DS_CATEGORIA", "CD_CATEGORIA", "", True, False)
            frm_Nome = Me.Name
            ' A category cannot be its own parent.
            If Me.txtCodigoCategoriaPai.Text = Me.txtCodigo.Text Then
                MsgBox("Não é possível indicar essa categoria como Pai, pois a mesma já tem relação com a categoria atual!", MsgBoxStyle.Exclamation, "Mivorio Empresarial")
                Me.txtCodigoCategoriaPai.Text = ""
                Me.lblCategoriaPai.Text = ""
            End If
        End If
    End Sub
    Private Sub btnAjuda_Click(sender As Object, e As EventArgs) Handles btnAjuda.Click
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_CATEGORIA_MATERIAL", "")
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    Private Sub TirarFocoBotaoPesquisa(sender As Object, e As EventArgs) Handles btnCodigoCategoriaPai.MouseClick
        ' Moves focus to the next control after a mouse click, so the button does not keep it.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnHistoricoAlteracoes_Click(sender As Object, e As EventArgs)
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_CATEGORIA_MATERIAL"
            Codigo_Pesquisado = txtCodigo.Text
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub FrmCategoriasMateriais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub
#End Region

    Private Sub SomenteNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        txtCodigoCategoriaPai.KeyPress,
        txtCodigo.KeyPress,
        txtCodigoCategoriaEcommerce.KeyPress

        ' The typed character is swapped for whatever Numeros returns for its character code. This
        ' one handler serves all three code fields, so a change here affects each of them.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub FrmCategoriasMateriais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Only an empty description is rejected. Spaces count as filled.
    ''' </summary>
    Private Sub txtDescricaoCategoria_Validating(sender As Object, e As CancelEventArgs) Handles txtDescricaoCategoria.Validating
        If txtDescricaoCategoria.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricaoCategoria, "É obrigatório informar a descrição.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricaoCategoria, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtCodigoCategoriaPai_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigoCategoriaPai.Validating

        ' Caso esteja vazio, não preciso validar nada.
        If Me.txtCodigoCategoriaPai.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtCodigoCategoriaPai, "", ErrorIconAlignment.MiddleLeft)
            Return
        End If

        Dim codigoPai As Long
        Dim registro As Object = Nothing
        If Long.TryParse(Me.txtCodigoCategoriaPai.Text, codigoPai) Then
            registro = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Object)($"SELECT CD_CATEGORIA AS Codigo, DS_CATEGORIA AS Descricao FROM TBL_CATEGORIA_MATERIAL WHERE CD_CATEGORIA = {codigoPai}")
        End If

        ' A parent code that is not numeric or not found leaves registro as Nothing. The error is
        ' set and the field is emptied. On the next validation the empty field clears that error,
        ' so the record can then be saved with no parent.
        If registro Is Nothing Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtCodigoCategoriaPai, "Nenhum Registro Localizado!", ErrorIconAlignment.MiddleLeft)
            txtCodigoCategoriaPai.Text = String.Empty
        Else
            ' Codigo and Descricao are read late-bound. They must match the aliases in the query
            ' above.
            Me.txtCodigoCategoriaPai.Text = registro.Codigo
            Me.lblCategoriaPai.Text = registro.Descricao
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtCodigoCategoriaPai, "", ErrorIconAlignment.MiddleLeft)
            ' Only direct self-parenting is rejected here. The same rule is repeated after a
            ' parent is picked with the search button.
            If Me.txtCodigoCategoriaPai.Text = Me.txtCodigo.Text Then
                MsgBox("Não é possível indicar essa categoria como Pai, pois a mesma já tem relação com a categoria atual!", MsgBoxStyle.Exclamation, "Mivorio Empresarial")
                Me.txtCodigoCategoriaPai.Text = ""
                Me.lblCategoriaPai.Text = ""
            End If
        End If

    End Sub
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' Reload only when the typed code differs from the code on screen. This avoids repeating
        ' the load and save prompt when focus just passes through.
        If IsNumeric(txtCodigo.Text) AndAlso txtCodigo.Text <> codigoAtual Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

End Class
