' Edits a single material NBS record in a Windows form. The text boxes and id label are bound
' through a BindingSource to a MaterialNbsDto, and that DTO is handed to IMaterialNbsServico to
' save, delete or load. Toolbar clicks and key presses all go through ExecutarAcaoTeclaAtalho,
' which dispatches to Novo, Alterar, Excluir, Gravar, PesquisarRegistros or Cancelar; each of
' these ends in ControlarBotoes, directly or through Localizar, which switches the menu between
' new, editing and located states. Record keys travel between this form, the search form and the
' service through the shared Variaveis.Codigo_Pesquisado, while Variaveis.frm_Nome is set before
' opening the search screens. Permission flags come from an ADODB recordset set up at load, so
' PrepararFormulario must run before any permission check.
Imports ADODB
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Reflection
Imports AutoMapper
Imports LinqToDB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.Negocios.Dtos
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
Imports Mivorio.Empresarial.BD.Tabelas

Public Class frm_Materiais_NBS

#Region " Atributos "

    ''' <summary>
    ''' Permission recordset passed to Get_Permissao_Usuario during load, then read field by field
    ''' by the IsPermissao functions; EncerrarFormulario closes and releases it.
    ''' </summary>
    Private _tabelaPermissoes As Recordset = New Recordset
    Private _bindingSource As BindingSource
    ''' <summary>
    ''' Maps each DTO property name to the control bound to it, so IsSucessoRespostaServico can
    ''' relate a service response to screen fields. Entries are added with Add, which throws on a
    ''' duplicate key, so the bindings may be built only once per instance.
    ''' </summary>
    Private _mapeamentoCampos As Dictionary(Of String, Control)

    Private ReadOnly _contexto As BancoContexto
    Private ReadOnly _mapper As IMapper
    Private ReadOnly _materialNbsServico As IMaterialNbsServico

#End Region

#Region " Construtores "

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist; the BindingSource is not created
    ''' here but in the Load handler, so ObterDadosFormulario cannot be used before the form loads.
    ''' </summary>
    Public Sub New(contexto As BancoContexto, mapper As IMapper, materialNbsServico As IMaterialNbsServico)
        InitializeComponent()
        _mapeamentoCampos = New Dictionary(Of String, Control)
        _contexto = contexto
        _mapper = mapper
        _materialNbsServico = materialNbsServico
    End Sub

#End Region

#Region " Eventos de Formulário "

    Private Sub frm_Materiais_NBS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PrepararFormulario()
    End Sub

    Private Sub frm_Materiais_NBS_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ExibirFormulario()
    End Sub

    ''' <summary>
    ''' Every key reaches the same dispatcher as the toolbar buttons, which pass Variaveis.Cd_*
    ''' codes as if they were keys; presses with Shift held are ignored there.
    ''' </summary>
    Private Sub frm_Materiais_NBS_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frm_Materiais_NBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Closing can be cancelled here when a record in progress is not resolved; FormClosed only
    ''' runs once closing has gone through.
    ''' </summary>
    Private Sub frm_Materiais_NBS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FecharFormulario(e)
    End Sub

    Private Sub frm_Materiais_NBS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        EncerrarFormulario()
    End Sub

#End Region

#Region " Eventos da Barra de Menus "

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Novo)
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Editar)
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Excluir)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Pesquisar)
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Imprimir)
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Salvar)
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Cancelar)
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Ajuda)
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_InfoTab)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        ExecutarAcaoTeclaAtalho(Variaveis.Cd_Sair)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' A numeric id means a record is loaded; the form name is stored in Variaveis.frm_Nome
        ' before the change-log search is opened.
        If IsNumeric(lbl_Id.Text) Then
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_AliquotasEstado_Click(sender As Object, e As EventArgs) Handles btn_AliquotasEstado.Click
        ' A blank id means no record is loaded, and CInt on the blank text would throw, so nothing
        ' is opened.
        If String.IsNullOrWhiteSpace(lbl_Id.Text) Then
            Exit Sub
        End If
        Dim detalhamento = New frm_Materiais_NBS_Estado(CInt(lbl_Id.Text))
        Call Centra_Detalhamento(detalhamento, 1)
    End Sub

#End Region

#Region " Eventos de Componentes "

    Private Sub txt_Nbs_GotFocus(sender As Object, e As EventArgs) Handles txt_Nbs.GotFocus
        Call ComFocus(Me, txt_Nbs, "Número NBS.", 0)
    End Sub

    Private Sub txt_Nbs_LostFocus(sender As Object, e As EventArgs) Handles txt_Nbs.LostFocus
        Call SemFocus(Me, txt_Nbs, 1)
    End Sub

    Private Sub txt_DescricaoNbs_GotFocus(sender As Object, e As EventArgs) Handles txt_DescricaoNbs.GotFocus
        Call ComFocus(Me, txt_DescricaoNbs, "Descrição NBS.", 0)
    End Sub

    Private Sub txt_DescricaoNbs_LostFocus(sender As Object, e As EventArgs) Handles txt_DescricaoNbs.LostFocus
        Call SemFocus(Me, txt_DescricaoNbs, 1)
    End Sub

    Private Sub txt_DescricaoAliquota_GotFocus(sender As Object, e As EventArgs) Handles txt_DescricaoAliquota.GotFocus
        Call ComFocus(Me, txt_DescricaoAliquota, "Descrição Alíquota.", 0)
    End Sub

    Private Sub txt_DescricaoAliquota_LostFocus(sender As Object, e As EventArgs) Handles txt_DescricaoAliquota.LostFocus
        Call SemFocus(Me, txt_DescricaoAliquota, 1)
    End Sub

    Private Sub txt_CapituloNbs_GotFocus(sender As Object, e As EventArgs) Handles txt_CapituloNbs.GotFocus
        Call ComFocus(Me, txt_CapituloNbs, "Capítulo.", 0)
    End Sub

    Private Sub txt_CapituloNbs_LostFocus(sender As Object, e As EventArgs) Handles txt_CapituloNbs.LostFocus
        Call SemFocus(Me, txt_CapituloNbs, 1)
    End Sub

    Private Sub txt_CapituloNbs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CapituloNbs.KeyPress
        ' The typed character is replaced by whatever code Numeros returns for it, so the helper
        ' decides what reaches the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_PercentualTributos_GotFocus(sender As Object, e As EventArgs) Handles txt_PercentualTributos.GotFocus
        Call ComFocus(Me, txt_PercentualTributos, "Percentual de Tributos.", 0)
    End Sub

    Private Sub txt_PercentualTributos_LostFocus(sender As Object, e As EventArgs) Handles txt_PercentualTributos.LostFocus
        Call SemFocus(Me, txt_PercentualTributos, 1)
    End Sub

    Private Sub txt_PercentualTributos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PercentualTributos.KeyPress
        ' NumerosD also receives the focused box's current text, so whether a key is kept can
        ' depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PercentualTributos_Validating(sender As Object, e As CancelEventArgs) Handles txt_PercentualTributos.Validating
        ' Leaving the field rewrites its text with two decimal places, so the bound DTO receives
        ' the formatted value.
        FormatarValorDecimal(txt_PercentualTributos)
    End Sub

    Private Sub txt_PercentualTributosImportacao_GotFocus(sender As Object, e As EventArgs) Handles txt_PercentualTributosImportacao.GotFocus
        Call ComFocus(Me, txt_PercentualTributosImportacao, "Percentual de Tributos de Importação.", 0)
    End Sub

    Private Sub txt_PercentualTributosImportacao_LostFocus(sender As Object, e As EventArgs) Handles txt_PercentualTributosImportacao.LostFocus
        Call SemFocus(Me, txt_PercentualTributosImportacao, 1)
    End Sub

    Private Sub txt_PercentualTributosImportacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PercentualTributosImportacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PercentualTributosImportacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_PercentualTributosImportacao.Validating
        FormatarValorDecimal(txt_PercentualTributosImportacao)
    End Sub

#End Region

#Region " Métodos Privados "

#Region " Métodos de Controle do Formulário "

    ''' <summary>
    ''' Order matters: bindings must exist before anything reads the DTO, and permissions must be
    ''' loaded before Novo reaches ControlarBotoes. Novo(Novo) goes on only if btn_Novo is enabled
    ''' at this point.
    ''' </summary>
    Private Sub PrepararFormulario()
        Try
            BindarDadosTela()
            Call Get_Permissao_Usuario(_tabelaPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            CarregarIconesBotoes()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            'Controla os botões conforme as permissões
            Call Novo(ETipoComportamentoFormulario.Novo)
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub ExibirFormulario()
        Try
            ' Runs on Shown, after Load has built bindings and permissions; a positive
            ' Codigo_Pesquisado with this frm_Nome value loads that record at once.
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Variaveis.Codigo_Pesquisado > 0 Then
                Localizar()
            End If
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' With the Novo kind the call is guarded by btn_Novo and, while btn_Editar is disabled (as
    ''' during a new entry or an edit), offers to save first; any other kind, such as after a
    ''' delete, skips the guards and prompt.
    ''' </summary>
    Private Sub Novo(tipoComportamento As ETipoComportamentoFormulario)
        Try
            MensagemStatus("Aguarde... Preparando novo registro.")

            If tipoComportamento = ETipoComportamentoFormulario.Novo Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled AndAlso IsMensagemConfirmada("Salvar Registro?") Then
                    Gravar()
                    ' If the save left errors on the provider, the new record is not started, so
                    ' the user's typed data stays on screen.
                    If AnyErrosProvider() Then Exit Sub
                End If
            End If

            Call Type_Cast(Me)

            ControlarBotoes(ETipoComportamentoFormulario.Novo)

            MensagemStatus("Pronto.")
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only switches the menu to the editing state; the bound data is not reloaded.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            ControlarBotoes(ETipoComportamentoFormulario.Editar)

            MensagemStatus("Pronto.")
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The prompt defaults to No, so pressing Enter on it cancels the deletion.
            If Not btn_Excluir.Enabled OrElse Not IsMensagemConfirmada("Deseja prosseguir com a exclusão do registro?") Then
                Exit Sub
            End If

            ' The button is locked and loading shown while the service works; the call below
            ' re-enables it and ends loading before the response is checked, so a failed delete
            ' leaves the button usable.
            TravarBotaoExibirLoading(btn_Excluir, True, True)
            MensagemStatus("Aguarde... Excluíndo dados.")

            ' Codigo.Value throws when no key is bound; that exception lands in the Catch below,
            ' which also unlocks the button.
            Dim respostaServico As ServicoResposta = _materialNbsServico.Excluir(ObterDadosFormulario().Codigo.Value)

            TravarBotaoExibirLoading(btn_Excluir)
            If Not IsSucessoRespostaServico(respostaServico, _mapeamentoCampos, True) Then
                Exit Sub
            End If

            ' After a successful delete the Excluir kind skips Novo's guards and save prompt and
            ' goes straight to a blank record.
            Call Novo(ETipoComportamentoFormulario.Excluir)
            MensagemStatus("Pronto.")
        Catch ex As Exception
            TravarBotaoExibirLoading(btn_Excluir)
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub Gravar()
        Try
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            TravarBotaoExibirLoading(btn_Salvar, True, True)

            ' The queued TAB moves focus off the current control; the DoEvents inside
            ' MensagemStatus lets it be processed, so that control's Validating handler, such as
            ' decimal formatting, runs before the DTO is read.
            SendKeys.Send("{TAB}")

            MensagemStatus("Aguarde... Gravando dados.")

            ' The creation fields are stamped only on a new record; the update fields on every
            ' save. Each call commits the pending edit and refreshes the bound controls.
            If Not IsNumeric(ObterDadosFormulario().Codigo) Then
                AtualizarCampo(Sub(dto) dto.CodigoUsuarioCadastro = CInt(Variaveis.Codigo_Usuario))
                AtualizarCampo(Sub(dto) dto.DataCadastro = Busca_DataHora_Servidor(4))
            End If
            AtualizarCampo(Sub(dto) dto.CodigoUsuarioAtualizou = CInt(Variaveis.Codigo_Usuario))
            AtualizarCampo(Sub(dto) dto.DataAtualizacao = Busca_DataHora_Servidor(4))

            ' The service returns the record key in Dados, which for a new record is the key it
            ' assigned.
            Dim respostaServico As ServicoResposta(Of Integer) = _materialNbsServico.Gravar(ObterDadosFormulario())

            TravarBotaoExibirLoading(btn_Salvar)
            If Not IsSucessoRespostaServico(respostaServico, _mapeamentoCampos, True) Then
                Exit Sub
            End If

            ' Reloading by the returned key shows the stored values and leaves the form in the
            ' located state.
            Variaveis.Codigo_Pesquisado = respostaServico.Dados
            Localizar()

            MensagemStatus("Pronto.")
        Catch ex As Exception
            TravarBotaoExibirLoading(btn_Salvar)
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try of its own; exceptions rise to ExecutarAcaoTeclaAtalho, which handles them.
    ''' </summary>
    Private Sub PesquisarRegistros()
        If IsCadastroEmAndamento() Then
            If IsMensagemConfirmada($"Há um cadastro em andamento!{vbCrLf}Deseja salvar o registro?") Then
                Gravar()
            Else
                ' Declining the save clears provider errors so the check below does not block the
                ' search.
                LimparMensagensProvider()
            End If
        End If

        If AnyErrosProvider() Then
            Exit Sub
        End If

        Variaveis.frm_Nome = Name
        ' Resetting the key first means that if the search screen leaves it at 0, Localizar exits
        ' at its zero check and the current screen is kept.
        Variaveis.Codigo_Pesquisado = 0

        Call Centra_Pesquisa(frm_PesqMateriais_NBS, $"{Variaveis.frm_Nome}", False, False)

        Call Localizar()
    End Sub

    Private Sub Cancelar()
        Try
            ' A bound key means an existing record: reloading it discards the edits. Without a key
            ' the screen is blanked as a new record.
            If IsNumeric(ObterDadosFormulario().Codigo) Then
                Variaveis.Codigo_Pesquisado = ObterDadosFormulario().Codigo.Value
                Call Localizar()
            Else
                Call Type_Cast(Me)
                ControlarBotoes(ETipoComportamentoFormulario.Novo)
            End If
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub FecharFormulario(evento As FormClosingEventArgs)
        Try
            If IsCadastroEmAndamento() Then
                ' The dialog defaults to Cancel. Cancel keeps the form open; Yes saves and No
                ' discards the entry.
                Select Case MensagemOpcoes($"Há um cadastro em andamento!{vbCrLf}Deseja salvar o registro?")
                    Case MsgBoxResult.Cancel
                        evento.Cancel = True
                        Exit Sub

                    Case MsgBoxResult.Yes
                        Call Gravar()

                    Case MsgBoxResult.No
                        Call frm_Principal.ErrorProvider.Clear()

                        If evento.CloseReason = CloseReason.MdiFormClosing Then
                            MyBase.Dispose()
                        End If

                End Select

                ' After Yes, the close is cancelled if the save left errors, so the user can
                ' correct them; after No the errors were just cleared.
                evento.Cancel = AnyErrosProvider()
            End If
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub EncerrarFormulario()
        Try
            ' State 1 is the ADO open state; Close is called only on an open recordset, since
            ' closing one that is not open raises an error.
            If _tabelaPermissoes.State = 1 Then _tabelaPermissoes.Close()
            _tabelaPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region

#Region " BindingSource "

    ''' <summary>
    ''' Starts from a blank DTO; later loads replace the DataSource rather than rebuilding the
    ''' bindings.
    ''' </summary>
    Private Sub BindarDadosTela()
        _bindingSource = New BindingSource With {
            .DataSource = New MaterialNbsDto()
        }

        BindarCampo(lbl_Id, NameOf(lbl_Id.Text), NameOf(MaterialNbsDto.Codigo))
        BindarCampo(txt_Nbs, NameOf(txt_Nbs.Text), NameOf(MaterialNbsDto.NumeroNbs))
        BindarCampo(txt_DescricaoNbs, NameOf(txt_DescricaoNbs.Text), NameOf(MaterialNbsDto.DescricaoNbs))
        BindarCampo(txt_CapituloNbs, NameOf(txt_CapituloNbs.Text), NameOf(MaterialNbsDto.CodigoCapitulo))
        BindarCampo(txt_DescricaoAliquota, NameOf(txt_DescricaoAliquota.Text), NameOf(MaterialNbsDto.DescricaoAliquota))
        BindarCampo(txt_PercentualTributos, NameOf(txt_PercentualTributos.Text), NameOf(MaterialNbsDto.AliquotaTributosNotaFiscal))
        BindarCampo(txt_PercentualTributosImportacao, NameOf(txt_PercentualTributosImportacao.Text), NameOf(MaterialNbsDto.AliquotaTributosNotaFiscalImportacao))
    End Sub

    ''' <summary>
    ''' Existing bindings are cleared before adding, but the map entry is always added, so a second
    ''' call for the same property throws. OnPropertyChanged writes each text change into the DTO
    ''' right away instead of waiting for validation.
    ''' </summary>
    Private Overloads Sub BindarCampo(campoTela As Control, tipoCampo As String, campoDtoReferencia As String, Optional isHabilitarFormatacao As Boolean = True, Optional modoAtualizacao As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged)
        campoTela.DataBindings.Clear()
        campoTela.DataBindings.Add(tipoCampo, _bindingSource, campoDtoReferencia, isHabilitarFormatacao, modoAtualizacao)

        _mapeamentoCampos.Add(campoDtoReferencia, campoTela)
    End Sub

    ''' <summary>
    ''' EndEdit commits pending control values first. Current is the DTO set as DataSource, so
    ''' repeated calls return the same object until LimparTela or CarregarDadosFormulario replace
    ''' it.
    ''' </summary>
    Public Function ObterDadosFormulario() As MaterialNbsDto
        _bindingSource.EndEdit()

        Return CType(_bindingSource.Current, MaterialNbsDto)
    End Function

    ''' <summary>
    ''' Changes the bound DTO in code, then resets the current item so the controls show the new
    ''' value.
    ''' </summary>
    Private Overloads Sub AtualizarCampo(campoDto As Action(Of MaterialNbsDto))
        campoDto(ObterDadosFormulario())
        AtualizarBinding()
    End Sub

    Public Sub AtualizarBinding()
        _bindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Swapping in a blank DTO clears every bound control, including lbl_Id, so Codigo becomes
    ''' Nothing and later saves treat the record as new.
    ''' </summary>
    Private Sub LimparTela()
        _bindingSource.DataSource = New MaterialNbsDto
    End Sub

#End Region

#Region " Métodos de Tela "

    ''' <summary>
    ''' Icons are taken by index from the main form's shared image list; a missing index throws and
    ''' is caught below.
    ''' </summary>
    Private Sub CarregarIconesBotoes()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric or empty text becomes 0 before formatting; for example "abc" becomes 0.00 and
    ''' 1234.5 becomes 1,234.50 under a culture using a dot decimal separator and comma grouping.
    ''' </summary>
    Private Sub FormatarValorDecimal(campoValorDecimal As TextBox)
        If Not IsNumeric(campoValorDecimal.Text) Then
            campoValorDecimal.Text = 0
        End If

        campoValorDecimal.Text = Format(CDbl(campoValorDecimal.Text), "#,##0.00")
    End Sub

    Private Overloads Sub AtualizarCampo(campo As ToolStripStatusLabel, valor As Object)
        ' Nothing becomes an empty string; any other value is shown through its text conversion.
        campo.Text = If(valor, "")
    End Sub

    ''' <summary>
    ''' With the defaults the button is enabled again and loading ends; with True, True it is
    ''' locked, provider errors are cleared and loading starts. Calling with the defaults re-enables
    ''' the button even if it was disabled before.
    ''' </summary>
    Private Sub TravarBotaoExibirLoading(botao As ToolStripButton, Optional isTravarBotao As Boolean = False, Optional isExibirLoading As Boolean = False)
        botao.Enabled = Not isTravarBotao

        If isExibirLoading Then
            LimparMensagensProvider()
            Call Loading_Inicia(False)
        Else
            Call Loading_Fim(False)
        End If
    End Sub

    Private Sub SetarFocoCampoInicial()
        If txt_Nbs.Enabled Then
            txt_Nbs.Focus()
        End If
    End Sub

    Private Sub MensagemInformativa(mensagem As String)
        MsgBox(mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
    End Sub

    Private Function MensagemOpcoes(mensagem As String) As MsgBoxResult
        Return MsgBox(mensagem, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
    End Function

    Private Function IsMensagemConfirmada(mensagem As String) As Boolean
        Return MsgBox(mensagem, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' DoEvents lets the status bar repaint during long steps, but it also processes pending input
    ''' and other queued messages at that moment.
    ''' </summary>
    Private Sub MensagemStatus(mensagem As String)
        frm_Principal.st_Status.Text = mensagem
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' True when the main form's ErrorProvider holds an error for a control of this form, as
    ''' decided by Verifica_ErrorProvider.
    ''' </summary>
    Private Function AnyErrosProvider() As Boolean
        Return Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
    End Function

    Private Sub LimparMensagensProvider()
        frm_Principal.ErrorProvider.Clear()
    End Sub

    Private Sub TratarException(exception As Exception, nomeMetodo As String)
        ' Sends the error text together with the failing method's name and this form's name to the
        ' shared error handler.
        Trata_Erros($"{exception.Message}{vbCrLf}Natureza Do Evento: {nomeMetodo}", Name, Nothing)
    End Sub

#End Region

#Region " Métodos de Escrita / Busca de Dados "

    ''' <summary>
    ''' A key of 0 means nothing is selected. Finally still runs on that early exit, so Loading_Fim
    ''' is called even when loading never started.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Variaveis.Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            MensagemStatus("Aguarde... Buscando registro.")
            Call Loading_Inicia(False)

            CarregarDadosFormulario()
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        Finally
            Call Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' On a failed response the method stops and leaves the form as Localizar prepared it. On
    ''' success the entity is mapped to a new DTO, which replaces the DataSource and refreshes every
    ''' bound control.
    ''' </summary>
    Private Sub CarregarDadosFormulario()
        Dim respostaServico As ServicoResposta(Of MaterialNbs) = _materialNbsServico.Obter(CInt(Variaveis.Codigo_Pesquisado))

        If Not IsSucessoRespostaServico(respostaServico, _mapeamentoCampos, True) Then
            Exit Sub
        End If

        _bindingSource.DataSource = _mapper.Map(Of MaterialNbsDto)(respostaServico.Dados)

        AtualizarCampo(lbl_UsuarioDataCadastro, respostaServico.Dados.DataCadastro)
        ' The creator and last updater are shown by login, looked up through the database context
        ' by their user codes.
        AtualizarCampo(lbl_UsuarioCadastro, ObterUsuario(respostaServico.Dados.CodigoUsuario).Login)

        AtualizarCampo(lbl_UsuarioDataAtualizacao, respostaServico.Dados.DataAtualizacao)
        AtualizarCampo(lbl_UsuarioAtualizacao, ObterUsuario(respostaServico.Dados.CodigoUsuarioAtualizou).Login)

        ' A loaded record always ends in the located state, with the fields disabled until Editar
        ' is chosen.
        ControlarBotoes(ETipoComportamentoFormulario.Localizar)

        MensagemStatus("Pronto.")
    End Sub

#End Region

#Region " Métodos de Segurança / Ações de Atalhos "

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Optional Shift As Boolean = False)
        Try
            ' Any Shift combination ends the dispatch, so shifted shortcuts do nothing here.
            If Shift Then Exit Sub

            Select Case KeyCode
                Case Variaveis.Cd_Novo
                    Call Novo(ETipoComportamentoFormulario.Novo)
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_Excluir
                    Excluir()
                Case Variaveis.Cd_Salvar
                    Gravar()
                Case Variaveis.Cd_Pesquisar
                    PesquisarRegistros()
                Case Variaveis.Cd_Cancelar
                    Call Cancelar()
                Case Variaveis.Cd_InfoTab
                    ' Shows information for the table whose name is passed here.
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_NBS", "")
                Case Variaveis.Cd_Sair
                    Close()
            End Select
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub ControlarBotoes(tipoComportamento As ETipoComportamentoFormulario)
        Try
            MensagemStatus("Aguarde... Configurando menu.")

            ' A user with none of the three permissions gets everything locked and the method
            ' returns before the state-specific setup, focus and status update.
            If Not IsPermissaoIncluir() AndAlso Not IsPermissaoExcluir() AndAlso Not IsPermissaoAlterar() Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                Exit Sub
            End If

            If tipoComportamento = ETipoComportamentoFormulario.Novo Then
                DefinirControleBotoesNovo()
            End If

            ' The editing state applies only with alter permission; without it the menu stays as
            ' it was. For example, a user with only X_INCLUIR gets a saveable blank form, and
            ' after saving reaches the located state with Novo enabled and Editar disabled.
            If tipoComportamento = ETipoComportamentoFormulario.Editar AndAlso IsPermissaoAlterar() Then
                DefinirControleBotoesEditar()
            End If

            If tipoComportamento = ETipoComportamentoFormulario.Localizar Then
                DefinirControleBotoesLocalizar()
            End If

            Call SetarFocoCampoInicial()

            MensagemStatus("Pronto.")

        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub DefinirControleBotoesNovo()
        ' Passes 1 when including is allowed and 2 otherwise, matching the values used by the
        ' editing (1) and located (2) states.
        Call Habilita_Campo(If(IsPermissaoIncluir(), 1, 2), Me)

        btn_Novo.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False
        btn_Salvar.Enabled = IsPermissaoIncluir()

        ' The screen is cleared before formatting, so the blank percentage boxes show 0.00 rather
        ' than empty text.
        LimparTela()
        FormatarCampos()
        LimparMensagensProvider()
    End Sub

    Private Sub DefinirControleBotoesEditar()
        Call Habilita_Campo(1, Me)

        btn_Editar.Enabled = False
        btn_Excluir.Enabled = IsPermissaoExcluir()
        ' Save is enabled without a further check because ControlarBotoes calls this only when
        ' alter permission is present.
        btn_Salvar.Enabled = True

        FormatarCampos()
    End Sub

    Private Sub DefinirControleBotoesLocalizar()
        ' Read-only view of a located record; Excluir stays disabled until the user switches to
        ' editing.
        Call Habilita_Campo(2, Me)

        btn_Novo.Enabled = IsPermissaoIncluir()
        btn_Editar.Enabled = IsPermissaoAlterar()
        btn_Excluir.Enabled = False
        btn_Salvar.Enabled = False

        FormatarCampos()
        LimparMensagensProvider()
    End Sub

    Private Sub FormatarCampos()
        Try
            FormatarValorDecimal(txt_PercentualTributos)
            FormatarValorDecimal(txt_PercentualTributosImportacao)
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Function ObterUsuario(codigoUsuario As Integer) As Usuario
        ' LinqToDB query on the user table; Nothing is returned when no user has that code.
        Return _contexto.Usuarios.FirstOrDefault(Function(x) x.Codigo = codigoUsuario)
    End Function

    Private Function IsPermissaoIncluir() As Boolean
        ' Each permission is the recordset field's value converted with CBool, read from the
        ' current row at the time of the call.
        Return CBool(_tabelaPermissoes.Fields("X_INCLUIR").Value)
    End Function

    Private Function IsPermissaoAlterar() As Boolean
        Return CBool(_tabelaPermissoes.Fields("X_ALTERAR").Value)
    End Function

    Private Function IsPermissaoExcluir() As Boolean
        Return CBool(_tabelaPermissoes.Fields("X_EXCLUIR").Value)
    End Function

    Private Function IsCadastroEmAndamento() As Boolean
        ' A record counts as in progress only if the user may alter or include records, the fields
        ' are editable, and the NBS number or description is filled.
        Return (IsPermissaoAlterar() OrElse IsPermissaoIncluir()) AndAlso txt_Nbs.Enabled AndAlso AnyCampoPreenchido()
    End Function

    Private Function AnyCampoPreenchido() As Boolean
        ' Each call to ObterDadosFormulario commits pending edits first; the record counts as
        ' filled when either the NBS number or its description has non-blank text.
        Return Not String.IsNullOrWhiteSpace(ObterDadosFormulario().NumeroNbs) OrElse Not String.IsNullOrWhiteSpace(ObterDadosFormulario().DescricaoNbs)
    End Function

#End Region

#End Region

End Class
