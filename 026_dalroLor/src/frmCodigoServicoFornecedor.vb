' Maintains the supplier-specific entries of one service in TBL_SERVICO_FORNECEDOR. On load it
' takes the service code and name from frm_Servicos, starts a new entry with the next item number,
' and lists that service's existing entries in the grid. Every screen change goes through
' ControlarBotoes, whose add, alter and locate modes enable fields and toolbar buttons from the
' user's permission recordset. The closing, new and save paths all read a disabled Edit button as
' unsaved add or edit work on screen. Rows are read and written through the tagged controls, keyed
' on CD_ID, and after each save Localizar reloads the row so the screen and the change-history
' snapshot match the stored data.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais

Public Class frmCodigoServicoFornecedor
    ''' <summary>
    ''' Permission row for this form, filled in Load before ControlarBotoes first runs. Its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags drive every mode switch, and LiberarRecursos closes
    ''' and releases it when the form closes.
    ''' </summary>
    Private _tbPermissoes As Recordset

    ''' <summary>
    ''' CD_ID of the record last located or saved, or 0 while a new record is being entered;
    ''' Localizar and Gravar set it from txtCodigo.
    ''' </summary>
    Private _codigoAtual As Object = 0
    ''' <summary>
    ''' Screen snapshots for change history: each locate takes a new snapshot and compares it with
    ''' the previous one. Because these start as one-element arrays (length 1), the first locate
    ''' logs nothing, having no earlier snapshot to compare.
    ''' </summary>
    Private _vetorDadosAtual(0) As String
    Private _vetorDadosAnterior(0) As String

    Private _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    ''' <summary>
    ''' Mode codes accepted by ControlarBotoes.
    ''' </summary>
    Private Const _adicionarRegistro As Byte = 1
    Private Const _alterarRegistro As Byte = 2
    Private Const _localizarRegistro As Byte = 3
    Public NovoRegistro As Boolean = True
    Public codigoRegistro As Integer = 0
    Public codigoServico As Integer = 0

    Private Sub frmCodigoServicoFornecedor_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub frmCodigoServicoFornecedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _tabOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            _tabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions must be loaded before Novo below, because ControlarBotoes reads
            ' _tbPermissoes.
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, barMenu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            ' The service code comes from the open services form; a blank or non-numeric value
            ' there throws, and the catch reports it with the rest of the setup left undone.
            codigoServico = Convert.ToInt32(frm_Servicos.txt_Codigo.Text)
            NovoRegistro = True
            If NovoRegistro Then
                ' Novo(False) resets to add mode without offering to save. That reset clears
                ' lblServico, so the service fields are filled after it, not before.
                Novo(False)
                txtCodigo.Enabled = False
                txtCodigoItem.Enabled = False
                txtCodigoServico.Enabled = False
                txtCodigoServico.Text = codigoServico

                ' The item number is one above the repository's value, e.g. 3 gives 4.
                txtCodigoItem.Text = _materialRepositorio.ObterCodigoProximoIndiceItemServicoFornecedor(codigoServico) + 1
                lblServico.Text = frm_Servicos.txt_Servico.Text
            Else
                codigoRegistro = frmArmamento._codigoProduto
                If codigoRegistro > 0 Then
                    Localizar(codigoRegistro)
                    ControlarBotoes(_localizarRegistro)
                End If
            End If
            ' The grid filter reads txtCodigoServico, so this runs after that box is filled.
            CarregaDadosGrid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmCodigoServicoFornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmCodigoServicoFornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmCodigoServicoFornecedor_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with alter permission are prompted; for others the handler does nothing
            ' and the close goes ahead.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btnEditar.Enabled Then
                    ' The style flags combine OkCancel (1) and AbortRetryIgnore (2) into 3, the
                    ' Yes/No/Cancel button set, and DefaultButton3 makes Cancel the default; the
                    ' cases below handle those three answers.
                    Select Case MsgBox(Me.Text & " não salvo." &
                            Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3 Or
                            MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            e.Cancel = True

                        Case MsgBoxResult.Yes
                            ' A failed save cancels the close so the unsaved data stays on screen.
                            ' Dispose runs only for the MdiFormClosing reason, which is also the
                            ' reason the Escape handler on barMenu passes.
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
        CarregaDadosGrid()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call Cancelar()
        CarregaDadosGrid()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_SERVICO_FORNECEDOR", "")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_SERVICO_FORNECEDOR"
            Codigo_Pesquisado = CLng(txtCodigo.Text)
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub barMenu_KeyDown(sender As Object, e As KeyEventArgs) Handles barMenu.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Calls the closing handler directly instead of Close; with MdiFormClosing as the
            ' reason, the handler disposes the form itself once any pending save is settled.
            Dim FormEventArgs As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            frmCodigoServicoFornecedor_FormClosing(Me, FormEventArgs)
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Icons are picked by position in the main form's shared image list, so reordering that
        ' list changes these buttons.
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        barMenu.ImageList = frm_Principal.img_Menus
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnSair.Image = frm_Principal.img_Menus.Images(9)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    Private Sub Localizar(codigo As String)
        ' Loads the row into the tagged controls. On success it switches to locate mode, remembers
        ' the code, shows the record's audit details in stb_Usuarios and resolves the nature
        ' description.
        If LocalizarDadosPorTag(Me.Controls, "TBL_SERVICO_FORNECEDOR", "CD_ID", codigo) Then
            ControlarBotoes(_localizarRegistro)
            _codigoAtual = txtCodigo.Text
            LocalizarDadosSobreCadastro("TBL_SERVICO_FORNECEDOR", stb_Usuarios, $" CD_ID = {codigo}")

            If Not String.IsNullOrWhiteSpace(txtNatureza.Text) Then
                BuscaNomePesquisaSecundaria(txtNatureza.Text, "TBL_CME", lblNatureza, txtNatureza, "DS_CME", "CD_CME", "", True, False)
            End If
        Else
            ' When the code isn't found, the screen falls back to a new record. Novo(True) may
            ' first offer to save pending edits, and the remembered record is reloaded in edit
            ' mode only if that leaves a different code in txtCodigo.
            txtCodigo.Text = ""
            If Novo(True) Then
                If txtCodigo.Text <> "" AndAlso Not _codigoAtual = txtCodigo.Text Then
                    Localizar(_codigoAtual)
                    ControlarBotoes(_alterarRegistro)
                End If
            End If
        End If
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        ' Shortcuts act only without Shift. Gravar and Alterar return at once when their buttons
        ' are disabled, and Excluir deletes only when its button is enabled.
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_SERVICO_FORNECEDOR", "")
                Case Cd_Novo
                    Call Novo(True)
                Case Cd_Sair
                    Call Me.Close()
                Case Cd_Salvar
                    Call Gravar()
            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' btnSalvar is enabled only in add or alter mode with the matching right, so this returns
        ' False in any other state.
        If Not btnSalvar.Enabled Then Return False

        ' Writes the tagged controls to the row keyed by txtCodigo. After success the row is
        ' reloaded, so the screen shows the stored values and the history snapshot is taken from
        ' them.
        If GravarDadosPorTag(Me.Controls, "TBL_SERVICO_FORNECEDOR", "CD_ID", txtCodigo.Text) Then
            _codigoAtual = txtCodigo.Text
            ControlarBotoes(_localizarRegistro)
            Localizar(_codigoAtual)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Alterar()
        If Not btnEditar.Enabled Then Exit Sub
        Call ControlarBotoes(_alterarRegistro)
        Me.txtFornecedor.Focus()
    End Sub

    Private Sub Excluir()
        ' Deletes only when the button is enabled and the code is numeric. Otherwise the same
        ' command asks whether to abandon the entry and resets to a new record.
        If btnExcluir.Enabled And IsNumeric(Me.txtCodigo.Text) = True Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If MsgBox($"Confirma Exclusão do registro {txtCodigo.Text}?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Loading_Inicia(False)

            Try
                ' If the deletion throws, the error is reported and the screen is still reset to a
                ' new record below.
                Deleta_RegTabela("TBL_SERVICO_FORNECEDOR", "CD_ID", Me.txtCodigo.Text)
                Call Novo(False)
            Catch ex As Exception
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
            End Try

            Call Novo(False)
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            Call Novo(False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True after resetting to add mode. With validarRegistro, unsaved add/edit work that
    ''' has a supplier code triggers an offer to save; on Yes it returns Gravar's result and leaves
    ''' the saved record displayed without resetting, while on No the work is discarded.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnEditar.Enabled Then
                If btnSalvar.Enabled AndAlso txtFornecedor.Text <> "" Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Return Gravar()
                    End If
                End If
            End If
        End If

        ControlarBotoes(_adicionarRegistro)
        ' 0 marks that no stored record is current.
        _codigoAtual = 0

        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Cancelar()
        ' Cancel reloads the stored row when a code exists, discarding edits, or otherwise clears
        ' back to an empty new entry.
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            Call ControlarBotoes(_adicionarRegistro)
        End If
    End Sub

    ''' <summary>
    ''' The single switch for the form's state. Comando is one of the three mode constants, and
    ''' Habilita_Campo receives 2 in every read-only case below and 1 when editing is permitted.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the include, delete or alter rights, every mode collapses to read-only
            ' with save, edit and delete disabled.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
               Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
               Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case _adicionarRegistro
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode txtCodigo is empty, so Excluir takes its abandon-entry path;
                        ' enabling it needs both the include and delete rights.
                        btnExcluir.Enabled = CBool(
                            _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnSalvar.Enabled = CBool(_tbPermissoes.Fields("X_INCLUIR").Value)
                        txtCodigo.Enabled = False
                        txtCodigoItem.Enabled = False
                        txtCodigoServico.Enabled = False
                        ' Clears the entry fields but leaves txtCodigoServico and txtCodigoItem,
                        ' so the service and item number set in Load stay. lblServico is cleared
                        ' here and refilled only in Load.
                        txtCodigo.Clear()
                        lblServico.Text = ""
                        txtFornecedor.Clear()
                        txtNatureza.Clear()
                        txtCodServicoFornecedor.Clear()
                        frm_Principal.ErrorProvider.Clear()
                        lblFornecedor.Text = ""
                        lblNatureza.Text = ""
                        txtFornecedor.Focus()
                    Case _alterarRegistro
                        ' Without the alter right this command changes nothing, and the form stays
                        ' in its current mode.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Call Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = CBool(_tbPermissoes.Fields("X_EXCLUIR").Value)
                            btnSalvar.Enabled = True
                            Call SetarFocoBarMenu(Me, Me.barMenu)
                            txtCodigo.Enabled = False
                            txtCodigoItem.Enabled = False
                            txtCodigoServico.Enabled = False
                            txtFornecedor.Focus()
                        End If
                    Case _localizarRegistro
                        Call Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        ' Locate mode is read-only. The Edit button enabled here is what
                        ' FormClosing, Novo and btnNovo_Click test to decide that no unsaved work
                        ' is on screen.
                        btnEditar.Enabled = CBool(_tbPermissoes.Fields("X_ALTERAR").Value)
                        btnExcluir.Enabled = False
                        btnSalvar.Enabled = False
                        Call SetarFocoBarMenu(Me, Me.barMenu)
                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after the row is loaded. Once the previous array
                        ' holds more than one element, both snapshots go to Grava_Vetor_Dados_Tela
                        ' with the current code, and the current snapshot then becomes the
                        ' baseline.
                        _vetorDadosAtual = Carrega_Vetor_Dados_Tela(Me)
                        If _vetorDadosAnterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_SERVICO_FORNECEDOR", txtCodigo.Text, _vetorDadosAtual, _vetorDadosAnterior)
                        End If

                        _vetorDadosAnterior = _vetorDadosAtual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' Closes the permission recordset only when it is open, then drops the reference and lets
        ' Libera_Form release the form.
        If _tbPermissoes.State = ObjectStateEnum.adStateOpen Then
            _tbPermissoes.Close()
        End If

        _tbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Call Excluir()
        CarregaDadosGrid()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    ''' <summary>
    ''' Lists every entry of the current service with its nature description. The LEFT JOIN keeps
    ''' entries whose CD_CME has no match in TBL_CME, showing an empty description.
    ''' </summary>
    Private Sub CarregaDadosGrid()
        Try
            Dim ds As New DataSet()
            Dim source As New BindingSource()
            Dim consulta As New Text.StringBuilder()
            Dim codigoServicoFiltro As Long = 0
            ' A blank or non-numeric service box leaves the filter at 0. Because the value is a
            ' Long, only a number is placed in the SQL text.
            Long.TryParse(txtCodigoServico.Text, codigoServicoFiltro)
            consulta.AppendLine("SELECT CD_ID,")
            consulta.AppendLine("       CD_ITEM,")
            consulta.AppendLine("       CD_SERVICO,")
            consulta.AppendLine("       CD_FORNECEDOR,")
            consulta.AppendLine("       DS_FORNECEDOR,")
            consulta.AppendLine("       CD_SERVICO_FORNECEDOR,")
            consulta.AppendLine("       TBL_SERVICO_FORNECEDOR.CD_CME,")
            consulta.AppendLine("       TBL_CME.DS_CME")
            consulta.AppendLine("  FROM TBL_SERVICO_FORNECEDOR")
            consulta.AppendLine("LEFT JOIN TBL_CME ON TBL_SERVICO_FORNECEDOR.CD_CME = TBL_CME.CD_CME")
            consulta.AppendLine($"WHERE CD_SERVICO = {codigoServicoFiltro}")
            Call Set_Data_Pesquisa(consulta.ToString(), ds, "TBL_SERVICO_FORNECEDOR", 0L)

            source.DataSource = ds
            source.DataMember = ds.Tables("TBL_SERVICO_FORNECEDOR").TableName
            dgv_Detalhamento.DataSource = source
            If dgv_Detalhamento.RowCount > 0 Then
                ' The first row is selected whenever the query returns rows.
                dgv_Detalhamento.Rows(0).Selected = True
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFornecedor_Click(sender As Object, e As EventArgs) Handles btnFornecedor.Click
        Try
            ' frm_Nome, Codigo_Pesquisado and Codigo_Campo are shared globals. They are reset
            ' before the modal search so an earlier search's code is not reused, and
            ' Codigo_Pesquisado is read once ShowDialog returns.
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim pesquisaPraticagem As New ParametrosPesquisa

            pesquisaPraticagem.tituloFormulario = "Pesquisa por Fornecedor"

            pesquisaPraticagem.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 120, True, False, DataGridViewContentAlignment.NotSet)
            pesquisaPraticagem.AdicionarColunaGrid("Descrição TPN", "DS_ENTIDADE", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            pesquisaPraticagem.tabelaPesquisa = "TBL_ENTIDADES"
            pesquisaPraticagem.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES"

            Codigo_Campo = 0

            Dim frm = New frmPesquisaPadraoPraticagem(pesquisaPraticagem, 0)
            frm.ShowDialog()

            ' Looks up DS_ENTIDADE for that code and fills lblFornecedor and txtFornecedor.
            BuscaNomePesquisaSecundaria(
                    Codigo_Pesquisado,
                    "TBL_ENTIDADES",
                    lblFornecedor, txtFornecedor,
                    "DS_ENTIDADE",
                    "CD_ENTIDADE",
                    "", True, False)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFornecedor.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same supplier search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnFornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFornecedor.KeyPress
        ' Each typed character is passed to Numeros by its character code, and the code it returns
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFornecedor.GotFocus
        Call ComFocus(Me, txtFornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txtFornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFornecedor.LostFocus
        Call SemFocus(Me, txtFornecedor, 1)
    End Sub

    Private Sub txtFornecedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFornecedor.Validating
        ' Typed codes are resolved when the box is left; any non-numeric text only clears the
        ' description label.
        If IsNumeric(txtFornecedor.Text) Then
            BuscaNomePesquisaSecundaria(txtFornecedor.Text, "TBL_ENTIDADES", lblFornecedor, txtFornecedor, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
        Else
            lblFornecedor.Text = ""
        End If
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The shared Codigo_Pesquisado carries the row's CD_ID into Localizar, and loading
            ' that row replaces whatever is on screen.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value()
            Localizar(Codigo_Pesquisado)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        ' Works like Novo(True), but it offers to save whenever Save is enabled, even with an
        ' empty supplier. It then goes to add mode whatever Gravar returns.
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If btnNovo.Enabled = True Then
            If Not btnEditar.Enabled Then
                If btnSalvar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar()
                    End If
                End If
            End If

            Call ControlarBotoes(_adicionarRegistro)
            frm_Principal.st_Status.Text = "Pronto."
        End If
    End Sub

    Private Sub btnNatureza_Click(sender As Object, e As EventArgs) Handles btnNatureza.Click
        Try
            ' Follows the same search pattern as btnFornecedor_Click, against TBL_CME.
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim pesquisaPraticagem As New ParametrosPesquisa

            pesquisaPraticagem.tituloFormulario = "Pesquisa por Natureza"

            pesquisaPraticagem.AdicionarColunaGrid("Código", "CD_CME", False, 120, True, False, DataGridViewContentAlignment.NotSet)
            pesquisaPraticagem.AdicionarColunaGrid("Descrição Natureza", "DS_CME", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            pesquisaPraticagem.tabelaPesquisa = "TBL_CME"
            pesquisaPraticagem.sqlPesquisa = "SELECT CD_CME, DS_CME FROM TBL_CME"

            Codigo_Campo = 0

            Dim frm = New frmPesquisaPadraoPraticagem(pesquisaPraticagem, 0)
            frm.ShowDialog()

            BuscaNomePesquisaSecundaria(
                    Codigo_Pesquisado,
                    "TBL_CME",
                    lblNatureza, txtNatureza,
                    "DS_CME",
                    "CD_CME",
                    "", True, False)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNatureza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNatureza.Validating
        ' Nature codes are resolved against TBL_CME the same way supplier codes are resolved
        ' against TBL_ENTIDADES.
        If IsNumeric(txtNatureza.Text) Then
            BuscaNomePesquisaSecundaria(txtNatureza.Text, "TBL_CME", lblNatureza, txtNatureza, "DS_CME", "CD_CME", "", True, False)
        Else
            lblNatureza.Text = ""
        End If
    End Sub
End Class
