' Edits the single e-document delivery configuration row kept per branch in
' TBL_CONFIGURACOES_EDOC_CLIENTES: a service URL, the folder or category chosen for boleto, DANFE
' and XML documents, the branch, and an automatic-send flag. On load the form reads the branch's
' integration type; Zen2 selects mode-dependent behaviour throughout. In Zen2 mode folders come
' from IntegracaoZenServico. Otherwise categories are fetched from the URL typed by the user.
' Toolbar buttons send their configured shortcut key, so every action runs through the form's
' KeyDown handler. ControlarBotoes then sets field and button state from the user's permission
' recordset, and Gravar writes the row with SQL built as strings.
Imports System.ComponentModel
Imports System.Text
Imports VelmeZa.Entities.Edoc
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios.Enums

Public Class frmConfiguracoesEdocClientes

    ''' <summary>
    ''' Permission recordset filled by Get_Permissao_Usuario during Load; its X_INCLUIR, X_EXCLUIR
    ''' and X_ALTERAR flags drive every ControlarBotoes decision, so it must be loaded before the
    ''' first Localizar.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Screen snapshot taken on each LOCALIZAR_REGISTRO pass; starts as a one-element array.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot; while it still has its initial single element, no audit comparison is
    ''' written, so the first locate only records a baseline.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Private Repositorio As Mivorio.Empresarial.DBO.RepositorioBase
    ''' <summary>
    ''' Code of the node picked in the boleto tree. When empty, AtualizarRegistro leaves
    ''' DS_CODIGO_BOLETO unchanged instead of overwriting it.
    ''' </summary>
    Private codigoCategoriaBoleto As String
    Private codigoCategoriaDanfe As String
    Private codigoCategoriaXml As String
    ''' <summary>
    ''' Read once in Load from the current branch. Localizar, CarregarCategorias, Gravar, the tree
    ''' handlers and the SQL builders all branch on it.
    ''' </summary>
    Private tipoIntegracaoEdoc As GerenciadorEmrepsa.ETipoIntegracaoEdoc
    Private _contexto As BancoContexto

    ''' <summary>
    ''' Command codes passed to ControlarBotoes to choose add, edit or view state.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' True only when the branch's configured integration type is Zen2; a lookup that returns the
    ''' default 0 falls into the non-Zen2 paths.
    ''' </summary>
    Private Function UsaIntegracaoZen2() As Boolean
        Return tipoIntegracaoEdoc.Equals(GerenciadorEmrepsa.ETipoIntegracaoEdoc.Zen2)
    End Function

    ''' <summary>
    ''' Picks icons by fixed index from the main form's shared image list, so reordering that list
    ''' changes these buttons' images.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus

        btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
        btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
        btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
        btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
        btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
        btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
    End Sub

    'Subs de uso geral
    Public Sub Localizar(Optional ByVal loadingForm As Boolean = False)

        ' After the initial load, Zen2 mode does not re-read the row, so the fields keep what is
        ' on screen. Every call still switches to read-only view state.
        If loadingForm OrElse Not UsaIntegracaoZen2() Then
            LocalizarDadosPorTag(Controls, "TBL_CONFIGURACOES_EDOC_CLIENTES", RetornarSqlPesquisaDados(CInt(lblCod.Text)))
        End If

        HabilitarCampos(False)
        ControlarBotoes(LOCALIZAR_REGISTRO)
    End Sub

    Public Sub Gravar()

        ' Counts other rows that would clash on branch; see BuscarRegistrosPorFilial for how a
        ' NULL branch counts as a clash.
        If BuscarRegistrosPorFilial() > 0 Then
            MsgBox("Já existe um registro com a mesma filial cadastrado, por favor edite o lançamento.",
                   MsgBoxStyle.Information, "Atenção")
            Exit Sub
        End If

        ' URL is required only outside Zen2, because Zen2 inserts store an empty URL and never use
        ' it.
        If txtUrl.Text = "" AndAlso Not UsaIntegracaoZen2() Then
            MsgBox("Campo Url obrigatório.", MsgBoxStyle.Information, "Atenção")
            Exit Sub
        End If

        ' Both checks are needed: AndAlso skips the numeric comparison when the label is empty. A
        ' positive id updates; anything else inserts, and GravarRegistro puts the new id in
        ' lblCod.
        If lblCod.Text <> "" AndAlso lblCod.Text > 0 Then
            AtualizarRegistro()
        Else
            GravarRegistro()
        End If

        ' Reloads the saved row and returns to view state, which also records the audit snapshot.
        Localizar()
    End Sub

    Private Sub LiberarRecursos()
        LiberarForm(Me)
    End Sub

    ''' <summary>
    ''' Clears the global caller names frm_Nome and frm_Chamou before disposing, so no later search
    ''' form is routed back to this closed form.
    ''' </summary>
    Private Sub LiberarForm(ByVal Formulario As Form)
        Try
            frm_Nome = ""
            frm_Chamou = ""
            Formulario.Dispose()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            Dim vControls As ICollection

            ' A user with none of the three rights gets every field handled by Habilita_Campo(2,
            ' Me) and all action buttons disabled, whatever command was passed.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value _
            AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value _
            AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    ' Add state: fields become editable only with include rights. Excluir stays
                    ' enabled only with both rights, because Excluir's non-delete branch acts as a
                    ' cancel-add prompt.
                    Case Me.ADICIONAR_REGISTRO

                        HabilitarCampos(_tbPermissoes.Fields("X_INCLUIR").Value)
                        btn_Cancelar.Enabled = True
                        btn_Editar.Enabled = False
                        btn_Excluir.Enabled =
                            _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        btn_Novo.Enabled = False
                        btn_Salvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        vControls = Me.Controls
                        ' Resets the form's controls through InicializaCamposPorTag before focus
                        ' moves to the URL box.
                        InicializaCamposPorTag(vControls)

                        frm_Principal.ErrorProvider.Clear()

                        txtUrl.Focus()

                        SetarFocoBarMenu(Me, bar_Menu)

                    Case Me.ALTERAR_REGISTRO

                        ' Without alter rights the request is ignored and the form stays in its
                        ' current state.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then

                            HabilitarCampos(True)
                            btn_Cancelar.Enabled = True
                            btn_Editar.Enabled = False
                            btn_Excluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btn_Salvar.Enabled = True
                            txtUrl.Focus()

                            SetarFocoBarMenu(Me, bar_Menu)
                        End If

                    Case Me.LOCALIZAR_REGISTRO

                        HabilitarCampos(False)
                        btn_Cancelar.Enabled = False
                        btn_Editar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btn_Excluir.Enabled = False
                        btn_Novo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btn_Salvar.Enabled = False

                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        ' Compares the freshly loaded screen with the last snapshot and writes an
                        ' audit entry only after a real earlier snapshot exists; the current one
                        ' then becomes the baseline for the next locate.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_EDOC_CLIENTES", lblCod.Text, Vetor_Dados_Atual,
                                                   Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        txtUrl.Focus()

                        SetarFocoBarMenu(Me, bar_Menu)

                End Select

            End If

            ' The three category text boxes are always read-only, whatever the command. They are
            ' filled only by selecting a node in the matching tree.
            txtDanfe.Enabled = False
            txtBoleto.Enabled = False
            txtXml.Enabled = False

            SetarFocoBarMenu(Me, bar_Menu)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables all editable inputs together, including the three category trees.
    ''' </summary>
    Private Sub HabilitarCampos(Optional ByVal habilitar As Boolean = True)
        txtUrl.Enabled = habilitar
        txtDanfe.Enabled = habilitar
        txtBoleto.Enabled = habilitar
        cmbEnviarAut.Enabled = habilitar
        txtXml.Enabled = habilitar
        txtFilial.Enabled = habilitar

        trvBoleto.Enabled = habilitar
        trvDanfe.Enabled = habilitar
        trvXml.Enabled = habilitar

    End Sub

    Private Sub Alterar()
        ' Checking the button state makes the keyboard shortcut obey the same permissions and mode
        ' as the toolbar button.
        If btn_Editar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
        End If
    End Sub

    Private Sub Cancelar()
        ' With a numeric id, cancelling reloads the stored row. Without one, the form goes back to
        ' a blank add state.
        If IsNumeric(lblCod.Text) Then
            Localizar()
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' Shows the modal search grid over the config table. It returns no value; the chosen id is
    ''' left in the global Codigo_Pesquisado, which is reset to 0 first so closing without a choice
    ''' yields 0.
    ''' </summary>
    Public Function ChamarFormularioPesquisa() As Object

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim sql = New StringBuilder()
        sql.AppendLine("SELECT CD_ID, CD_FILIAL, DS_URL, ")
        sql.AppendLine("DS_DANFE, DS_BOLETO, DS_XML" & vbTab)
        sql.AppendLine("FROM TBL_CONFIGURACOES_EDOC_CLIENTES")

        Dim parametrosPesquisa = New ParametrosPesquisa()
        parametrosPesquisa.tituloFormulario = "Pesquisa de Configurações"
        ' Only the Código and Código Filial columns are passed True in the fifth argument of
        ' AdicionarColunaGrid; the Url column gets True in every flag.
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_ID", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Código Filial", "CD_FILIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Url", "DS_URL", True, 300, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Danfe", "DS_DANFE", False, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Boleto", "DS_BOLETO", False, 250, False, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Xml", "DS_XML", False, 250, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_CONFIGURACOES_EDOC_CLIENTES"
        parametrosPesquisa.sqlPesquisa = sql.ToString()

        Dim retornoPesquisa = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        retornoPesquisa.ShowDialog()
        retornoPesquisa.Dispose()
    End Function

    Private Sub Pesquisar()

        ' A non-empty id with Editar disabled means the user is in add or edit state. Answering
        ' Yes saves and ends the search without opening the grid.
        If lblCod.Text <> "" AndAlso Not btn_Editar.Enabled Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                      My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar()
                Exit Sub
            End If
        End If

        ' Zen2 mode has no search grid; the form just reloads and returns to view state. Otherwise
        ' the id picked in the grid, or 0, goes into lblCod before reloading.
        If Not UsaIntegracaoZen2() Then
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()
            lblCod.Text = Codigo_Pesquisado
        End If

        Localizar()
    End Sub

    Private Sub Excluir()
        ' Deletes only when the button is enabled and an id exists. Any answer other than No
        ' confirms.
        If btn_Excluir.Enabled And IsNumeric(lblCod.Text) Then
            If MsgBox(String.Format("Confirma Exclusão da Categoria de código {0}?", lblCod.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                           My.Application.Info.Title) <> vbNo Then
                Try
                    ' The id is inlined into the SQL; IsNumeric above ensures the text is numeric.
                    RepositorioBaseEmpresarial.ObterInstancia.Query(String.Format("DELETE FROM TBL_CONFIGURACOES_EDOC_CLIENTES WHERE CD_ID = {0}", lblCod.Text))
                Catch ex As Exception
                    Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine,
                                              System.Reflection.MethodBase.GetCurrentMethod().Name), Name)
                End Try

                ' After deleting, the fields are cleared and left editable, ready for a new entry.
                HabilitarCampos(True)
                LimparCampos()
                Exit Sub
            End If
        Else
            ' With no deletable record the same key acts as cancel-add; confirming just locks the
            ' fields.
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                           My.Application.Info.Title) <> vbNo Then
                HabilitarCampos(False)
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CarregarCategorias()

        ' Built for both modes from the global branch, company and user codes. Zen2 also uses it
        ' after the trees are filled.
        Dim zenServico As New IntegracaoZenServico(_contexto, CInt(Codigo_Filial), CInt(Codigo_Empresa), CInt(Codigo_Usuario))

        If UsaIntegracaoZen2() Then

            ' The Finally block closes the loading indicator and ends the tree updates even if the
            ' folder query throws, so the form is not left frozen.
            Loading_Inicia(False)
            Try

                Dim pastas = zenServico.ConsultarPastasIntegracaoZen()

                trvBoleto.BeginUpdate()
                trvDanfe.BeginUpdate()
                trvXml.BeginUpdate()

                ' Each folder becomes an untagged root in all three trees. Its subfolders go under
                ' the root just added, found as the last node, and carry the Subpasta object in
                ' Tag.
                For Each pasta In pastas
                    trvBoleto.Nodes.Add("0", pasta.PastaNome)
                    trvDanfe.Nodes.Add("0", pasta.PastaNome)
                    trvXml.Nodes.Add("0", pasta.PastaNome)

                    For Each subpasta As Subpasta In pasta.Subpastas
                        trvBoleto.Nodes(trvBoleto.Nodes.Count - 1).Nodes.Add(New TreeNode() With {
                               .Tag = subpasta, .Text = subpasta.SubpastaNome})
                        trvDanfe.Nodes(trvDanfe.Nodes.Count - 1).Nodes.Add(New TreeNode() With {
                               .Tag = subpasta, .Text = subpasta.SubpastaNome})
                        trvXml.Nodes(trvXml.Nodes.Count - 1).Nodes.Add(New TreeNode() With {
                               .Tag = subpasta, .Text = subpasta.SubpastaNome})
                    Next

                Next

            Finally
                trvBoleto.EndUpdate()
                trvDanfe.EndUpdate()
                trvXml.EndUpdate()

                Loading_Fim(False)
            End Try
        Else

            ' Non-Zen2 mode needs the current user's access key for the category API; an empty
            ' result stops loading with a message.
            Dim chave As String = retornarValorConsulta(Of String)(String.Format("SELECT DS_CHAVE_ACESSO_WS_EDOC FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Codigo_Usuario), "", False)

            If chave = String.Empty Then
                MsgBox(String.Format("Chave de acesso não configurada para o usuário, não foi possível obter as categorias. {0}.", Codigo_Usuario), MsgBoxStyle.Information, "Atenção")
                Exit Sub
            End If

            ' The URL is plain concatenation, so txtUrl must end with a slash. A base ending in /
            ' plus key K gives base/api/v1/K/categorias.
            Dim categorias As List(Of Categoria) = New IntegracaoEDoc().BuscarCategorias(String.Format("{0}api/v1/{1}/categorias", txtUrl.Text, chave))
            If categorias.Count > 0 Then
                trvBoleto.BeginUpdate()
                trvDanfe.BeginUpdate()
                trvXml.BeginUpdate()
                ' The trees are cleared before filling, so root node x matches categories(x) and
                ' can be addressed as Nodes(x) below. An empty result leaves the old trees
                ' untouched.
                trvBoleto.Nodes.Clear()
                trvDanfe.Nodes.Clear()
                trvXml.Nodes.Clear()
                For x = 0 To categorias.Count - 1

                    trvBoleto.Nodes.Add("0", categorias(x).Descricao)
                    trvDanfe.Nodes.Add("0", categorias(x).Descricao)
                    trvXml.Nodes.Add("0", categorias(x).Descricao)

                    For y = 0 To categorias(x).Categorias.Count - 1

                        ' Only child categories carry their Categoria in Tag; roots stay untagged,
                        ' so selecting a root yields an empty code.
                        trvBoleto.Nodes(x).Nodes.Add(New TreeNode() With {
                               .Tag = categorias(x).Categorias(y), .Text = categorias(x).Categorias(y).Descricao})
                        trvDanfe.Nodes(x).Nodes.Add(New TreeNode() With {
                               .Tag = categorias(x).Categorias(y), .Text = categorias(x).Categorias(y).Descricao})
                        trvXml.Nodes(x).Nodes.Add(New TreeNode() With {
                               .Tag = categorias(x).Categorias(y), .Text = categorias(x).Categorias(y).Descricao})

                    Next

                Next

                trvBoleto.EndUpdate()
                trvDanfe.EndUpdate()
                trvXml.EndUpdate()

            End If

        End If

        ' Runs after either loading path whenever the mode is Zen2; its return value is not used
        ' here.
        If UsaIntegracaoZen2() Then
            zenServico.BuscarCodigoIdUsuarioEmpresa()
        End If

    End Sub

    ''' <summary>
    ''' Empties the id and all text fields. The category code fields and trees are left as they are.
    ''' </summary>
    Private Sub LimparCampos()
        lblCod.Text = ""
        txtUrl.Text = ""
        txtBoleto.Text = ""
        txtDanfe.Text = ""
        txtXml.Text = ""
        txtFilial.Text = ""
        lbl_Filial.Text = ""

    End Sub

    Private Sub FrmConfiguracoesEdocClientes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Each shortcut fires only when Shift is not held. e.Shift is Boolean, and comparing
            ' it with 0 tests for False.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                SetarFocoBarMenu(Me, bar_Menu)
                ' New clears and enables the fields directly, without the ADICIONAR_REGISTRO path
                ' of ControlarBotoes.
                LimparCampos()
                HabilitarCampos(True)
                e.Handled = False
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar()
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Prompts to save only while editing a record that Verifica_Localizar finds in the
                ' table. Declining clears pending field errors so the search can go on.
                If Not btn_Editar.Enabled AndAlso Verifica_Localizar(lblCod.Text, "TBL_CONFIGURACOES_EDOC_CLIENTES", "CD_ID", 0) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                              My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar()
                    Else
                        frm_Principal.ErrorProvider.Clear()
                    End If
                End If

                ' Field errors still shown on the error provider block the search, so the user
                ' must fix them first.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                Pesquisar()
                ' Categories load on search only when the boleto tree is still empty. The three
                ' trees are always filled together, so one tree stands for all.
                If trvBoleto.Nodes.Count = 0 Then
                    CarregarCategorias()
                End If

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Cancelar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_EDOC_CLIENTES", "TBL_CONFIGURACOES_EDOC_CLIENTES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button sends its configured shortcut key, so button and keyboard share the
    ''' KeyDown handler and its Shift check.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txtFilial_GotFocus(sender As Object, e As EventArgs) Handles txtFilial.GotFocus
        ComFocus(Me, txtFilial, "Código da Filial.", 1)
    End Sub

    Private Sub txtFilial_LostFocus(sender As Object, e As EventArgs) Handles txtFilial.LostFocus
        SemFocus(Me, txtFilial, 1)
    End Sub

    Private Sub txtFilial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilial.KeyPress
        ' Numeros takes the typed character code, and the char it returns replaces the key, so
        ' filtering of the branch box happens there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFilial_Validating(sender As Object, e As CancelEventArgs) Handles txtFilial.Validating
        Try

            ' Skips validation when the box shows the shared placeholder text txt_DescCampo rather
            ' than a user value.
            If txtFilial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtFilial.Text) Then
                Dim RcDetail As New ADODB.Recordset
                Dim Sql As String = ""

                RcDetail.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used because ADO reports a real RecordCount with it,
                ' which the zero-row check below needs.
                RcDetail.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The branch must belong to the current company; text is inlined only after the
                ' IsNumeric check.
                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS" & " WHERE CD_FILIAL = " &
                      txtFilial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RcDetail, Sql)
                Sql = String.Empty

                If RcDetail.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtFilial, "Nenhum Registro com este Código",
                                  ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the event keeps focus in the branch box until a valid code is
                    ' entered.
                    e.Cancel = True
                Else
                    lbl_Filial.Text = RcDetail.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtFilial, "", ErrorIconAlignment.MiddleLeft)
                End If

                RcDetail.Close()
                RcDetail = Nothing
            Else
                ' Non-numeric or empty input clears the branch description without an error, which
                ' maps to a NULL branch on save outside Zen2.
                lbl_Filial.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txtFilial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFilial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click

        Try

            frm_Nome = Me.Name

            ' frm_Nome is set first so the branch search form knows which form called it.
            Centra_Pesquisa(frm_PesqFilial, "frm_Configuracoes_Mivorio_EDoc_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub FrmConfiguracaoesEdocClientes(sender As Object, e As FormClosedEventArgs) _
        Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Order matters: permissions must load before Localizar calls ControlarBotoes. The integration
    ''' type must be read before Localizar, CarregarCategorias and the panel hiding use it.
    ''' </summary>
    Private Sub FrmConfiguracaoesEdocClientes_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim tabOrderManager As New TabOrderManager(Me)

        Try

            tabOrderManager.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            Repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
            ' The database context comes from the Ninject kernel and is passed to
            ' IntegracaoZenServico for Zen2 calls.
            _contexto = IoC.Kernel.[Get](Of BancoContexto)()

            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            HabilitarCampos(True)

            ' The lookup default is 0 when the branch has no value; UsaIntegracaoZen2 then reports
            ' False.
            tipoIntegracaoEdoc =
                retornarValorConsulta(Of GerenciadorEmrepsa.ETipoIntegracaoEdoc)(
                    $"SELECT CD_TIPO_INTEGRA_EDOC FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)

            ' Picks a row for this branch or one with no branch; with no match the default 0
            ' leaves the form blank in its enabled state.
            lblCod.Text = retornarValorConsulta(Of Integer)(
                $"SELECT CD_ID FROM TBL_CONFIGURACOES_EDOC_CLIENTES WHERE CD_FILIAL = {Codigo_Filial} OR CD_FILIAL IS NULL",
                0, False)
            If IsNumeric(lblCod.Text) AndAlso lblCod.Text > 0 Then
                ' Load and category errors here only show a message box, so the form still opens.
                Try
                    Localizar(True)
                    CarregarCategorias()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End Try
            End If

            ' Zen2 hides three panels and the search button, because it keeps one config row per
            ' branch and needs no search.
            If UsaIntegracaoZen2() Then
                Panel1.Visible = False
                Panel4.Visible = False
                Panel3.Visible = False
                btn_Pesquisar.Visible = False
            End If

        Catch Ex As Exception
            Trata_Erros(String.Format("{0}{1}", Ex.Message, vbNewLine), Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Root nodes have no Tag, so choosing one fills the text but clears the code. Zen2 children
    ''' give their id; other children give their codigo through a late-bound call.
    ''' </summary>
    Private Sub trvBoleto_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvBoleto.AfterSelect

        If Not IsNothing(e.Node.Tag) AndAlso UsaIntegracaoZen2() Then
            txtBoleto.Text = e.Node.Text
            codigoCategoriaBoleto = If(e.Node.Tag IsNot Nothing, e.Node.Tag.id, "")
        Else
            txtBoleto.Text = e.Node.Text
            codigoCategoriaBoleto = If(e.Node.Tag IsNot Nothing, e.Node.Tag.codigo, "")
        End If
    End Sub

    Private Sub trvDanfe_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvDanfe.AfterSelect

        If Not IsNothing(e.Node.Tag) AndAlso UsaIntegracaoZen2() Then
            txtDanfe.Text = e.Node.Text
            codigoCategoriaDanfe = If(e.Node.Tag IsNot Nothing, e.Node.Tag.id, "")
        Else
            txtDanfe.Text = e.Node.Text
            codigoCategoriaDanfe = If(e.Node.Tag IsNot Nothing, e.Node.Tag.codigo, "")
        End If
    End Sub

    Private Sub trvXml_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvXml.AfterSelect
        If Not IsNothing(e.Node.Tag) AndAlso UsaIntegracaoZen2() Then
            txtXml.Text = e.Node.Text
            codigoCategoriaXml = If(e.Node.Tag IsNot Nothing, e.Node.Tag.id, "")
        Else
            txtXml.Text = e.Node.Text
            codigoCategoriaXml = If(e.Node.Tag IsNot Nothing, e.Node.Tag.codigo, "")
        End If
    End Sub

    ''' <summary>
    ''' Each time the URL is left with a real value, categories are reloaded from it. An unreachable
    ''' URL surfaces through whatever BuscarCategorias raises.
    ''' </summary>
    Private Sub txtUrl_Validating(sender As Object, e As CancelEventArgs) Handles txtUrl.Validating
        If txtUrl.Text <> txt_DescCampo AndAlso txtUrl.Text <> "" Then
            CarregarCategorias()
        End If
    End Sub

    Private Function RetornarSqlPesquisaDados(ByVal codigoLancamento As Integer) As String
        Dim sql As StringBuilder = New StringBuilder()

        ' The selected columns are the ones LocalizarDadosPorTag receives with this form's
        ' controls and table name.
        sql.AppendLine(String.Format("SELECT CD_ID, DS_URL, DS_DANFE, DS_BOLETO, DS_XML, CD_FILIAL, X_ENVIAR_AUTOMATICAMENTE FROM TBL_CONFIGURACOES_EDOC_CLIENTES WHERE CD_ID = {0}", codigoLancamento))

        Return sql.ToString()
    End Function


#Region "INSERT/UPDATE"

    ''' <summary>
    ''' Doubles single quotes so text sits inside a SQL string literal; O'Brien becomes O''Brien.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Private Function BuscarRegistrosPorFilial() As Integer

        ' Counts rows with no branch or with the typed branch, excluding the current id. Branch 3
        ' with id 7 gives WHERE (CD_FILIAL IS NULL OR CD_FILIAL = 3) AND CD_ID <> 7. Any
        ' NULL-branch row therefore makes Gravar refuse a second row.
        Dim qtd As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(COUNT(CD_ID), 0) FROM TBL_CONFIGURACOES_EDOC_CLIENTES WHERE (CD_FILIAL IS NULL {0} ) {1} ", If(IsNumeric(txtFilial.Text), String.Format(" OR CD_FILIAL = {0}", txtFilial.Text), ""), If(lblCod.Text <> "", String.Format(" AND CD_ID <> {0}", lblCod.Text), "")), 0, False)

        Return qtd
    End Function

    Private Function AtualizarRegistro()

        Dim sql As StringBuilder = New StringBuilder()

        ' Each category code column is appended only when a code was picked this session. The
        ' description columns are always overwritten with the box text.
        sql.AppendLine(String.Format("UPDATE TBL_CONFIGURACOES_EDOC_CLIENTES SET DS_URL = '{0}', DS_DANFE = '{1}' {2}, DS_BOLETO = '{3}' {4}, ", TextoSql(txtUrl.Text), TextoSql(txtDanfe.Text), If(Not codigoCategoriaDanfe = "", String.Format(", DS_CODIGO_DANFE = '{0}'", TextoSql(codigoCategoriaDanfe)), ""), TextoSql(txtBoleto.Text), If(Not codigoCategoriaBoleto = "", String.Format(", DS_CODIGO_BOLETO = '{0}'", TextoSql(codigoCategoriaBoleto)), "")))
        ' Enviar automaticamente stores the combo's SelectedIndex. Outside Zen2 the branch comes
        ' from the box, or NULL when blank; Zen2 always stores the session branch. The "s" format
        ' writes yyyy-MM-ddTHH:mm:ss.
        sql.AppendLine(String.Format("DS_XML = '{0}' {1}, X_ENVIAR_AUTOMATICAMENTE = {2}, CD_FILIAL = {3}, CD_USUARIOAT = {4}, DT_ATUALIZACAO = '{5}' WHERE CD_ID = {6}", TextoSql(txtXml.Text), If(Not codigoCategoriaXml = "", String.Format(", DS_CODIGO_XML = '{0}'", TextoSql(codigoCategoriaXml)), ""), cmbEnviarAut.SelectedIndex, If(Not UsaIntegracaoZen2(), If(Not IsNumeric(txtFilial.Text), "NULL", txtFilial.Text), Codigo_Filial), Codigo_Usuario, DateTime.Now.ToString("s"), lblCod.Text))

        RepositorioBaseEmpresarial.ObterInstancia.Query(sql.ToString())
    End Function

    Private Function GravarRegistro()

        Dim dataAtual = DateTime.Now.ToString("s")
        ' Zen2 always saves under the session branch. Otherwise the typed branch is used, or SQL
        ' NULL, which makes the row apply to any branch.
        Dim codigoFilial As String = Codigo_Filial
        If Not UsaIntegracaoZen2() Then
            codigoFilial = If(IsNumeric(txtFilial.Text), txtFilial.Text, "NULL")
        End If
        Dim codigoUsuario As Integer = CInt(Codigo_Usuario)
        ' Zen2 rows store an empty URL and a 0 send flag regardless of the screen.
        Dim url = If(UsaIntegracaoZen2(), "", txtUrl.Text)
        Dim danfe = txtDanfe.Text
        Dim codigoDanfe = codigoCategoriaDanfe
        Dim boleto = txtBoleto.Text
        Dim codigoBoleto = codigoCategoriaBoleto
        Dim xml = txtXml.Text
        Dim codigoXml = codigoCategoriaXml
        Dim enviarAut As Integer = If(UsaIntegracaoZen2(), 0, cmbEnviarAut.SelectedIndex)

        Dim sql As StringBuilder = New StringBuilder()

        ' Text values go through TextoSql and sit in quotes. The numeric fields and codigoFilial
        ' are inlined bare, so codigoFilial can be the literal NULL.
        sql.AppendLine(String.Format("INSERT INTO TBL_CONFIGURACOES_EDOC_CLIENTES (
        CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, 
        DS_URL, DS_DANFE, DS_CODIGO_DANFE, DS_BOLETO, DS_CODIGO_BOLETO, 
        DS_XML, DS_CODIGO_XML, X_ENVIAR_AUTOMATICAMENTE, CD_FILIAL
        ) VALUES (
            {0}, {1}, '{2}', '{3}', 
            '{4}', '{5}', '{6}', '{7}', '{8}', 
            '{9}', '{10}', {11}, {12}
        )", codigoUsuario, codigoUsuario, dataAtual, dataAtual, TextoSql(url),
        TextoSql(danfe), TextoSql(codigoDanfe), TextoSql(boleto), TextoSql(codigoBoleto), TextoSql(xml), TextoSql(codigoXml), enviarAut, codigoFilial))

        ' Inserir returns the new row's id, which is stored in lblCod so the Localizar that
        ' follows in Gravar reloads the inserted row.
        Dim idRegistro = RepositorioBaseEmpresarial.ObterInstancia.Inserir(sql.ToString())
        lblCod.Text = idRegistro
    End Function


#End Region

End Class
