' Manages the e-commerce image records of one material: the constructor loads the material header
' by code, fills the grid with that material's images and switches to browse mode. Menu buttons
' and shortcut keys lead to Novo, Alterar, Gravar, Excluir and Cancelar, and these end by calling
' ControlarBotoes with one of three mode constants, which sets which buttons and fields are
' enabled. Double-clicking a grid row calls Localizar, which loads that item into the image panel
' and downloads its picture from the URL field. Gravar numbers new items as one past the
' material's highest item, writes the form through tag-based binding and, when the record is
' marked principal, moves the principal flag to it. State is shared through the buttons' Enabled
' flags, the txtMaterial and txtItem text and the estado field.
Imports System.Data.SqlClient
Imports System.Net.Security
Imports Mivorio.Empresarial.DBO

Public Class frmMateriaisEcommerceImagens

#Region " Declarações "

#Region "Variáveis"

    ''' <summary>
    ''' Label of the current operation, set to "NOVO", "EDITANDO", "EXCLUINDO" or "NORMAL" as the
    ''' form changes mode.
    ''' </summary>
    Private estado As String
    ''' <summary>
    ''' Reset to 0 each time Novo starts a new entry.
    ''' </summary>
    Private codigoIdAtual As Int32 = 0

#End Region

#Region "Constantes"

    ''' <summary>
    ''' Mode codes for ControlarBotoes: 1 add, 2 edit, 3 browse a stored record.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#End Region

#Region "Construtores"

    ''' <summary>
    ''' codigoMaterial is placed unquoted in the SQL filter, so it must be a numeric code.
    ''' </summary>
    Public Sub New(codigoMaterial As String)

        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.KeyPreview = True

        Dim tab As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            tab.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            lblMaterial.Text = ""

            Dim filtro = $"Select CD_MATERIAL, DS_MATERIAL from TBL_MATERIAIS where CD_MATERIAL = {codigoMaterial}"

            ' On a False result the constructor returns before the grid is filled and before
            ' ControlarBotoes runs, so the buttons keep their designer state.
            If Not LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_MATERIAIS", filtro) Then Exit Sub

            PesquisarDadosGrid()
            ' Browse mode also calls CarregarImagem. With the URL field still empty the download
            ' fails and its catch clears the picture.
            ControlarBotoes(LOCALIZAR_REGISTRO)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Eventos do Form"

    ''' <summary>
    ''' KeyPreview is set in the constructor, so keys pressed in any child control reach this
    ''' handler first.
    ''' </summary>
    Private Sub frmMateriaisEcommerceImagens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmMateriaisEcommerceImagens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

#End Region

#Region "Eventos dos Menus"

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click

        Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_ECOMMERCE_IMAGEM", "")

    End Sub

    Private Sub btnSair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

#End Region

#Region "Eventos dos Botões da Grade"

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick

        If dgvDetalhamento.CurrentRow Is Nothing Then Exit Sub

        ' "Item" is the alias RetornarSqlPesquisaGrid gives to CD_ITEM.
        Localizar(CStr(dgvDetalhamento.CurrentRow.Cells("Item").Value))

    End Sub

#End Region

#Region "Eventos dos Botões de Menu"

#Region "Novo"

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click

        Novo(True)

    End Sub

#End Region

#Region "Salvar"

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        Gravar()

    End Sub

#End Region

#Region "Editar"

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click

        Alterar()

    End Sub

#End Region

#Region "Excluir"

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click

        Excluir()

    End Sub

#End Region

#Region "Cancelar"

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        Cancelar()

    End Sub

#End Region

#End Region

#Region "Métodos Privados"

#Region "Métodos dos Botões do Menu"

#Region "Excluir"

    ''' <summary>
    ''' The delete path runs only when Excluir is enabled and the item number field is locked.
    ''' Otherwise the call acts as cancelling the entry. Unless the user answers No, both branches
    ''' end in Novo(False).
    ''' </summary>
    Private Sub Excluir()

        Dim Mensagem As String = "Confirma Exclusão do item " & txtItem.Text & "?"

        If btnExcluir.Enabled = True And Not txtItem.Enabled Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            estado = "EXCLUINDO"
            Application.DoEvents()
            'Confirma Exclusão?
            If MsgBox(Mensagem, CType(MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbNo Then
                Exit Sub
            Else
                ' The loading indicator started here is closed by Loading_Fim inside
                ' ControlarBotoes(ADICIONAR_REGISTRO), which Novo(False) reaches below.
                Procedures.Loading_Inicia(False)

                'Excluir Banco de Dados
                Try
                    ' The row is identified by the composite key of material and item.
                    Procedures.Deleta_Dados("TBL_MATERIAIS_ECOMMERCE_IMAGEM", $"CD_MATERIAL = {txtMaterial.Text} and CD_ITEM = {txtItem.Text}")
                Catch ex As Exception
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If

            PesquisarDadosGrid()

        Else
            'Fechar Cadastro?
            If MsgBox("Cancelar Cadastro?", CType(MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbNo Then Exit Sub
        End If

        ' Passing False skips the Novo button check and the save prompt, because the record was
        ' just deleted or dropped.
        Novo(False)

    End Sub

#End Region

#Region "Novo"

    ''' <summary>
    ''' validarRegistro is True from the button and the shortcut key, so Novo then honours
    ''' btnNovo.Enabled and offers to save pending input. Excluir passes False.
    ''' </summary>
    Private Sub Novo(validarRegistro As Boolean)

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        estado = "NOVO"
        Application.DoEvents()

        If validarRegistro Then

            If Not btnNovo.Enabled Then Exit Sub

            ' Editar disabled with Salvar enabled is the button pattern of both add and edit mode.
            ' The save prompt appears only if a URL was typed.
            If btnEditar.Enabled = False And btnSalvar.Enabled = True Then
                If txtCaminhoImagem.Text <> "" Then
                    If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                        Gravar()
                    End If
                End If
            End If

        End If

        ControlarBotoes(ADICIONAR_REGISTRO)
        codigoIdAtual = 0
        frm_Principal.st_Status.Text = "Pronto."

    End Sub

#End Region

#Region "Editar"

    Private Sub Alterar()

        If btnEditar.Enabled Then

            estado = "EDITANDO"
            ControlarBotoes(ALTERAR_REGISTRO)
            txtCaminhoImagem.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Every TextBox in the panel is enabled first, then txtItem is locked again. The item number
    ''' is part of the key and is assigned by Gravar.
    ''' </summary>
    Private Sub AtivaCamposEdicao()

        For Each campo As TextBox In pnlImagem.Controls.OfType(Of TextBox)()
            campo.Enabled = True
        Next

        txtItem.Enabled = False
        cbxTipoImagem.Enabled = True
        cmbPrincipal.Enabled = True

    End Sub

#End Region

    ''' <summary>
    ''' Each mode sets only its own subset of buttons. Browse mode leaves Salvar, Excluir and
    ''' Cancelar as the previous mode left them.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            Select Case Comando

                Case ADICIONAR_REGISTRO
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True

                    AtivaCamposEdicao()

                    ' The shared ErrorProvider is cleared so that markers from an earlier
                    ' validation do not block the next save in ValidarDadosInformados.
                    frm_Principal.ErrorProvider.Clear()

                    Loading_Fim(False)

                    ' Gravar and Cancelar treat an empty or non-numeric txtItem as an unsaved
                    ' record, so add mode depends on the panel fields being reset here.
                    InicializaCamposPorTag(pnlImagem.Controls)

                    bar_Menu.Focus()

                    pcxImagem.Image = Nothing

                Case ALTERAR_REGISTRO
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnSalvar.Enabled = True
                    btnNovo.Enabled = True

                    AtivaCamposEdicao()

                    SetarFocoBarMenu(Me, bar_Menu)

                Case LOCALIZAR_REGISTRO

                    btnNovo.Enabled = True
                    btnEditar.Enabled = True

                    DesabilitarControles(pnlImagem.Controls, False)
                    SetarFocoBarMenu(Me, bar_Menu)
                    frm_Principal.ErrorProvider.Clear()

                    cbxTipoImagem.Enabled = False
                    cbxTipoImagem.Enabled = False

                    CarregarImagem()

            End Select

            ' Focus moves only when this form is the active MDI child, so a background refresh
            ' does not take focus from another window.
            If frm_Principal.ActiveMdiChild Is Me Then
                bar_Menu.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The numbers are positions in frm_Principal.img_Menus, so reordering that shared list changes
    ''' these icons.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
        btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)

    End Sub

    ''' <summary>
    ''' Shortcuts are ignored while Shift is held. The key codes come from Variaveis, and the first
    ''' matching Case wins.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)

        If Shift = False Then

            Select Case KeyCode

                Case Variaveis.Cd_Cancelar
                    Cancelar()

                Case Variaveis.Cd_Editar
                    Alterar()

                Case Variaveis.Cd_Excluir
                    Excluir()

                Case Variaveis.Cd_Novo
                    Novo(True)

                Case Variaveis.Cd_Sair
                    Me.Close()

                Case Variaveis.Cd_Salvar
                    Gravar()

                Case Variaveis.Cd_InfoTab
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_ECOMMERCE_IMAGEM", "")

                Case Variaveis.Cd_Sair
                    Me.Close()

            End Select

        End If

    End Sub

#Region "Métodos Diários"

    ''' <summary>
    ''' A numeric item number means a stored record, so it is reloaded from the database and unsaved
    ''' edits are discarded. Otherwise the panel returns to an empty add mode.
    ''' </summary>
    Private Sub Cancelar()

        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

#Region "Localizar "

    ''' <summary>
    ''' If the lookup fails, the method exits and the form keeps its current mode and buttons.
    ''' </summary>
    Private Sub Localizar(ByVal codigoItem As String)

        'Pesquisar a existência do registro

        Dim strSql As New Text.StringBuilder
        strSql.AppendLine("SELECT *")
        strSql.AppendLine("FROM TBL_MATERIAIS_ECOMMERCE_IMAGEM ")
        strSql.AppendLine($"WHERE CD_MATERIAL = {txtMaterial.Text} AND")
        strSql.AppendLine($"      CD_ITEM = {codigoItem}")

        If Not LocalizarDadosPorTag(pnlImagem.Controls, "TBL_MATERIAIS_ECOMMERCE_IMAGEM", strSql.ToString) Then Exit Sub

        ControlarBotoes(LOCALIZAR_REGISTRO)
        CarregarImagem()

    End Sub

#End Region

    ''' <summary>
    ''' Accepts the server certificate only when no SSL policy errors were reported.
    ''' </summary>
    Private Shared Function ValidarCertificado(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, policyErrors As SslPolicyErrors) As Object
        Return policyErrors = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' The ServicePointManager settings are process-wide, so they also apply to every other web
    ''' request the application makes afterwards.
    ''' </summary>
    Private Sub CarregarImagem()

        Try

            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidarCertificado
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

            Dim request As Net.WebRequest = System.Net.WebRequest.Create(txtCaminhoImagem.Text)
            request.ContentType = "text/xml"

            Using response As Net.WebResponse = request.GetResponse()
                Using stream As IO.Stream = response.GetResponseStream
                    ' The decoded image is copied into a new Bitmap because a GDI+ image read from
                    ' a stream needs that stream to stay open. The copy outlives the Using blocks.
                    Using imagem As Image = Image.FromStream(stream)
                        pcxImagem.Image = New Bitmap(imagem)
                    End Using
                End Using
            End Using
            pcxImagem.SizeMode = PictureBoxSizeMode.StretchImage

            Application.DoEvents()

        Catch ex As Exception
            pcxImagem.InitialImage = Nothing
            pcxImagem.Image = Nothing

        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "Métodos Procedimento"

#Region "Métodos de Pesquisa"

#Region "Pesquisa - Carregar Dados na Consulta"

    ''' <summary>
    ''' Loads the material's images into a DataSet table, wraps it in a BindingSource, applies the
    ''' user's saved sort order and binds the result to the grid.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim TLOCACAO As New DataSet
            Dim BS As New BindingSource

            Set_Data_Pesquisa(RetornarSqlPesquisaGrid(), TLOCACAO, "TBL_MATERIAIS_ECOMMERCE_IMAGEM", 0L)

            BS = New System.Windows.Forms.BindingSource With {
                    .DataSource = TLOCACAO,
                    .DataMember = "TBL_MATERIAIS_ECOMMERCE_IMAGEM"
                }

            Ordenar_Dados_Configuracao_Usuario(BS)

            dgvDetalhamento.DataSource = BS

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

#End Region

#Region "Validações"

    ''' <summary>
    ''' The only rule checked here is a non-empty URL. The result comes from Verifica_ErrorProvider
    ''' over the shared frm_Principal.ErrorProvider.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        Dim ok As Boolean

        If String.IsNullOrEmpty(txtCaminhoImagem.Text) Then

            Provider_Erro(frm_Principal.ErrorProvider, txtCaminhoImagem, "É necessário informar o caminho da imagem.", ErrorIconAlignment.MiddleLeft)

        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            ok = False
        Else
            ok = True
        End If

        Return ok

    End Function

#End Region

#Region "Gravar Dados"

    Private Function Gravar() As Boolean

        Dim where As String

        ' OrElse skips validation, and its error messages, when Salvar is disabled.
        If Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then
            Return False
        End If

        ' Example: if the material already has items 1, 2 and 3, MAX returns 3 and the new record
        ' is numbered 4.
        If txtItem.Text = "" Then
            txtItem.Text = CStr(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Int32)(RetornarSqlPesquisaUltimoIndiceItem) + 1)
        End If

        where = $"CD_MATERIAL = {txtMaterial.Text} and CD_ITEM = {txtItem.Text}"

        ' The whole form's Controls collection is passed, not only the image panel.
        If GravarDadosPorTagFiltro(Controls, "TBL_MATERIAIS_ECOMMERCE_IMAGEM", where, "") Then

            estado = "NORMAL"

            ControlarBotoes(LOCALIZAR_REGISTRO)

            ' Runs after the save, so the update sees the stored row. Example: saving item 2 as
            ' principal when items 1 to 3 exist sets X_PRINCIPAL to 0, 1 and 0 respectively.
            If cmbPrincipal.SelectedIndex = 1 Then
                RepositorioBaseEmpresarial.ObterInstancia.Query(RetornarSqlAtualizacaoImagemPrincipal())
            End If

            ' The grid is reloaded so that its Principal column reflects the flag update above.
            PesquisarDadosGrid()
            Gravar = True
        Else
            Gravar = False
        End If

    End Function

#End Region

#Region "Retorna sql de Seleção do último índice"

    ''' <summary>
    ''' MAX is taken per material, so item numbers start again for each material.
    ''' </summary>
    Private Function RetornarSqlPesquisaUltimoIndiceItem() As String
        Dim strSql As New System.Text.StringBuilder(78)
        strSql.AppendLine($"SELECT MAX(CD_ITEM)")
        strSql.AppendLine($"FROM TBL_MATERIAIS_ECOMMERCE_IMAGEM")
        strSql.AppendLine($"WHERE CD_MATERIAL = {txtMaterial.Text}")
        Return strSql.ToString
    End Function

#End Region

#Region "Retorna SQL para atualização de IMAGEM principal"

    Private Function RetornarSqlAtualizacaoImagemPrincipal() As String
        Dim strSql As New System.Text.StringBuilder()
        strSql.AppendLine($"UPDATE TBL_MATERIAIS_ECOMMERCE_IMAGEM ")
        strSql.AppendLine($"   SET X_PRINCIPAL = iif(cd_item = {txtItem.Text}, 1 ,0)")
        strSql.AppendLine($"WHERE CD_MATERIAL = {txtMaterial.Text}")
        Return strSql.ToString
    End Function

#End Region

#Region "Retorna sql de Seleção da grid"

    ''' <summary>
    ''' The aliases become the grid's column names. The double-click handler reads the "Item"
    ''' column.
    ''' </summary>
    Private Function RetornarSqlPesquisaGrid() As String
        Dim strSql As New System.Text.StringBuilder()
        strSql.AppendLine($"SELECT CD_ITEM as Item,")
        strSql.AppendLine($"       DS_URL_IMAGEM as Url,")
        strSql.AppendLine(vbTab & "    X_PRINCIPAL as Principal")
        strSql.AppendLine($"FROM TBL_MATERIAIS_ECOMMERCE_IMAGEM ")
        strSql.AppendLine($"WHERE CD_MATERIAL = {txtMaterial.Text}")
        Return strSql.ToString
    End Function

#End Region

#End Region

End Class
