' Edits the shipping and tracking record of one e-commerce order, tied to the order open in
' frm_Pedidos. On load the form reads the user's permissions into a recordset and takes the order
' code from the orders form. It then looks up the order's external code and, if a shipment row
' already exists, fills the tag-bound controls from it. Buttons and shortcut keys call Alterar,
' Gravar and Cancelar, which all go through ControlarBotoes to switch between view, edit and
' cleared states. Each switch to view mode takes a snapshot of the screen so the next switch can
' log field changes, and closing offers to save unsaved edits before the permissions recordset is
' released.
Imports ADODB
Imports Mivorio.Empresarial.DBO

Public Class frmPedidosDadosRastreio
    ''' <summary>
    ''' Permission row for this user and form, filled on load. Its X_ flags control editing, saving
    ''' and the close prompt, and LiberarRecursos closes and drops it.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Holds the shipment code after each successful load or save; starts at 0.
    ''' </summary>
    Private codigoAtual As Object = 0
    ''' <summary>
    ''' Screen snapshot taken on each switch to view mode. New String(0) {} has one element, so a
    ''' length of 1 means no real snapshot exists yet.
    ''' </summary>
    Dim Vetor_Dados_Atual As String() = New String(0) {}
    ''' <summary>
    ''' Snapshot from the previous switch to view mode, compared with the current one to log what
    ''' changed.
    ''' </summary>
    Dim Vetor_Dados_Anterior As String() = New String(0) {}
    ''' <summary>
    ''' Commands for ControlarBotoes: add clears the inputs, alter unlocks them, and locate locks
    ''' them and takes a snapshot.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3


    Private Sub frmPedidosDadosRastreio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim gerenciadorTabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            gerenciadorTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            ' Permissions must be loaded before anything that reads _tbPermissoes, such as the
            ' ControlarBotoes call reached through Localizar inside InicializarCampos.
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            CarregarIconeBotoes()
            InicializarCampos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub InicializarCampos()
        lbl_DtAtualizacao.Text = ""
        lbl_DtCadastro.Text = ""
        lbl_Usuario.Text = ""
        lbl_UsuarioAt.Text = ""
        cmbEntregue.SelectedIndex = 0
        lblCodigoEnvio.Text = ""
        ' The order code is read straight from the orders form, so that form must hold an order
        ' before this one loads.
        lblCodigoPedido.Text = frm_Pedidos.txt_Codigo.Text
        lblCodigoExterno.Text = RetornarCodigoExterno()

        ' Only an existing shipment is loaded; otherwise the inputs keep their designer values and
        ' the labels stay blank.
        If BuscarExistenciaEnvioPedido() Then
            Localizar(lblCodigoPedido.Text)
        End If
    End Sub

    Private Function BuscarExistenciaEnvioPedido() As Boolean
        ' Val then CLng turns the label into a whole number, so "123abc" queries order 123 and an
        ' empty label queries order 0. The query yields 1 when a row exists, read here as True.
        Return New RepositorioBaseEmpresarial().BuscarPorQuery(Of Boolean)($"SELECT 1 FROM TBL_PEDIDOS_ECOMMERCE_ENVIOS WHERE CD_PEDIDO = {CLng(Val(lblCodigoPedido.Text))}")
    End Function

    Private Function RetornarCodigoExterno() As String
        Return New RepositorioBaseEmpresarial().BuscarPorQuery(Of String)($"SELECT CD_PEDIDO_ECOMMERCE FROM TBL_PEDIDOS_ECOMMERCE WHERE CD_PEDIDO = {CLng(Val(lblCodigoPedido.Text))}")
    End Function

    Private Sub frmPraticagemBandeiras_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPedidosDadosRastreio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

    Private Sub frmPedidosDadosRastreio_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The save prompt appears only for users allowed to alter; everyone else closes
            ' without being asked.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Edit button is taken to mean the form is in edit mode with changes
                ' not yet saved.
                If Not btnEditar.Enabled Then
                    Select Case MsgBox(Text + " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                ' Dispose is called only for MdiFormClosing, the reason the Escape
                                ' handler passes in.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                ' A failed validation or write keeps the form open so the user can
                                ' correct it.
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            ' Discarding edits clears the error icons, which belong to the main
                            ' form's shared provider.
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

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Procedures.Informacao_Tabelas(Me, "TBL_PEDIDOS_ECOMMERCE_ENVIOS", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text)) 'Esse comando(NumerosD) Só aceita Números Decimais
    End Sub

    Private Sub txtPrazoDias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrazoDias.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text)) 'Esse comando(NumerosD) Só aceita Números Decimais
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is offered only once a shipment exists. The table name and shipment code reach
        ' the log search form through the shared Variaveis.
        If IsNumeric(lblCodigoEnvio.Text) Then
            Variaveis.frm_Nome = "TBL_PEDIDOS_ECOMMERCE_ENVIOS"
            Variaveis.Codigo_Pesquisado = CLng(lblCodigoEnvio.Text)
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape reuses the closing prompt with the MdiFormClosing reason, so Yes or No
            ' disposes the form. Cancel on this local object is never read afterwards. Dispose
            ' raises no FormClosed, so its cleanup runs here.
            Dim objetoFormFechando As FormClosingEventArgs = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, objetoFormFechando)
            If Me.IsDisposed Then LiberarRecursos()
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Icons come from fixed positions in the main form's image list, so reordering that list
        ' changes these buttons.
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    Private Sub Localizar(ByVal codigoPedido As String)
        ' Controls are matched by their Tag to columns of the shipment table and loaded by order
        ' code, not by shipment code.
        If LocalizarDadosPorTag(Me.Controls, "TBL_PEDIDOS_ECOMMERCE_ENVIOS", "CD_PEDIDO", codigoPedido) Then
            ' View mode is entered after the fields are filled, so the snapshot taken there holds
            ' the loaded values.
            ControlarBotoes(LOCALIZAR_REGISTRO)
            ' Fills the stb_Usuarios bar with the record's registration details, using the same
            ' order filter.
            LocalizarDadosSobreCadastro("TBL_PEDIDOS_ECOMMERCE_ENVIOS", stb_Usuarios, String.Format(" CD_PEDIDO = {0}", CLng(Val(codigoPedido))))
            codigoAtual = lblCodigoEnvio.Text
        End If
    End Sub


    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcuts are ignored while Shift is held. Gravar and Alterar repeat their own button
        ' checks, so a key cannot save or edit in the wrong mode.
        If Not Shift Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Cancelar()
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_InfoTab
                    Procedures.Informacao_Tabelas(Me, "TBL_PEDIDOS_ECOMMERCE_ENVIOS", "")
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Gravar()

            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' A disabled Save button means the form is not in edit mode, which stops the shortcut key
        ' from saving.
        If Not btnSalvar.Enabled Then
            Return False
        End If

        If Not ValidarDadosInformados() Then
            Return False
        End If

        ' Writes the tag-bound fields keyed on CD_ENVIO. The code is read back from the label
        ' after the write.
        If GravarDadosPorTag(Me.Controls, "TBL_PEDIDOS_ECOMMERCE_ENVIOS", "CD_ENVIO", lblCodigoEnvio.Text) Then
            codigoAtual = lblCodigoEnvio.Text
            ' Returning to view mode compares the new screen with the snapshot from the last load
            ' and logs the differences.
            ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Alterar()
        ' Edit is refused when its button is off: either editing is already under way or the user
        ' lacks alter rights.
        If Not btnEditar.Enabled Then
            Return
        End If

        ControlarBotoes(ALTERAR_REGISTRO)
    End Sub

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        ' DoEvents lets the status text repaint before validation runs.
        Application.DoEvents()

        If String.IsNullOrEmpty(txtRastreio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtRastreio, "É necessário informar um código de rastreio.", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        ' Validation fails whenever the shared error provider reports an error for this form. The
        ' user is warned and focus moves to the flagged field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Cancelar()
        ' Without a numeric shipment code there is no saved row, so the inputs are cleared.
        ' Otherwise the saved row is reloaded, which drops the edits and returns to view mode.
        If Not IsNumeric(lblCodigoEnvio.Text) Then
            ControlarBotoes(ADICIONAR_REGISTRO)
        Else
            Localizar(lblCodigoPedido.Text)
        End If
    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without include, delete and alter rights the form stays read-only, whatever command
            ' is passed.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)
                btnSalvar.Enabled = False
                btnEditar.Enabled = False

            Else

                Select Case Comando

                    ' Add only resets the inputs and leaves the buttons as they are. The value
                    ' uses a comma as its decimal separator.
                    Case ADICIONAR_REGISTRO
                        txtFormaEnvio.Text = ""
                        txtPrazoDias.Text = ""
                        txtRastreio.Text = ""
                        txtValor.Text = "0,00"
                        cmbEntregue.SelectedIndex = 0

                    Case ALTERAR_REGISTRO
                        ' Edit unlocks the fields only when alter permission is set; otherwise
                        ' nothing changes.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnSalvar.Enabled = True
                            SetarFocoBarMenu(Me, bar_Menu)
                        End If

                    Case LOCALIZAR_REGISTRO
                        Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' The first switch to view mode only stores a baseline. After that, each
                        ' switch logs the differences from the previous snapshot under the
                        ' shipment code.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ECOMMERCE_ENVIOS", lblCodigoEnvio.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' State 1 is ADODB's open state, so the recordset is closed only if still open. It is then
        ' released before Libera_Form cleans up the form.
        If (_tbPermissoes.State = 1) Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub
End Class
