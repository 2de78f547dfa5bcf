' Edits the e-commerce record of one material and its rich-text (HTML) description, loading the
' record when the form is built and creating a blank record first if none exists. Localizar fills
' the tagged controls and caches the description, and ControlarBotoes switches between read-only
' and edit mode. A WebBrowser pointed at a blank page serves as the HTML editor. It only becomes
' usable after DocumentCompleted, which writes the cached description into it and applies the
' current mode. Gravar saves the tagged fields first and then the editor's HTML with a separate
' UPDATE.
Imports System.Text
Imports MSHTML
Imports Mivorio.Empresarial.DBO

Public Class frmMateriaisEcommerce
    ''' <summary>
    ''' Mode codes passed to ControlarBotoes, whose Select Case acts on ALTERAR_REGISTRO and
    ''' LOCALIZAR_REGISTRO.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' Smallest height in pixels that RedimensionarEditorDescricao lets the description panel
    ''' shrink to.
    ''' </summary>
    Private Const ALTURA_MINIMA_EDITOR As Integer = 60
    ''' <summary>
    ''' Widths of the long and short bars drawn on the alignment buttons; the 6 pixel gap between
    ''' them sets the centre and right shifts in AlinhamentoDescricao_Paint.
    ''' </summary>
    Private Const LARGURA_TRACO_ALINHAMENTO As Integer = 16
    Private Const LARGURA_TRACO_CURTO As Integer = 10
    ''' <summary>
    ''' Key codes compared against the MSHTML event's keyCode in TratarTeclaEditor.
    ''' </summary>
    Private Const TECLA_N As Integer = 78
    Private Const TECLA_P As Integer = 80
    Private Const TECLA_F5 As Integer = 116

    ''' <summary>
    ''' FormatBlock tags indexed by cmbDescricaoBloco.SelectedIndex; entry 0 is empty because index
    ''' 0 is the combo's neutral item and is never applied.
    ''' </summary>
    Private ReadOnly BLOCOS_EDITOR As String() = {String.Empty, "<p>", "<h1>", "<h2>", "<h3>"}

    ''' <summary>
    ''' HTML description as last read from or written to the database, kept so it can be pushed into
    ''' the editor once the page has loaded.
    ''' </summary>
    Private _descricaoEcommerce As String = String.Empty
    ''' <summary>
    ''' Set only in DocumentCompleted; until then ObterDocumentoEditor returns Nothing and every
    ''' editor operation is a no-op.
    ''' </summary>
    Private _editorCarregado As Boolean
    Private _editorEditavel As Boolean
    ''' <summary>
    ''' Drag state for the resize grip; the last screen Y is kept so each MouseMove applies only the
    ''' movement since the previous event.
    ''' </summary>
    Private _redimensionandoEditor As Boolean
    Private _posicaoAnteriorRedimensionamento As Integer
    ''' <summary>
    ''' Raised while RestaurarSelecaoBarra resets a combo, so the resulting SelectedIndexChanged
    ''' does not run a formatting command.
    ''' </summary>
    Private _atualizandoBarraEditor As Boolean

    Public Sub New(codigoProduto As String)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()
        ' Adicione qualquer inicialização após a chamada InitializeComponent().

        ShowInTaskbar = False
        ' Data loading happens at the end of the constructor, before Load. At that point the
        ' editor page does not exist yet, so the description is only cached and is shown later by
        ' DocumentCompleted.
        MinimizeBox = False
        WindowState = FormWindowState.Maximized
        AutoScroll = True
        KeyPreview = True
        Dim manager As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            'Setar o Scheme de navegação do formulário
            manager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            'Aplicar Configurações de Dicas na Barra de Menu
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Vefificar e aplicar configuração de janela
            Call Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()
            ' The material code received by the constructor selects the record; Localizar also
            ' sets the initial read-only button state.
            Localizar(codigoProduto)
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod.Name), Name, Nothing)
        End Try
    End Sub

    Private Sub frmMateriaisEcommerce_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Both combos start on their neutral item with the guard flag set, so no formatting
            ' command fires.
            RestaurarSelecaoBarra(cmbDescricaoBloco)
            RestaurarSelecaoBarra(cmbDescricaoTamanho)
            ' Loading the blank page is what eventually raises DocumentCompleted, where the editor
            ' is filled and made editable or read-only.
            wbDescricaoEcommerce.Navigate("about:blank")
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod.Name), Name, Nothing)
        End Try
    End Sub

    Private Sub frmMateriaisEcommerce_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Form-level shortcuts reach this handler before the focused control because KeyPreview is
        ' enabled in the constructor.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmMateriaisEcommerces_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' btnEditar is disabled only while in edit mode, so this test means the record has
            ' unsaved changes.
            If Not btnEditar.Enabled Then
                ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel style, which is
                ' why the cases test Yes, No and Cancel. DefaultButton3 makes Cancel the default.
                Select Case MsgBox(Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                    Case MsgBoxResult.Yes
                        ' A failed save cancels the close, so the user stays on the form with the
                        ' validation errors visible.
                        If Gravar() Then
                            ' When the MDI parent is closing, the form is disposed explicitly
                            ' after saving or discarding.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Else
                            e.Cancel = True
                        End If
                    Case MsgBoxResult.No
                        ' Discarding clears the shared ErrorProvider so this form's validation
                        ' marks do not linger on the main window.
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            Me.Dispose()
                        End If
                End Select
            Else
                If e.CloseReason = CloseReason.MdiFormClosing Then
                    Me.Dispose()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAltura.KeyPress,
        txtProfundidade.KeyPress, txtLargura.KeyPress, txtCodigoMaterialEcommerce.KeyPress
        ' Works on the character code: the value Numeros returns replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso.KeyPress
        ' NumerosD also receives the active control's current text, so its result can depend on
        ' what was already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPeso.Validating
        Dim textBox As TextBox = DirectCast(sender, TextBox)
        ValidarCampoNumericoFlutuante(textBox)
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_MATERIAIS_ECOMMERCE", "")
    End Sub


    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

#Region "Métodos Privados"
    ''' <summary>
    ''' Does nothing outside read-only mode, so the shortcut key and the button cannot re-enter edit
    ''' mode while editing.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            ' Focus goes to the first editable field once the controls are enabled.
            txtCodigoMaterialEcommerce.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Creates the e-commerce row for a material with the current user as both creator and updater,
    ''' both timestamps set by the server, and every flag and measure set to 0. Localizar passes a
    ''' String here, which is converted to Integer.
    ''' </summary>
    Private Sub AdicionarRegistroNovo(codigoProduto As Integer)

        Dim comandoSql As StringBuilder = New StringBuilder()
        comandoSql.AppendLine("INSERT INTO TBL_MATERIAIS_ECOMMERCE(CD_MATERIAL    ,CD_USUARIO      ,CD_USUARIOAT    ,DT_CADASTRO      ,DT_ATUALIZACAO   ,X_BLOQUEADO, X_DESTAQUE, NR_ALTURA,NR_PROFUNDIDADE, VL_PESO,X_REMOVIDO,X_USADO,X_INTEGRAR_ECOMMERCE,NR_LARGURA)")
        comandoSql.AppendLine(String.Format("                             VALUES({0},{1},{2},CURRENT_TIMESTAMP,CURRENT_TIMESTAMP,0          , 0         ,0         ,0              ,0       ,0         ,0      ,0                   ,0)", codigoProduto, Codigo_Usuario, Codigo_Usuario))

        ' Runs immediately; Localizar then queries again to load the new row.
        RepositorioBaseEmpresarial.ObterInstancia.Query(comandoSql.ToString)
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Icons are taken by position from the main form's shared image list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)

        btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
    End Sub

    Private Sub Cancelar()
        ' Discards edits by reloading the record from the database. Because Localizar ends in
        ' LOCALIZAR_REGISTRO, the form also returns to read-only mode.
        Localizar(txtCodigoMaterial.Text)
    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the controls are switched.
            System.Windows.Forms.Application.DoEvents()

            Select Case Comando
                Case ALTERAR_REGISTRO
                    SetarFocoBarMenu(Me, bar_Menu)
                    ' Edit mode passes True and read-only mode passes False for the whole
                    ' information panel. The editor flag is then updated and applied to the HTML
                    ' body and its toolbar.
                    DesabilitarControles(pnlInformacoes.Controls, True)
                    _editorEditavel = True
                    AplicarModoEditor()
                    btnEditar.Enabled = False
                    btnSalvar.Enabled = True
                    btnCancelar.Enabled = True
                Case LOCALIZAR_REGISTRO
                    DesabilitarControles(pnlInformacoes.Controls, False)
                    _editorEditavel = False
                    AplicarModoEditor()
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnSalvar.Enabled = False
                    ' In read-only mode, validation marks from an abandoned edit are cleared as
                    ' well.
                    SetarFocoBarMenu(Me, bar_Menu)
                    frm_Principal.ErrorProvider.Clear()
            End Select

            ' The two key fields stay disabled in every mode, so the record's identity cannot be
            ' edited.
            txtCodigo.Enabled = False
            txtCodigoMaterial.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod.Name), Name, Nothing)
        End Try
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        ' Shortcuts are ignored when Shift is held.
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Cancelar()
                Case Cd_Editar
                    Alterar()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_ECOMMERCE", "")
                Case Cd_Sair
                    Close()
                Case Cd_Salvar
                    Gravar()
            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean

        ' Guarding on btnSalvar keeps the save shortcut inert in read-only mode, and returning
        ' False lets FormClosing and btnImagens_Click react to a save that did not happen.
        If Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then
            Return False
        End If

        Dim sqlLocalizar As String = String.Format("CD_MATERIAL = {0}", txtCodigoMaterial.Text)

        ' The tagged fields are saved first. The description is written only when that succeeds,
        ' followed by the switch back to read-only mode.
        If GravarDadosPorTagFiltro(Controls, "TBL_MATERIAIS_ECOMMERCE", sqlLocalizar, "CD_CODIGO") Then

            GravarDescricaoEcommerce()

            ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Loads the record through the tagged controls. The HTML description is fetched in a separate
    ''' read and cached before being written into the editor.
    ''' </summary>
    Private Sub Localizar(codigoMaterial As String)

        Dim sqlLocalizar As StringBuilder = New StringBuilder
        sqlLocalizar.AppendLine("SELECT TBL_MATERIAIS_ECOMMERCE.*,")
        sqlLocalizar.AppendLine("       TBL_MATERIAIS.DS_MATERIAL, ")
        sqlLocalizar.AppendLine("       TBL_TABELA_PRECOS.DS_TABELA_PRECO ")
        sqlLocalizar.AppendLine("FROM TBL_MATERIAIS_ECOMMERCE")
        sqlLocalizar.AppendLine("JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_MATERIAIS_ECOMMERCE.CD_MATERIAL")
        ' LEFT JOIN keeps materials without a price table; the INNER JOIN on TBL_MATERIAIS needs
        ' the material itself to exist.
        sqlLocalizar.AppendLine("LEFT JOIN TBL_TABELA_PRECOS ON TBL_TABELA_PRECOS.CD_TABELA_PRECO = TBL_MATERIAIS_ECOMMERCE.CD_TABELA_PRECO")
        sqlLocalizar.AppendLine(String.Format("WHERE TBL_MATERIAIS_ECOMMERCE.CD_MATERIAL =  {0}", codigoMaterial))

        If LocalizarDadosPorTag(Controls, "TBL_MATERIAIS_ECOMMERCE", sqlLocalizar.ToString) Then
            _descricaoEcommerce = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                     Name,
                                                     "DS_DESCRICAO_ECOMMERCE",
                                                     "TBL_MATERIAIS_ECOMMERCE",
                                                     String.Format("CD_MATERIAL = {0}", codigoMaterial),
                                                     "",
                                                     "")

            EscreverDescricaoEditor()
            ControlarBotoes(LOCALIZAR_REGISTRO)
        Else
            AdicionarRegistroNovo(codigoMaterial)
            If LocalizarDadosPorTag(Controls, "TBL_MATERIAIS_ECOMMERCE", sqlLocalizar.ToString) Then
                Localizar(codigoMaterial)
            End If
        End If

    End Sub

    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        ' Lets the status text repaint; it is reset to Pronto before the actual check.
        Application.DoEvents()

        frm_Principal.st_Status.Text = "Pronto."

        ' Validation depends only on marks already set on the shared ErrorProvider by the fields'
        ' own Validating handlers; a marked field is focused and the save is refused.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

#End Region

    Private Sub btnImagens_Click(sender As Object, e As EventArgs) Handles btnImagens.Click

        ' In edit mode the record must save successfully before the images dialog opens; in
        ' read-only mode it opens directly for the current material code.
        If (btnSalvar.Enabled AndAlso Gravar()) OrElse Not btnSalvar.Enabled Then
            Dim frmMateriaisEcommerceImagens As frmMateriaisEcommerceImagens = New frmMateriaisEcommerceImagens(txtCodigoMaterial.Text)
            frmMateriaisEcommerceImagens.ShowDialog()
        End If

    End Sub

    Private Sub btnTabelaPreco_Click(sender As Object, e As EventArgs) Handles btnTabelaPreco.Click
        Try


            Variaveis.frm_Nome = Name
            ' Zeroed before the modal search so a value left by an earlier search is not resolved
            ' after this dialog closes.
            Codigo_Pesquisado = 0

            Dim parametrosPesquisa As ParametrosPesquisa = New ParametrosPesquisa
            parametrosPesquisa.tituloFormulario = "Pesquisa de Tabela de Preço"
            parametrosPesquisa.AdicionarColunaGrid("Código", "CD_TABELA_PRECO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_TABELA_PRECO", True, 200, True, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.tabelaPesquisa = "TBL_TABELA_PRECOS"
            parametrosPesquisa.sqlPesquisa = "SELECT CD_TABELA_PRECO, DS_TABELA_PRECO FROM TBL_TABELA_PRECOS"

            Dim frmPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            frmPesquisaPadraoPraticagem.ShowDialog()


            ' Whatever Codigo_Pesquisado holds after the dialog closes is looked up and shown in
            ' the price table fields.
            ObterDescricaoTabelaPreco(Codigo_Pesquisado)
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod.Name), Name, Nothing)

        End Try
    End Sub

    Private Sub txtTabelaPreco_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaPreco.KeyDown
        Try
            ' Pressing the search key in the field opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btnTabelaPreco_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaPreco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaPreco.KeyPress
        ' Typed characters pass through Letras before reaching the field.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtTabelaPreco_GotFocus(sender As Object, e As EventArgs) Handles txtTabelaPreco.GotFocus
        Call ComFocus(Me, txtTabelaPreco, "Código Especificador da Substituição Tributária.", 1)
    End Sub

    Private Sub txtTabelaPreco_LostFocus(sender As Object, e As EventArgs) Handles txtTabelaPreco.LostFocus
        Call SemFocus(Me, txtTabelaPreco, 1)
    End Sub

    Private Sub txtTabelaPreco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaPreco.Validating
        ' Runs on leaving the field, so a typed code is resolved into its description.
        ObterDescricaoTabelaPreco(txtTabelaPreco.Text)
    End Sub

    ''' <summary>
    ''' A numeric code is looked up in TBL_TABELA_PRECOS and fills lblTabelaPreco. Any non-numeric
    ''' text, such as "abc" or blank, clears both the code and the label.
    ''' </summary>
    Private Sub ObterDescricaoTabelaPreco(codigoTabelaPreco As String)
        If IsNumeric(codigoTabelaPreco) Then
            BuscaNomePesquisaSecundaria(codigoTabelaPreco, "TBL_TABELA_PRECOS", lblTabelaPreco, txtTabelaPreco, "DS_TABELA_PRECO", "CD_TABELA_PRECO", "", True, False)
        Else
            txtTabelaPreco.Text = ""
            lblTabelaPreco.Text = ""
        End If
    End Sub

#Region "Descrição Ecommerce"
    ''' <summary>
    ''' Raised once the blank page exists. Only now can the cached description be shown and the
    ''' read-only or edit mode applied to the body.
    ''' </summary>
    Private Sub wbDescricaoEcommerce_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbDescricaoEcommerce.DocumentCompleted
        Try
            _editorCarregado = True
            EscreverDescricaoEditor()
            AplicarModoEditor()

            ' Key presses inside the HTML body do not reach the form's KeyDown, so they are
            ' handled separately by TratarTeclaEditor.
            wbDescricaoEcommerce.Document.Body.AttachEventHandler("onkeydown", New EventHandler(AddressOf TratarTeclaEditor))
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod.Name), Name, Nothing)
        End Try
    End Sub

    Private Sub btnDescricaoNegrito_Click(sender As Object, e As EventArgs) Handles btnDescricaoNegrito.Click
        AplicarComandoEditor("Bold")
    End Sub

    Private Sub btnDescricaoItalico_Click(sender As Object, e As EventArgs) Handles btnDescricaoItalico.Click
        AplicarComandoEditor("Italic")
    End Sub

    Private Sub btnDescricaoSublinhado_Click(sender As Object, e As EventArgs) Handles btnDescricaoSublinhado.Click
        AplicarComandoEditor("Underline")
    End Sub

    Private Sub btnDescricaoTachado_Click(sender As Object, e As EventArgs) Handles btnDescricaoTachado.Click
        AplicarComandoEditor("StrikeThrough")
    End Sub

    ''' <summary>
    ''' Cancelling the colour dialog leaves the text unchanged. The chosen colour is sent as an HTML
    ''' colour string.
    ''' </summary>
    Private Sub btnDescricaoCorTexto_Click(sender As Object, e As EventArgs) Handles btnDescricaoCorTexto.Click
        Using dialogoCor As New ColorDialog()
            dialogoCor.AnyColor = True
            dialogoCor.FullOpen = True

            If dialogoCor.ShowDialog() <> DialogResult.OK Then
                Return
            End If

            AplicarComandoEditor("ForeColor", ColorTranslator.ToHtml(dialogoCor.Color))
        End Using
    End Sub

    Private Sub btnDescricaoAlinharEsquerda_Click(sender As Object, e As EventArgs) Handles btnDescricaoAlinharEsquerda.Click
        AplicarComandoEditor("JustifyLeft")
    End Sub

    Private Sub btnDescricaoAlinharCentro_Click(sender As Object, e As EventArgs) Handles btnDescricaoAlinharCentro.Click
        AplicarComandoEditor("JustifyCenter")
    End Sub

    Private Sub btnDescricaoAlinharDireita_Click(sender As Object, e As EventArgs) Handles btnDescricaoAlinharDireita.Click
        AplicarComandoEditor("JustifyRight")
    End Sub

    Private Sub btnDescricaoJustificar_Click(sender As Object, e As EventArgs) Handles btnDescricaoJustificar.Click
        AplicarComandoEditor("JustifyFull")
    End Sub

    Private Sub btnDescricaoListaNaoOrdenada_Click(sender As Object, e As EventArgs) Handles btnDescricaoListaNaoOrdenada.Click
        AplicarComandoEditor("InsertUnorderedList")
    End Sub

    Private Sub btnDescricaoListaOrdenada_Click(sender As Object, e As EventArgs) Handles btnDescricaoListaOrdenada.Click
        AplicarComandoEditor("InsertOrderedList")
    End Sub

    Private Sub btnDescricaoAumentarRecuo_Click(sender As Object, e As EventArgs) Handles btnDescricaoAumentarRecuo.Click
        AplicarComandoEditor("Indent")
    End Sub

    Private Sub btnDescricaoDiminuirRecuo_Click(sender As Object, e As EventArgs) Handles btnDescricaoDiminuirRecuo.Click
        AplicarComandoEditor("Outdent")
    End Sub

    ''' <summary>
    ''' Draws four 2-pixel bars, 4 pixels apart, centred in the button; they span 14 pixels
    ''' vertically, hence the 14 in the vertical offset. On a 24x22 button both offsets are 4. Rows
    ''' 1 and 3 are short bars except on Justify.
    ''' </summary>
    Private Sub AlinhamentoDescricao_Paint(sender As Object, e As PaintEventArgs) Handles btnDescricaoJustificar.Paint,
        btnDescricaoAlinharEsquerda.Paint, btnDescricaoAlinharDireita.Paint, btnDescricaoAlinharCentro.Paint
        Dim botao As Button = DirectCast(sender, Button)
        Dim deslocamentoHorizontal As Integer = (botao.Width - LARGURA_TRACO_ALINHAMENTO) \ 2
        Dim deslocamentoVertical As Integer = (botao.Height - 14) \ 2

        ' Disabled buttons are painted in gray so the icon matches the enabled state set by
        ' AplicarModoEditor.
        Using pincel As New SolidBrush(If(botao.Enabled, SystemColors.ControlText, SystemColors.GrayText))
            For i = 0 To 3
                Dim tracoCurto As Boolean = (i Mod 2 = 1) AndAlso botao IsNot btnDescricaoJustificar
                Dim deslocamentoAdicional As Integer = 0

                If tracoCurto Then
                    ' Short bars shift 3 pixels to centre them (half of 16-10) or 6 to align their
                    ' right edge with the long bars.
                    If botao Is btnDescricaoAlinharCentro Then
                        deslocamentoAdicional = 3
                    End If

                    If botao Is btnDescricaoAlinharDireita Then
                        deslocamentoAdicional = 6
                    End If
                End If

                e.Graphics.FillRectangle(pincel,
                                         deslocamentoHorizontal + deslocamentoAdicional,
                                         deslocamentoVertical + i * 4,
                                         If(tracoCurto, LARGURA_TRACO_CURTO, LARGURA_TRACO_ALINHAMENTO),
                                         2)
            Next
        End Using
    End Sub

    Private Sub cmbDescricaoBloco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescricaoBloco.SelectedIndexChanged
        ' Index 0 is the neutral item; choosing, say, index 2 applies "<h1>" from BLOCOS_EDITOR,
        ' then the combo returns to 0 so the same choice can be made again.
        If _atualizandoBarraEditor OrElse cmbDescricaoBloco.SelectedIndex <= 0 Then
            Return
        End If

        AplicarComandoEditor("FormatBlock", BLOCOS_EDITOR(cmbDescricaoBloco.SelectedIndex))
        RestaurarSelecaoBarra(cmbDescricaoBloco)
    End Sub

    Private Sub cmbDescricaoTamanho_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDescricaoTamanho.SelectedIndexChanged
        If _atualizandoBarraEditor OrElse cmbDescricaoTamanho.SelectedIndex <= 0 Then
            Return
        End If

        ' The selected index itself is the font size value, so index 3 sends size 3.
        AplicarComandoEditor("FontSize", cmbDescricaoTamanho.SelectedIndex)
        RestaurarSelecaoBarra(cmbDescricaoTamanho)
    End Sub

    Private Sub pnlRedimensionarDescricao_Paint(sender As Object, e As PaintEventArgs) Handles pnlRedimensionarDescricao.Paint
        ControlPaint.DrawSizeGrip(e.Graphics, pnlRedimensionarDescricao.BackColor, 0, 0, pnlRedimensionarDescricao.Width, pnlRedimensionarDescricao.Height)
    End Sub

    Private Sub pnlRedimensionarDescricao_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlRedimensionarDescricao.MouseDown
        ' Only the left button starts a drag; the screen position is used because the grip moves
        ' as the panel grows.
        If e.Button = MouseButtons.Left Then
            _redimensionandoEditor = True
            _posicaoAnteriorRedimensionamento = MousePosition.Y
        End If
    End Sub

    Private Sub pnlRedimensionarDescricao_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlRedimensionarDescricao.MouseMove
        If Not _redimensionandoEditor Then
            Return
        End If

        Dim posicaoAtual As Integer = MousePosition.Y
        ' Example: a mouse move from Y 400 to 420 passes 20, grows the panel by 20 pixels and
        ' stores 420 for the next move.
        RedimensionarEditorDescricao(posicaoAtual - _posicaoAnteriorRedimensionamento)
        _posicaoAnteriorRedimensionamento = posicaoAtual
    End Sub

    Private Sub pnlRedimensionarDescricao_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlRedimensionarDescricao.MouseUp
        _redimensionandoEditor = False
    End Sub

    ''' <summary>
    ''' Returns Nothing until DocumentCompleted has run, so callers can skip work safely before the
    ''' page exists.
    ''' </summary>
    Private Function ObterDocumentoEditor() As IHTMLDocument2
        If Not _editorCarregado OrElse wbDescricaoEcommerce.Document Is Nothing Then
            Return Nothing
        End If

        Return DirectCast(wbDescricaoEcommerce.Document.DomDocument, IHTMLDocument2)
    End Function

    Private Sub EscreverDescricaoEditor()
        Dim documentoEditor As IHTMLDocument2 = ObterDocumentoEditor()

        If documentoEditor Is Nothing OrElse documentoEditor.body Is Nothing Then
            Return
        End If

        ' Replaces the whole body with the cached HTML, discarding anything typed but not yet
        ' stored in _descricaoEcommerce.
        documentoEditor.body.innerHTML = _descricaoEcommerce
    End Sub

    Private Sub AplicarModoEditor()
        Dim documentoEditor As IHTMLDocument2 = ObterDocumentoEditor()

        If documentoEditor Is Nothing OrElse documentoEditor.body Is Nothing Then
            Return
        End If

        ' The body's contentEditable follows the form mode. Its background turns white when
        ' editable and takes the control colour when read-only.
        CType(documentoEditor.body, IHTMLElement3).contentEditable = If(_editorEditavel, "true", "false")
        documentoEditor.body.style.backgroundColor = ColorTranslator.ToHtml(If(_editorEditavel, Color.White, Color.FromKnownColor(KnownColor.Control)))

        ' Every toolbar control follows the same flag, so formatting buttons are only active while
        ' editing.
        For Each controle As Control In pnlBarraDescricaoEcommerce.Controls
            controle.Enabled = _editorEditavel
        Next
    End Sub

    Private Sub TratarTeclaEditor(sender As Object, e As EventArgs)
        Dim documentoEditor As IHTMLDocument2 = ObterDocumentoEditor()

        If documentoEditor Is Nothing Then
            Return
        End If

        ' The key is read from the window's current event, since the attached handler receives
        ' only generic EventArgs.
        Dim eventoAtual As IHTMLEventObj = documentoEditor.parentWindow.event
        If eventoAtual Is Nothing Then
            Return
        End If

        Select Case eventoAtual.keyCode
            Case TECLA_F5
                ' Impedir recarga interna da área do editor.
                eventoAtual.keyCode = 0
                ' Zeroing keyCode and setting returnValue to False cancels the key in the MSHTML
                ' event model.
                eventoAtual.returnValue = False
            Case TECLA_N, TECLA_P
                If eventoAtual.ctrlKey Then
                    ' Impedir janela extra do navegador em atalhos de texto.
                    eventoAtual.keyCode = 0
                    eventoAtual.returnValue = False
                End If
        End Select
    End Sub

    Private Sub RestaurarSelecaoBarra(combo As ComboBox)
        ' The flag stays set while SelectedIndex changes, so the SelectedIndexChanged handler
        ' raised by this assignment returns early.
        _atualizandoBarraEditor = True
        combo.SelectedIndex = 0
        _atualizandoBarraEditor = False
    End Sub

    Private Sub AplicarComandoEditor(comando As String, Optional valor As Object = Nothing)
        Dim documentoEditor As IHTMLDocument2 = ObterDocumentoEditor()

        ' Commands are refused in read-only mode, so toolbar shortcuts cannot change the content
        ' even if reached.
        If documentoEditor Is Nothing OrElse Not _editorEditavel Then
            Return
        End If

        ' Focusing the browser first makes execCommand act on the editor's own selection.
        wbDescricaoEcommerce.Focus()
        documentoEditor.execCommand(comando, False, valor)
    End Sub

    Private Sub RedimensionarEditorDescricao(deslocamento As Integer)
        ' Clamped at ALTURA_MINIMA_EDITOR. Example: height 100 dragged up by 50 gives Max(50, 60)
        ' = 60, a difference of -40; further upward drags give 0 and return early.
        Dim novaAltura As Integer = Math.Max(pnlDescricaoEcommerce.Height + deslocamento, ALTURA_MINIMA_EDITOR)
        Dim diferencaAltura As Integer = novaAltura - pnlDescricaoEcommerce.Height

        If diferencaAltura = 0 Then
            Return
        End If

        ' The old bottom edge is captured before resizing; only controls starting at or below it
        ' move, by the same difference, so the layout below follows the panel.
        Dim limiteInferior As Integer = pnlDescricaoEcommerce.Bottom

        ' Layout is suspended while the height and positions change, so the panel is not laid out
        ' with half-moved controls.
        pnlInformacoes.SuspendLayout()
        pnlDescricaoEcommerce.Height = novaAltura

        For Each controle As Control In pnlInformacoes.Controls
            If controle.Top >= limiteInferior Then
                controle.Top += diferencaAltura
            End If
        Next

        pnlInformacoes.ResumeLayout()
    End Sub
#End Region

#Region "Descrição Ecommerce"
    Private Function ObterDescricaoEditor() As String
        Dim documentoEditor As IHTMLDocument2 = ObterDocumentoEditor()

        If documentoEditor Is Nothing OrElse documentoEditor.body Is Nothing Then
            ' Before the page has loaded, the cached description is returned, so saving then keeps
            ' the loaded text instead of blanking it.
            Return _descricaoEcommerce
        End If

        Return Convert.ToString(documentoEditor.body.innerHTML)
    End Function

    Private Sub GravarDescricaoEcommerce()
        Dim comandoSql As New StringBuilder

        _descricaoEcommerce = ObterDescricaoEditor()

        comandoSql.AppendLine("UPDATE TBL_MATERIAIS_ECOMMERCE")
        ' Single quotes are doubled so the HTML stays inside the SQL string literal; for example,
        ' it's becomes it''s.
        comandoSql.AppendLine(String.Format("   SET DS_DESCRICAO_ECOMMERCE = '{0}'", _descricaoEcommerce.Replace("'", "''")))
        ' The row is chosen by the material code shown in the form, the same key Gravar uses for
        ' the tagged fields.
        comandoSql.AppendLine(String.Format(" WHERE CD_MATERIAL = {0}", txtCodigoMaterial.Text))

        RepositorioBaseEmpresarial.ObterInstancia.Query(comandoSql.ToString)
    End Sub
#End Region

End Class
