' Shows and edits the single subscriber-data record tied to one entity, whose code and name the
' caller sets through CodigoEntidade and NomeEntidade before the form loads. On load it reads the
' user's permissions into an ADODB recordset, builds a repository over a BancoContexto taken from
' the IoC kernel, and calls Pesquisar to fill the fields. The toolbar buttons and shortcut keys
' lead to Novo, Alterar, Gravar and Excluir, and each of these hands ControlarBotoes a command
' code. ControlarBotoes then sets which buttons and fields are enabled from that code and the
' permission flags. The enabled state of btnEditar doubles as the "unsaved edits" signal checked
' when the form closes.
Imports ADODB
Imports System.Globalization
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.Enumeradores
Imports Mivorio.Empresarial.Utilitarios

Public Class frmDadosAssinante

#Region "Atributos"
    ''' <summary>
    ''' Command codes passed to ControlarBotoes; each selects one enable/disable pattern for the
    ''' buttons and the gbPrincipal field group.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3
    Private Const LIBERA_EDICAO As Byte = 4

    ''' <summary>
    ''' Permission row with the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, filled during Load and
    ''' read by ControlarBotoes and FormClosing. LiberarRecursos closes it when the form closes.
    ''' </summary>
    Private _tbPermissoes As Recordset

    ''' <summary>
    ''' Created in Load before the first Pesquisar call, so no data method can run before Load has
    ''' finished.
    ''' </summary>
    Private _contexto As BancoContexto
    Private _dadosAssinanteRepositorio As DadosAssinanteRepositorio
#End Region

#Region "Propriedades"
    ''' <summary>
    ''' Read by Load to label the form and to pick the record to show, so it has to be set before
    ''' the form is shown.
    ''' </summary>
    Public Property CodigoEntidade As Integer
        Set(value As Integer)
            _codigoEntidade = value
        End Set
        Get
            Return _codigoEntidade
        End Get
    End Property

    Public Property NomeEntidade As String
        Set(value As String)
            _nomeEntidade = value
        End Set
        Get
            Return _nomeEntidade
        End Get
    End Property

    Public Property CodigoAssinante As String
        Set(value As String)
            _codigoAssinante = value
        End Set
        Get
            Return _codigoAssinante
        End Get
    End Property

    Public Property NumeroContrato As String
        Set(value As String)
            _numeroContrato = value
        End Set
        Get
            Return _numeroContrato
        End Get
    End Property

    ''' <summary>
    ''' Besides storing the value, the setter writes it into the text box as day/month/year with
    ''' two-digit day and month.
    ''' </summary>
    Public Property DataInicioContrato As Date
        Set(value As Date)
            _dataInicioContrato = value
            txtDataInicioContrato.Text = value.ToString("dd/MM/yyyy", CultureInfo.CurrentCulture)
        End Set
        Get
            Return _dataInicioContrato
        End Get
    End Property

    Public Property DataFimContrato As Date
        Set(value As Date)
            _dataFimContrato = value
            txtDataFimContrato.Text = value.ToString("dd/MM/yyyy", CultureInfo.CurrentCulture)
        End Set
        Get
            Return _dataFimContrato
        End Get
    End Property
    ''' <summary>
    ''' The backing field is an Integer, so the value set is converted: "0042" reads back as "42",
    ''' and text that is not a number raises a conversion error.
    ''' </summary>
    Public Property NumeroTerminal As String
        Set(value As String)
            _numeroTerminal = value
        End Set
        Get
            Return _numeroTerminal
        End Get
    End Property

    ''' <summary>
    ''' Same Integer conversion as NumeroTerminal applies to this value.
    ''' </summary>
    Public Property NumeroTerminalAdicional As String
        Set(value As String)
            _numeroTerminalAdicional = value
        End Set
        Get
            Return _numeroTerminalAdicional
        End Get
    End Property

    Public Property Uf As String
        Set(value As String)
            _uf = value
        End Set
        Get
            Return _uf
        End Get
    End Property

    ''' <summary>
    ''' The label shows a date only when the value is present and later than the OLE Automation base
    ''' date, otherwise it is blanked. A value of 5 March at 9:07:03 in the afternoon shows as
    ''' 05/03/… 21:07:03, using 24-hour time. Gravar reads this property to keep the original
    ''' creation date on updates.
    ''' </summary>
    Public Property DataCadastro As Date?
        Set(value As Date?)
            _dataCadastro = value
            If value IsNot Nothing AndAlso value > Date.FromOADate(0) Then
                lblDataCadastro.Text = value.Value.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.CurrentCulture)
            Else
                lblDataCadastro.Text = ""
            End If
        End Set
        Get
            Return _dataCadastro
        End Get
    End Property

    ''' <summary>
    ''' Same display rule as DataCadastro, so assigning Nothing also clears the label.
    ''' </summary>
    Public Property DataAtualizacao As Date?
        Set(value As Date?)
            _dataAtualizacao = value
            If value IsNot Nothing AndAlso value > Date.FromOADate(0) Then
                lblDataAtualizacao.Text = value.Value.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.CurrentCulture)
            Else
                lblDataAtualizacao.Text = ""
            End If
        End Set
        Get
            Return _dataAtualizacao
        End Get
    End Property

    ''' <summary>
    ''' A Nothing name is shown as an empty label instead of failing.
    ''' </summary>
    Public Property NomeUsuarioCadastro As String
        Set(value As String)
            _nomeUsuarioCadastrou = value
            lblUsuarioCadastro.Text = If(value, "")
        End Set
        Get
            Return _nomeUsuarioCadastrou
        End Get
    End Property

    Public Property NomeUsuarioAtualizou As String
        Set(value As String)
            _nomeUsuarioAtualizou = value
            lblUsuarioAtualizou.Text = If(value, "")
        End Set
        Get
            Return _nomeUsuarioAtualizou
        End Get
    End Property

#End Region

#Region "Eventos do Formulário"
    ''' <summary>
    ''' Backing fields for the public properties. Pesquisar writes _dataCadastro directly, which
    ''' skips the label formatting done by the DataCadastro setter.
    ''' </summary>
    Private _codigoEntidade As Integer
    Private _nomeEntidade As String

    Private _codigoAssinante As String
    Private _numeroContrato As String
    Private _dataInicioContrato As Date
    Private _dataFimContrato As Date
    Private _numeroTerminal As Integer
    Private _numeroTerminalAdicional As Integer
    Private _uf As String

    Private _dataCadastro As Date?
    Private _dataAtualizacao As Date?
    Private _nomeUsuarioCadastrou As String
    Private _nomeUsuarioAtualizou As String

    ''' <summary>
    ''' Order matters: permissions must be loaded before anything calls ControlarBotoes, and the
    ''' repository must exist before Pesquisar. The DoEvents calls let the status text repaint
    ''' before and after the slower work.
    ''' </summary>
    Private Sub frmDadosAssinante_Load(sender As Object, e As EventArgs) Handles Me.Load
        st_Status.Text = "Aguarde... Carregando dados Padrão."
        Application.DoEvents()

        Dim tabOrderManager = New TabOrderManager(Me)

        Try
            tabOrderManager.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _dadosAssinanteRepositorio = New DadosAssinanteRepositorio(_contexto)

            ' The label keeps the entity code, and Gravar later reads it back as the key to save
            ' under.
            If IsNumeric(_codigoEntidade) Then
                lblCodigoEntidade.Text = _codigoEntidade
                Pesquisar()
            End If

            If _nomeEntidade <> "" Then
                lbl_Entidade.Text = _nomeEntidade
            End If

            st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmDadosAssinante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmDadosAssinante_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    ''' <summary>
    ''' Runs only for users with the X_Alterar flag. A disabled Edit button means the form is in add
    ''' or edit mode, so the user is asked whether to save. Cancel, or a failed Gravar, keeps the
    ''' form open. When the MDI parent is closing, the form disposes itself once the user has
    ''' decided.
    ''' </summary>
    Private Sub frmDadosAssinante_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btnEditar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            ' Clears the validation icons from the shared error provider so they
                            ' do not stay on the main form after this form is discarded.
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                                         Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmDadosAssinante_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    ''' <summary>
    ''' Same action as the Pesquisar shortcut key: clears the fields and reloads the record from the
    ''' repository.
    ''' </summary>
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs)
        Pesquisar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_ENTIDADE_DADOS_ASSINANTE", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Icons come by position from the main form's shared image list, so these indexes depend on
    ''' the order of that list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
    End Sub

    ''' <summary>
    ''' Shortcuts act only when Shift is not held. Keys are compared with the shared Cd_* key codes,
    ''' and each maps to the same action as its toolbar button.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Editar : Alterar()
                Case Cd_Excluir : Excluir()
                Case Cd_InfoTab : Informacao_Tabelas(Me, "TBL_ENTIDADE_DADOS_ASSINANTE", "")
                Case Cd_Novo : Novo(True)
                Case Cd_Pesquisar : Pesquisar()
                Case Cd_Sair : Me.Close()
                Case Cd_Salvar : Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Deletes the entity's record after a confirmation whose default answer is No. It then
    ''' switches to add mode and clears the audit dates. The closing Pesquisar finds no record and
    ''' leaves the cleared fields in add mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If MsgBox("Confirma Exclusão dos Dados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Loads the stored record by entity code and passes it to the delete call, so the
            ' repository receives the tracked instance, not a new one.
            _dadosAssinanteRepositorio.ExcluirDadosAssinante(_dadosAssinanteRepositorio.ObterDadosAssinante(_codigoEntidade))

            ControlarBotoes(ADICIONAR_REGISTRO)
            DataCadastro = Nothing
            DataAtualizacao = Nothing
            btnNovo.Enabled = False
            btnExcluir.Enabled = False

            MsgBox("Registro exluído com sucesso!", MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Pesquisar()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every field first, so an entity with no record ends up with an empty form and
    ''' unchanged button states. When a record exists, the fields are filled and the form is set
    ''' read-only through LOCALIZAR_REGISTRO.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            frm_Nome = Me.Name

            lblUsuarioCadastro.Text = ""
            lblUsuarioAtualizou.Text = ""

            lblDataCadastro.Text = ""
            lblDataAtualizacao.Text = ""

            txtCodigoAssinante.Text = ""
            txtNumeroContrato.Text = ""
            txtDataInicioContrato.Text = ""
            txtDataFimContrato.Text = ""
            txtNumeroTerminal.Text = ""
            txtNumeroTerminalAdicional.Text = ""
            ' Index 0 is the "not chosen" position; Gravar rejects any index below 1.
            cmbUf.SelectedIndex = 0

            Dim entidadeDadosAssinante = _dadosAssinanteRepositorio.ObterDadosAssinante(_codigoEntidade)

            If entidadeDadosAssinante Is Nothing Then
                Exit Sub
            End If

            ' Storing the creation date lets a later Gravar keep it instead of replacing it with
            ' Now.
            _dataCadastro = entidadeDadosAssinante.DataCadastro

            ' Turns the stored user codes into display names by looking them up in the users
            ' table, with the code appended to the filter text.
            lblUsuarioCadastro.Text = Busca_Campo_Tabela("", "", "DS_USUARIO", "TBL_USUARIOS", "CD_USUARIO = " & entidadeDadosAssinante.CodigoUsuario, "", "")
            lblUsuarioAtualizou.Text = Busca_Campo_Tabela("", "", "DS_USUARIO", "TBL_USUARIOS", "CD_USUARIO = " & entidadeDadosAssinante.CodigoUsuarioAtualizou, "", "")

            lblDataCadastro.Text = entidadeDadosAssinante.DataCadastro
            lblDataAtualizacao.Text = entidadeDadosAssinante.DataAtualizacao

            txtCodigoAssinante.Text = entidadeDadosAssinante.CodigoAssinante
            txtNumeroContrato.Text = entidadeDadosAssinante.NumeroContrato
            txtDataInicioContrato.Text = entidadeDadosAssinante.DataInicioContrato
            txtDataFimContrato.Text = entidadeDadosAssinante.DataFimContrato
            txtNumeroTerminal.Text = entidadeDadosAssinante.NumeroTerminal
            txtNumeroTerminalAdicional.Text = entidadeDadosAssinante.NumeroTerminalAdicional
            cmbUf.Text = entidadeDadosAssinante.Estado
            ' The usage type is restored by list position, just as Gravar stores it by position,
            ' so the item order in this combo must stay fixed.
            cmb_Tipo_Utilizacao.SelectedIndex = entidadeDadosAssinante.NumeroTipoUtilizacao
            ControlarBotoes(LOCALIZAR_REGISTRO, True)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to edit mode only while Edit is enabled. This guard also covers the shortcut key,
    ''' which does not check the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btnEditar.Enabled = False Then
                Exit Sub
            End If

            ControlarBotoes(ALTERAR_REGISTRO)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after a successful save. Each required field gets an error-provider
    ''' message or has it cleared, and then any remaining message stops the save and moves focus to
    ''' the first flagged control. On an exception the error is reported and the function ends
    ''' without a Return, so it yields False, which keeps the form open in FormClosing.
    ''' </summary>
    Private Function Gravar() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(_codigoEntidade) Then
                MsgBox("Nenhuma Entidade foi Selecionada.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Return False
            End If

            If Trim(txtCodigoAssinante.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoAssinante, "Por Favor Informe o Código de Assinante.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoAssinante, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txtNumeroContrato.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtNumeroContrato, "Por Favor Informe o Número do Contrato.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtNumeroContrato, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txtDataInicioContrato.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioContrato, "Por Favor Informe a Data de Início do Contrato.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioContrato, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txtDataFimContrato.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDataFimContrato, "Por Favor Informe a Data de Término do Contrato.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtDataFimContrato, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' SelectedIndex 0 is the blank entry and -1 means nothing is selected; both count as
            ' missing.
            If cmbUf.SelectedIndex < 1 Then
                Provider_Erro(frm_Principal.ErrorProvider, cmbUf, "Por Favor informe a UF.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, cmbUf, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If cmb_Tipo_Utilizacao.SelectedIndex < 1 Then
                Provider_Erro(frm_Principal.ErrorProvider, cmb_Tipo_Utilizacao, "Por Favor o tipo de Utilização.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, cmb_Tipo_Utilizacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If


            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Dim entidadeDadosAssinante = New EntidadeDadosAssinante()
            entidadeDadosAssinante.CodigoUsuario = Codigo_Usuario
            entidadeDadosAssinante.CodigoUsuarioAtualizou = Codigo_Usuario
            ' Keeps the creation date loaded by Pesquisar or set by an earlier save. After Novo or
            ' Excluir it is Nothing, so a new record is stamped with Now.
            entidadeDadosAssinante.DataCadastro = If(DataCadastro, Now)
            entidadeDadosAssinante.DataAtualizacao = Now

            entidadeDadosAssinante.CodigoEntidade = lblCodigoEntidade.Text
            entidadeDadosAssinante.CodigoAssinante = txtCodigoAssinante.Text
            entidadeDadosAssinante.NumeroContrato = txtNumeroContrato.Text
            entidadeDadosAssinante.DataInicioContrato = txtDataInicioContrato.Text
            entidadeDadosAssinante.DataFimContrato = txtDataFimContrato.Text
            entidadeDadosAssinante.NumeroTerminal = txtNumeroTerminal.Text
            entidadeDadosAssinante.NumeroTerminalAdicional = txtNumeroTerminalAdicional.Text
            entidadeDadosAssinante.Estado = cmbUf.Text
            entidadeDadosAssinante.NumeroTipoUtilizacao = cmb_Tipo_Utilizacao.SelectedIndex

            ' Upsert: the entity code is the record key, so an existing record is updated and a
            ' missing one is inserted.
            If _dadosAssinanteRepositorio.ObterDadosAssinante(lblCodigoEntidade.Text) IsNot Nothing Then
                _dadosAssinanteRepositorio.AtualizarDadosAssinante(entidadeDadosAssinante)
            Else
                _dadosAssinanteRepositorio.InserirDadosAssinante(entidadeDadosAssinante)
            End If

            ' Going through the properties refreshes the audit labels with the saved timestamps.
            DataCadastro = entidadeDadosAssinante.DataCadastro
            DataAtualizacao = entidadeDadosAssinante.DataAtualizacao

            ControlarBotoes(LIBERA_EDICAO, True)
            Return True
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Puts the form into add mode, but only while the Novo button is enabled. Clearing the dates
    ''' makes the next Gravar treat the record as newly created.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        If btnNovo.Enabled = False Then
            Return False
        End If

        ControlarBotoes(ADICIONAR_REGISTRO)
        DataCadastro = Nothing
        DataAtualizacao = Nothing

        Return True

    End Function

    ''' <summary>
    ''' The field group is disabled up front, so any command that does not re-enable it leaves the
    ''' form read-only. A user with none of the three permissions gets every button and field
    ''' locked, whatever the command.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte, Optional ByVal bloqueaEdicaoCampos As Boolean = False)
        Try
            gbPrincipal.Enabled = False

            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
            Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
                gbPrincipal.Enabled = False

            Else
                Select Case Comando
                    ' Add mode: the fields become editable, and Save depends on the insert
                    ' permission.
                    Case ADICIONAR_REGISTRO
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = False
                        gbPrincipal.Enabled = True
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        frm_Principal.ErrorProvider.Clear()
                    ' Without the alter permission nothing is changed here, so the fields stay
                    ' locked from the first line of the method.
                    Case ALTERAR_REGISTRO
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            gbPrincipal.Enabled = True
                        End If
                    ' Read-only display after a load; only Edit may be enabled.
                    Case LOCALIZAR_REGISTRO
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = False
                        gbPrincipal.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                    ' State after a save: the fields are locked again, and Edit and Delete follow
                    ' the permissions.
                    Case LIBERA_EDICAO
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = False
                        gbPrincipal.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The recordset is closed only while it is open, so calling this twice or after a failed load
    ''' does not fail on Close.
    ''' </summary>
    Private Sub LiberarRecursos()
        If Not _tbPermissoes Is Nothing AndAlso _tbPermissoes.State = ObjectStateEnum.adStateOpen Then
            _tbPermissoes.Close()
            _tbPermissoes = Nothing
        End If

        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Empty text may leave the field, and Gravar's IsDate check reports it later. Non-empty text
    ''' that Format_Data rejects cancels validation and keeps focus in the box.
    ''' </summary>
    Private Sub txtDataInicioContrato_Validating(sender As Object, e As CancelEventArgs) Handles txtDataInicioContrato.Validating
        If Trim(txtDataInicioContrato.Text) <> "" Then
            If Not Format_Data(txtDataInicioContrato, txtDataInicioContrato.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the start date: blank passes here, while text Format_Data rejects keeps the
    ''' focus.
    ''' </summary>
    Private Sub txtDataFimContrato_Validating(sender As Object, e As CancelEventArgs) Handles txtDataFimContrato.Validating
        If Trim(txtDataFimContrato.Text) <> "" Then
            If Not Format_Data(txtDataFimContrato, txtDataFimContrato.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

End Class
