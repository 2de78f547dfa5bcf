' Maintains the serial numbers recorded for one armament product in
' TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS. frmArmamento's shared fields tell the form
' which product to use and whether to start a new entry or load an existing row. ControlarBotoes
' moves the form between add, edit and view modes, setting fields and buttons from the user's
' permission recordset. The enabled state of btnSalvar and btnEditar then records the active mode,
' and Gravar, Alterar, Novo and the close prompt all read it. Data moves between controls and
' table through tag-driven helpers, and each return to view mode compares screen snapshots to
' write a change log.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.FormBase

Public Class frmArmamentoNumeroSerie

    ''' <summary>
    ''' Permission row for this form, read for its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields; it
    ''' must be loaded before any ControlarBotoes call and is closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As Recordset

    ''' <summary>
    ''' Code of the row on screen: set from txtCodigo after a successful locate or save, and reset
    ''' to 0 whenever Novo starts a blank entry.
    ''' </summary>
    Dim _codigoAtual As Object = 0
    ''' <summary>
    ''' Screen snapshots used for the change log; both start with one element so the first view-mode
    ''' pass only records a baseline.
    ''' </summary>
    Dim _vetorDadosAtual(0) As String
    Dim _vetorDadosAnterior(0) As String

    ''' <summary>
    ''' Mode codes passed to ControlarBotoes.
    ''' </summary>
    Private Const _adicionarRegistro As Byte = 1
    Private Const _alterarRegistro As Byte = 2
    Private Const _localizarRegistro As Byte = 3
    ''' <summary>
    ''' Copied from frmArmamento on Load; codigoMaterial is written back into txMaterial every time
    ''' add mode starts.
    ''' </summary>
    Public NovoRegistro As Boolean = True
    Public codigoRegistro As Integer = 0
    Public codigoMaterial As Integer = 0

    Private Sub frmArmamentoNumeroSerie_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub frmArmamentoNumeroSerie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objTabOrder As New nMivorio.TabOrder.TabOrderManager(Me) 'Declaração objeto Tabulação entre campos
        Try
            objTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            'Chamo Rotina que carrega as Permissões do Usuários para o formulário em questão.
            Get_Permissao_Usuario(_tbPermissoes, Me)
            'Inicializa As Dicas Da Barra De Menu
            Dicas_BarraMenu(Me, barMenu)
            'Função que carrega as configurações do formulário
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            codigoMaterial = frmArmamento._codigoProduto
            NovoRegistro = frmArmamento._novoRegistro
            ' For a new entry the code box stays locked and the product is fixed to the one
            ' frmArmamento is showing.
            If NovoRegistro = True Then
                Novo(False)
                txtCodigo.Enabled = False
                txMaterial.Enabled = False
                txMaterial.Text = codigoMaterial
            Else
                codigoRegistro = frmArmamento._codigoProduto
                If codigoRegistro > 0 Then
                    Localizar(codigoRegistro)
                    ControlarBotoes(_localizarRegistro)
                    ' Here _codigoProduto held the row's code; the product is the row's own.
                    If IsNumeric(txMaterial.Text) Then codigoMaterial = txMaterial.Text
                End If
            End If

        Catch ex As Exception
            ' Any failure while loading is reported with this method's name and the form stays
            ' open in whatever state it reached.
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub

    Private Sub frmArmamentoNumeroSerie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmArmamentoNumeroSerie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmArmamentoNumeroSerie_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without X_ALTERAR skip the prompt entirely and the form closes without saving.
            If _tbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If Not btnEditar.Enabled Then      'Se os botões estão desabilitados então tem dados não salvos.
                    ' The style values add up to the Yes/No/Cancel button set with the third
                    ' button, Cancel, as the default, so Enter keeps the form open.
                    Select Case MsgBox(Me.Text + " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel  ' Verifica o botao pressionado e trata o evento
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            ' A failed save, including the duplicate-serial check, cancels the
                            ' close so the typed data is not lost.
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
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
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' The parent grid is refreshed even when Gravar returns False.
        Gravar()
        frmArmamento.CarregarGridNumeroSerie()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS")
    End Sub

    Private Sub btnHistoricoAlteracoes_Click(sender As Object, e As EventArgs) Handles btnHistoricoAlteracoes.Click
        If IsNumeric(txtCodigo.Text) Then
            ' The log search form reads these shared values to know which table and row to show.
            frm_Nome = "TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS"
            Codigo_Pesquisado = txtCodigo.Text
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub barMenu_KeyDown(sender As Object, e As KeyEventArgs) Handles barMenu.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' These arguments are local, so setting Cancel in the handler has no effect. The
                ' MdiFormClosing reason makes the handler dispose the form once the prompt is
                ' answered. Dispose raises no FormClosed, so its cleanup runs here.
                Dim frmFecha = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
                frmArmamentoNumeroSerie_FormClosing(Me, frmFecha)
                If Me.IsDisposed Then LiberarRecursos()
        End Select
    End Sub

    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)          'Botões da barra de Menu
        btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        ' The toolbar shares the main form's image list, so the indexes below refer to that list.
        barMenu.ImageList = frm_Principal.img_Menus
        btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
        btnSair.Image = frm_Principal.img_Menus.Images.Item(9)

        btnHistoricoAlteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
    End Sub

    Private Sub Localizar(codigo As String)
        ' Fills every tagged control from the row whose CD_CODIGO matches; on success the form
        ' enters view mode and the audit details go to stb_Usuarios.
        If LocalizarDadosPorTag(Me.Controls, "TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS", "CD_CODIGO", codigo) Then
            ControlarBotoes(_localizarRegistro)
            _codigoAtual = txtCodigo.Text
            LocalizarDadosSobreCadastro("TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS", stb_Usuarios, String.Format(" CD_CODIGO = {0}", codigo))
        Else
            ' With no matching row the code is cleared and Novo(True) may offer to save pending
            ' input before the form switches to a blank entry.
            txtCodigo.Text = ""
            If Novo(True) = True Then
                ' Only when the code box holds a value other than _codigoAtual after Novo is that
                ' row reloaded and put straight into edit mode.
                If Not (txtCodigo.Text = "") AndAlso Not (_codigoAtual = txtCodigo.Text) Then
                    Localizar(_codigoAtual)
                    ControlarBotoes(_alterarRegistro)
                End If
            End If
        End If
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Any shortcut pressed with Shift is ignored.
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Cancelar()
                Case Cd_Editar
                    Alterar()
                Case Cd_Excluir
                    Excluir()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS")
                Case Cd_Novo
                    Novo(True)
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    ' Unlike btnSalvar_Click, the save shortcut does not refresh frmArmamento's
                    ' grid.
                    Gravar()
            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' btnSalvar is enabled only in add or edit mode with the right permission, so this check
        ' makes the shortcut and Novo's prompt obey the current mode.
        If Not btnSalvar.Enabled Then
            Return False
        Else
            ' Any other existing row with the same product and serial blocks the save. The row is
            ' only looked for, not loaded, so the screen keeps what was typed.
            Dim duplicado As ADODB.Recordset = Executar_Consulta("SELECT CD_CODIGO FROM TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS WHERE CD_MATERIAL = ? AND NR_SERIE = ? AND CD_CODIGO <> ?",
                                                                 CLng(Val(txMaterial.Text)), txtNumeroSerie.Text, CLng(Val(txtCodigo.Text)))
            ' A blank code becomes 0 through Val, so a new entry is checked against the existing
            ' rows of the same product and serial.
            Dim existe As Boolean = Not duplicado.EOF
            Fechar_Recordset(duplicado)
            If existe Then
                MessageBox.Show("O Número de Série: " & txtNumeroSerie.Text & ", " & vbCrLf & " já está informado para este Armamento!" _
                                 , "Cancelando operação!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If GravarDadosPorTag(Me.Controls, "TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS", "CD_CODIGO", txtCodigo.Text) Then

                ' Saving is followed by a reload, so the screen shows the stored row and view mode
                ' writes the change log against the previous snapshot.
                _codigoAtual = txtCodigo.Text
                ControlarBotoes(_localizarRegistro)
                Localizar(_codigoAtual)
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Sub Alterar()
        If btnEditar.Enabled = True Then
            ControlarBotoes(_alterarRegistro)
            txtNumeroSerie.Focus()
        End If
    End Sub

    Private Sub Excluir()
        ' Deleting needs both the permission-driven button and a saved numeric code; otherwise the
        ' action becomes a discard of the current entry.
        If btnExcluir.Enabled = True And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text repaint before the modal confirmation appears.
            Application.DoEvents()
            ' Default button 2 is No; any answer other than No deletes.
            If MsgBox(String.Format("Confirma Exclusão do registro {0}?", txtCodigo.Text), MsgBoxStyle.DefaultButton2 _
                      + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) <> MsgBoxResult.No Then
                Loading_Inicia(False)
                Try
                    Deleta_RegTabela("TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS", "CD_CODIGO", txtCodigo.Text)
                Catch ex As Exception
                    Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
                End Try
                ' The form returns to a blank entry even when the delete raised an error.
                Novo(False)
            End If
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) <> MsgBoxResult.No Then
                Novo(False)
            End If
        End If
    End Sub

    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        ' The save prompt only appears in add or edit mode with a serial typed; a Yes returns
        ' Gravar's result and skips the reset, so Novo returns False only when that save fails.
        If validarRegistro Then
            If Not btnEditar.Enabled Then
                If btnSalvar.Enabled Then
                    If Not txtNumeroSerie.Text = "" Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Return Gravar()
                        End If
                    End If
                End If
            End If
        End If

        ' Add mode clears the tagged fields and restores the fixed product.
        ControlarBotoes(_adicionarRegistro)
        _codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Cancelar()
        ' A numeric code reloads the stored row, discarding edits; otherwise the blank entry is
        ' reset.
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(_adicionarRegistro)
        End If
    End Sub

    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With none of the three permissions the form is read-only in every mode and the
            ' requested mode is ignored.
            If Not _tbPermissoes.Fields.Item("X_INCLUIR").Value AndAlso
               Not _tbPermissoes.Fields.Item("X_EXCLUIR").Value AndAlso
               Not _tbPermissoes.Fields.Item("X_ALTERAR").Value Then
                ' Habilita_Campo is passed 1 where the user may type and 2 for read-only view.
                Habilita_Campo(2, Me)
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case _adicionarRegistro '1
                        Habilita_Campo(IIf(CType(_tbPermissoes.Fields.Item("X_INCLUIR").Value, Boolean), 1, 2), Me)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode the delete button serves as discard, since Excluir with no
                        ' numeric code asks to cancel the entry.
                        btnExcluir.Enabled = CType(_tbPermissoes.Fields.Item("X_INCLUIR").Value, Boolean) _
                                             AndAlso CType(_tbPermissoes.Fields.Item("X_EXCLUIR").Value, Boolean)
                        btnSalvar.Enabled = CType(_tbPermissoes.Fields.Item("X_INCLUIR").Value, Boolean)
                        InicializaCamposPorTag(Me.Controls)
                        ' The entry stays on the product the form was opened for.
                        txMaterial.Enabled = False
                        txMaterial.Text = codigoMaterial
                        frm_Principal.ErrorProvider.Clear()
                        txtNumeroSerie.Focus()
                    Case _alterarRegistro '2
                        ' Without X_ALTERAR the edit request leaves every field and button as it
                        ' was.
                        If CType(_tbPermissoes.Fields.Item("X_ALTERAR").Value, Boolean) Then
                            Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = CType(_tbPermissoes.Fields.Item("X_EXCLUIR").Value, Boolean)
                            btnSalvar.Enabled = True
                            SetarFocoBarMenu(Me, barMenu)
                            ' The code and product stay locked while editing, so an edit can
                            ' change only the serial and other free fields.
                            txtCodigo.Enabled = False
                            txMaterial.Enabled = False
                            txtNumeroSerie.Focus()
                        End If
                    Case _localizarRegistro '3
                        Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = CType(_tbPermissoes.Fields.Item("X_ALTERAR").Value, Boolean)
                        btnExcluir.Enabled = False
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, barMenu)
                        frm_Principal.ErrorProvider.Clear()
                        ' The snapshot taken here becomes the baseline for the next visit; with
                        ' the initial one-element array the first pass writes no log.
                        _vetorDadosAtual = Carrega_Vetor_Dados_Tela(Me)
                        'Grava log de alteracao
                        If _vetorDadosAnterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ARMAMENTOS_NUMEROS_SERIE_CADASTRADOS", txtCodigo.Text, _vetorDadosAtual, _vetorDadosAnterior)
                        End If
                        _vetorDadosAnterior = _vetorDadosAtual
                End Select
            End If
            ' Reached only when no exception occurred; on error the status keeps its last text.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' State 1 is ADO's open state, so only an open recordset is closed before the reference is
        ' dropped.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub
End Class
