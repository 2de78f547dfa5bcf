' Maintains the single tax-unit record in TBL_UNIDADE_TRIBUTAVEL linked to one material, whose
' code comes in through the constructor. On load it asks the database whether that material
' already has a record; if so it loads it for viewing, otherwise it opens in add mode.
' ControlarBotoes switches between add, edit and view modes, enabling fields and toolbar buttons
' from the user's permission recordset. Toolbar clicks and shortcut keys both route to Novo,
' Alterar, Excluir and Gravar. These methods share _codigoAtual as the current record key, where
' an empty string means no record exists.
Imports ADODB
Imports nMivorio.TabOrder
Imports System.Text
Imports Mivorio.Empresarial.DBO

Public Class FrmUnidadeTributavel

    ''' <summary>
    ''' Compared against the pressed key in ExecutarAcaoTeclaAtalho; 27 equals Keys.Escape, so
    ''' Escape closes the form.
    ''' </summary>
    Private codigoSair As Integer = 27
    ''' <summary>
    ''' Key of this material's record as text, or empty when none exists. BuscarUnidadeTributavel
    ''' sets it and Excluir clears it. Novo refuses to start a new record while it is non-empty,
    ''' which allows one record per material.
    ''' </summary>
    Private _codigoAtual As String
    ''' <summary>
    ''' Material code held as text. It is interpolated into the lookup SQL and written into
    ''' txtMaterial in every mode.
    ''' </summary>
    Private _codigoMaterial As String
    Private evento As Byte
    ''' <summary>
    ''' Load passes this to Get_Permissao_Usuario before anything reaches ControlarBotoes, which
    ''' reads its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields.
    ''' </summary>
    Private _tbPermissoes As Recordset

    'Constantes para a Procedure Controla Botoes
    Const _AdicionarRegistro As Byte = 1
    Const _AlterarRegistro As Byte = 2
    Const _LocalizarRegistro As Byte = 3

    ''' <summary>
    ''' The Integer argument is stored in a String field through implicit conversion, so 42 is kept
    ''' as "42".
    ''' </summary>
    Public Sub New(codigoMaterial As Integer)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        _codigoMaterial = codigoMaterial

    End Sub

    ''' <summary>
    ''' Permissions are fetched before BuscarUnidadeTributavel and Localizar/Novo, because both of
    ''' those paths end in ControlarBotoes, which reads _tbPermissoes.
    ''' </summary>
    Private Sub FrmUnidadeTributavel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim _TabOrder As TabOrderManager = New TabOrderManager(Me)
        _TabOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

        Dicas_BarraMenu(Me, barMenu)

        CarregarIconesBotoes()

        Get_Permissao_Usuario(_tbPermissoes, Me)

        BuscarUnidadeTributavel()

        ' An existing record is shown in view mode. Otherwise Novo(False) skips the button and
        ' unsaved-data checks and goes straight to add mode.
        If _codigoAtual <> "" Then
            'compete com a chamada do código de busca 
            Localizar(_codigoAtual)
        Else
            Call Novo(False)

        End If

        ' Runs after the mode setup, which has just written the material code into txtMaterial,
        ' and fills lblMaterial with DS_MATERIAL from TBL_MATERIAIS.
        BuscaNomePesquisaSecundaria(_codigoMaterial, "TBL_MATERIAIS", lblMaterial, txtMaterial, "DS_MATERIAL", "CD_MATERIAL", "", True, False)

        txtUnidade.Focus()
    End Sub

    Private Sub FrmUnidadeTributavel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub FrmUnidadeTributavel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Icons are taken by position from the main form's shared image list, so each button depends
    ''' on that list's order.
    ''' </summary>
    Private Sub CarregarIconesBotoes()
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        barMenu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnSair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    ''' <summary>
    ''' Clears the error provider, then runs every check so that all bad fields get an icon before
    ''' the single message is shown. Returns False when any error remains.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.ErrorProvider.Clear()

        ' A non-numeric barcode is uppercased in place and accepted only if it reads "SEM GTIN".
        ' For example, "sem gtin" passes, but an empty field fails because "" is not numeric.
        If Not IsNumeric(txtCodigoBarras.Text) Then
            txtCodigoBarras.Text = txtCodigoBarras.Text.ToUpper

            If txtCodigoBarras.Text.ToUpper <> "SEM GTIN" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoBarras, "É necessário informar o Código de Barras.", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        If Not IsNumeric(txtFatorConversao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtFatorConversao, "É necessário informar o Fator de Conversão", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtUnidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtUnidade, "É necessário informar o Código de Unidade", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shortcuts are ignored while Shift is held. Gravar, Alterar and Novo(True) each check their
    ''' own button's Enabled state, so a shortcut cannot perform an action whose button is disabled.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        Try
            If Not Shift Then
                Select Case KeyCode
                    Case Variaveis.Cd_Editar
                        Call Alterar()
                    Case Variaveis.Cd_Excluir
                        Call Excluir()
                    Case Variaveis.Cd_InfoTab
                        Call Informacao_Tabelas(Me, "TBL_UNIDADE_TRIBUTAVEL", "")
                    Case Variaveis.Cd_Novo
                        Call Novo(True)
                    Case codigoSair
                        Me.Close()
                    Case Variaveis.Cd_Salvar
                        Call Gravar()
                End Select
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves only when the Save button is enabled and validation passes. After a successful write,
    ''' the key is re-read from the database and the record is reloaded in view mode. Returns False
    ''' on invalid data or a failed write.
    ''' </summary>
    Private Function Gravar() As Boolean

        If btnSalvar.Enabled Then
            If Not ValidarDadosInformados() Then Return False

            If GravarDadosPorTag(Me.Controls, "TBL_UNIDADE_TRIBUTAVEL", "CD_UNIDADE_TRIBUTAVEL", _codigoAtual) Then
                Call ControlarBotoes(_LocalizarRegistro)
                ' A newly inserted record still has an empty _codigoAtual here, so the key must be
                ' queried again before Localizar can load it.
                BuscarUnidadeTributavel()
                Call Localizar(_codigoAtual)

                BuscarDadosUnidade(txtUnidade, lblUnidade)
                Return True
            End If
            Return False
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Looks up DS_UNIDADE in TBL_MATERIAIS_UNIDADE for the typed unit code and shows it in the
    ''' given label.
    ''' </summary>
    Private Sub BuscarDadosUnidade(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        BuscaNomePesquisaSecundaria(campoCodigo.Text, "TBL_MATERIAIS_UNIDADE", campoNome, campoCodigo, "DS_UNIDADE", "CD_UNIDADE", "", True, False)
    End Sub

    ''' <summary>
    ''' If the user has none of the three permissions, everything is locked and Comando is ignored.
    ''' Otherwise, Habilita_Campo receives 1 where editing is allowed and 2 where it is not.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            If (Not _tbPermissoes.Fields("X_INCLUIR").Value) AndAlso _
               (Not _tbPermissoes.Fields("X_EXCLUIR").Value) AndAlso _
               (Not _tbPermissoes.Fields("X_ALTERAR").Value) Then
                Habilita_Campo(2, Me)

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False

                Exit Sub

            End If
            Select Case Comando
                Case _AdicionarRegistro
                    Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                    InicializaCamposPorTag(Me.Controls)
                    btnEditar.Enabled = False
                    ' In add mode the delete button works as "cancel": Excluir with an empty
                    ' _codigoAtual asks "Cancelar Cadastro?". It is enabled only when both include
                    ' and delete are permitted.
                    btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                    Call formatarCampos()

                    ' The material field is locked and reset to the constructor value in every
                    ' mode, so the record can only belong to this material.
                    txtMaterial.Enabled = False
                    lblUnidade.Text = ""
                    txtMaterial.Text = _codigoMaterial

                    frm_Principal.ErrorProvider.Clear()

                    txtUnidade.Focus()

                Case _AlterarRegistro
                    ' Without alter permission the request is silently ignored and the form stays
                    ' in its current mode.
                    If (Not _tbPermissoes.Fields("X_ALTERAR").Value) Then Exit Sub
                    Call Habilita_Campo(1, Me)
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                    btnSalvar.Enabled = True

                    SetarFocoBarMenu(Me, barMenu)

                    txtMaterial.Enabled = False

                    Call formatarCampos()

                    txtMaterial.Text = _codigoMaterial

                    txtUnidade.Focus()

                ' View mode: fields are locked, and only Edit and New can be enabled, according to
                ' permissions.
                Case _LocalizarRegistro
                    Call Habilita_Campo(2, Me)
                    btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                    btnSalvar.Enabled = False


                    txtMaterial.Enabled = False

                    txtMaterial.Text = _codigoMaterial

                    SetarFocoBarMenu(Me, barMenu)

                    Call formatarCampos()

                    frm_Principal.ErrorProvider.Clear()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any conversion factor that is non-numeric or not positive becomes 1. OrElse keeps the
    ''' numeric comparison from running on non-numeric text. The value is then shown with ten
    ''' decimal places and group separators; for example, "" becomes 1 with ten zero decimals.
    ''' </summary>
    Private Sub formatarCampos()
        Try
            If Not IsNumeric(txtFatorConversao.Text) OrElse txtFatorConversao.Text <= 0 Then
                txtFatorConversao.Text = 1
            End If
            txtFatorConversao.Text = Format(CDbl(txtFatorConversao.Text), "#,##########0.0000000000")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                    ControlChars.NewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                    Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the tag-bound controls from the record with this key. On success it shows the audit
    ''' data in the status bar, switches to view mode and refreshes the unit label. If nothing is
    ''' found, it falls through to Novo(True).
    ''' </summary>
    Private Sub Localizar(ByVal codigoUnidade As String)
        If LocalizarDadosPorTag(Me.Controls, "TBL_UNIDADE_TRIBUTAVEL", "CD_UNIDADE_TRIBUTAVEL", codigoUnidade) Then
            Call LocalizarDadosSobreCadastro("TBL_UNIDADE_TRIBUTAVEL", Me.stbUsuarios, " CD_UNIDADE_TRIBUTAVEL = " & codigoUnidade)

            Call ControlarBotoes(_LocalizarRegistro)

            BuscarDadosUnidade(txtUnidade, lblUnidade)

            Exit Sub
        End If

        Call Novo(True)

    End Sub

    ''' <summary>
    ''' With validarRegistro True, Novo does nothing while New is disabled. In add or edit mode
    ''' (Edit off, Save on) with a barcode typed, it offers to save first and returns the save
    ''' result. Answering No discards the input. Returns True even when the duplicate warning is
    ''' shown.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        If validarRegistro Then

            If Not btnNovo.Enabled Then
                Return False
            ElseIf Not btnEditar.Enabled AndAlso btnSalvar.Enabled Then
                If txtCodigoBarras.Text <> "" Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        If ValidarDadosInformados() Then
                            Return Gravar()
                        End If
                        Return False
                    End If
                End If
            End If

        End If

        ' One record per material: add mode starts only when no key is loaded.
        If _codigoAtual = "" Then
            Call ControlarBotoes(_AdicionarRegistro)
            _codigoAtual = ""
        Else
            MsgBox("Esse Material Já Possui Unidade Tributável Vinculada!", vbExclamation, My.Application.Info.Title)
        End If


        Return True
    End Function

    ''' <summary>
    ''' Finds the record key for this material. A result above zero is stored as text, so 15 becomes
    ''' "15"; zero or less becomes "", which the rest of the form reads as no record.
    ''' </summary>
    Private Sub BuscarUnidadeTributavel()
        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT CD_UNIDADE_TRIBUTAVEL")
        sql.AppendLine("FROM TBL_UNIDADE_TRIBUTAVEL")
        sql.AppendLine($"WHERE CD_MATERIAL = {_codigoMaterial}")

        Dim codigoIbpt As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(sql.ToString())

        _codigoAtual = If(codigoIbpt > 0, codigoIbpt, "")

    End Sub

    ''' <summary>
    ''' With Delete enabled and a loaded record, it confirms (defaulting to No), deletes and clears
    ''' the key. Otherwise it only asks to cancel the current entry. Both confirmed paths finish in
    ''' add mode through Novo(False).
    ''' </summary>
    Private Sub Excluir()
        If btnExcluir.Enabled And _codigoAtual <> "" Then
            If MsgBox($"Confirma Exclusão do Código de Unidade {_codigoAtual}?", _
                      vbYesNo + vbQuestion + vbDefaultButton2, _
                      My.Application.Info.Title) = MsgBoxResult.No Then _
                Exit Sub

            Call Deleta_RegTabela("TBL_UNIDADE_TRIBUTAVEL", "CD_UNIDADE_TRIBUTAVEL", _codigoAtual)

            _codigoAtual = ""

        Else
            If MsgBox("Cancelar Cadastro?", _
                      vbYesNo + vbQuestion + vbDefaultButton2, _
                      My.Application.Info.Title) = MsgBoxResult.No Then _
                Exit Sub

        End If
        Call Novo(False)
    End Sub

    ''' <summary>
    ''' Enters edit mode only when the Edit button is enabled, which matches the check the shortcut
    ''' path relies on.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled Then
            Call ControlarBotoes(_AlterarRegistro)
            txtUnidade.Focus()
        End If
    End Sub

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Try
            Call Novo(True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Try
            Call Alterar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Try
            Call Excluir()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        Try
            ' chama o formulário de informações do registro
            Call Informacao_Tabelas(Me, "TBL_UNIDADE_TRIBUTAVEL", "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Try
            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & _
                "" & ControlChars.NewLine & _
                "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the conversion factor as soon as the user leaves the field, using the same rules
    ''' applied on every mode change.
    ''' </summary>
    Private Sub txtFatorConversao_Validated(sender As Object, e As EventArgs) Handles txtFatorConversao.Validated
        Call formatarCampos()
    End Sub

    ''' <summary>
    ''' Refreshes the unit description and never sets e.Cancel, so focus can always leave the field.
    ''' </summary>
    Private Sub txtUnidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUnidade.Validating
        BuscarDadosUnidade(txtUnidade, lblUnidade)
    End Sub

    ''' <summary>
    ''' Opens the unit search dialog modally. After it is disposed, Variaveis.Codigo_Pesquisado is
    ''' copied into txtUnidade and the description is refreshed.
    ''' </summary>
    Private Sub btnUnidade_Click(sender As Object, e As EventArgs) Handles btnUnidade.Click
        Dim ParamPesquisa = New ParametrosPesquisa

        ParamPesquisa.tituloFormulario = "Pesquisa de Unidades"
        ParamPesquisa.AdicionarColunaGrid("Código Unidade", "CD_UNIDADE", False, 150, True, True, DataGridViewContentAlignment.NotSet)
        ParamPesquisa.AdicionarColunaGrid("Descrição Unidade", "DS_UNIDADE", False, 900, False, False, DataGridViewContentAlignment.NotSet)
        ParamPesquisa.tabelaPesquisa = "TBL_MATERIAIS_UNIDADE"
        ParamPesquisa.sqlPesquisa = "SELECT CD_UNIDADE,DS_UNIDADE FROM TBL_MATERIAIS_UNIDADE"

        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(ParamPesquisa, 0)

        frmPesquisa.ShowDialog()
        frmPesquisa.Dispose()

        txtUnidade.Text = Variaveis.Codigo_Pesquisado

        BuscarDadosUnidade(txtUnidade, lblUnidade)
    End Sub

    ''' <summary>
    ''' The Boolean result of Gravar is ignored here; failures surface through its own messages.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    ''' <summary>
    ''' Uppercases the barcode on exit, so a typed "sem gtin" matches the check in
    ''' ValidarDadosInformados.
    ''' </summary>
    Private Sub txtCodigoBarras_Leave(sender As Object, e As EventArgs) Handles txtCodigoBarras.Leave
        If txtCodigoBarras.Text <> "" Then
            txtCodigoBarras.Text = txtCodigoBarras.Text.ToUpper

        End If
    End Sub
End Class
