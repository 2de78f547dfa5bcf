' Drives the NFS-e configuration screen. On load it sets up the toolbar images, the NFS-e
' component, the ADODB recordset, the municipality code and the TalsaRo service, then starts a
' blank record with Novo(0). The API chosen in cmbUtilizarApi decides which panels are visible and
' which items the Simples Nacional, activity and special-regime combos hold. The Simples Nacional
' combo shares _codigoSimplesNacionalAtual between its MouseDown/KeyDown handler and its
' SelectedValueChanged handler, so the dependent combos reload only after a user change made in
' edit mode. The filial and CNPJ/CPF fields are checked in Validating handlers, and closing in
' edit mode asks whether to save first.
Imports System.ComponentModel
Imports System.Runtime.InteropServices.ComTypes
Imports ADODB
Imports calviFen.IntegracaoContabil.Enums
Imports Ninject
Imports nMivorio.Utils.Extensions
Imports jalneMex.Arquivos.SpedContabil
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
Imports Mivorio.Empresarial.Negocios.Services
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_NFSe_Configuracoes
    Inherits Form

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            ' Index 96 lies far outside the 0–9 range used above. If the image list is shorter,
            ' the exception is caught below and reported, and the buttons already assigned keep
            ' their images.
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the key that Busca_Descricao_Tecla gives for Cd_Sair, wrapped in braces for
            ' SendKeys. Clicking Sair therefore runs through the same keyboard handling as
            ' pressing that key, not through a direct Close.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the version list and reloads the three Simples Nacional/regime combos for the API
    ''' that is selected now. It then shows or hides panels by cmbUtilizarApi index. The combos must
    ''' reload first because each one reads ObterTipoApiSelecionada.
    ''' </summary>
    Private Sub ReorganizarItensRegimeEspecial(valorAtual As Integer)
        cmbVersaoNFSe.Items.Clear()
        cmbVersaoNFSe.Items.Add("1.0")
        cmbVersaoNFSe.Items.Add("2.02")
        cmbVersaoNFSe.Items.Add("2.03")
        CarregarSimplesNacional()
        CarregarSimplesNacionalAtividade()
        CarregarRegimeEspecial()
        ' Index 3 hides the tax-type, operation-nature and apuração-regime panels and shows all
        ' the credential and XML option panels.
        If cmbUtilizarApi.SelectedIndex = 3 Then
            pnlTipoTributacaoPrestador.Visible = False
            pnlNaturezaOperacao.Visible = False
            pnl_NRRegimeApuracao.Visible = False
            cmbNrRegimeApuracao.SelectedIndex = -1
            pnlVersaoSoftware.Visible = True
            pnlToken.Visible = True
            pnlCodigoUsuario.Visible = True
            pnlCodigoContribuinte.Visible = True
            pnlCancelarSomenteSite.Visible = True
            pnlFormaPagamentoXML.Visible = True
            pnlConcatenarValorServicos.Visible = True
            pnlConcatenarServicos.Visible = True
            pnlAliquotaSimplesNacional.Visible = True
        ElseIf cmbUtilizarApi.SelectedIndex = 4 OrElse cmbUtilizarApi.SelectedIndex = 5 Then
            Dim exibirConfigsAvancadas As Boolean = cmbUtilizarApi.SelectedIndex = 5

            pnl_NRRegimeApuracao.Visible = cmbUtilizarApi.SelectedIndex = 4
            cmbNrRegimeApuracao.SelectedIndex = -1
            pnlVersaoSoftware.Visible = exibirConfigsAvancadas
            pnlToken.Visible = exibirConfigsAvancadas
            pnlCodigoUsuario.Visible = exibirConfigsAvancadas
            pnlCodigoContribuinte.Visible = exibirConfigsAvancadas
            pnlTipoTributacaoPrestador.Visible = False
            pnlCancelarSomenteSite.Visible = exibirConfigsAvancadas
            pnlFormaPagamentoXML.Visible = False
            pnlConcatenarValorServicos.Visible = exibirConfigsAvancadas
            pnlConcatenarServicos.Visible = exibirConfigsAvancadas
            pnlAliquotaSimplesNacional.Visible = exibirConfigsAvancadas

        Else
            ' Any other index refills the tax-type and operation-nature lists. Each item text
            ' begins with its code, and SelectedIndex = -1 leaves both combos with no choice until
            ' a value is set.
            cmb_Tipo_Tributacao_Prestador.Items.Clear()
            cmb_Tipo_Tributacao_Prestador.Items.Add("0 - Nenhum.")
            cmb_Tipo_Tributacao_Prestador.Items.Add("1 - Tributado. O Serviço é tributado de acordo com a alíquota do serviço da lista da prefeitura.")
            cmb_Tipo_Tributacao_Prestador.Items.Add("2 - Isenção/ Imunidade. Neste caso a alíquota é igual a zero.")
            cmb_Tipo_Tributacao_Prestador.Items.Add("3 - Suspensão. Se a tributação está em decisão judicial, será acatada a alíquota informada no RPS, podendo esta ser igual a zero.")
            cmb_Tipo_Tributacao_Prestador.Items.Add("4 - Simples Nacional. O serviço é tributado de acordo com a alíquota do contribuinte no Simples Nacional.")
            cmb_Tipo_Tributacao_Prestador.Items.Add("5 - ISS Fixo.")
            cmb_Tipo_Tributacao_Prestador.Items.Add("6 - Isenção parcial. O serviço é tributado de acordo com a Alíquota no Cadastro do contribuinte. Esta não é a alíquota do simples nacional.")
            cmb_Tipo_Tributacao_Prestador.SelectedIndex = -1

            cmbNaturezaOperacao.Items.Clear()
            cmbNaturezaOperacao.Items.Add("1 - Tributação no município")
            cmbNaturezaOperacao.Items.Add("2 - Tributação fora do município")
            cmbNaturezaOperacao.Items.Add("3 - Isenção")
            cmbNaturezaOperacao.Items.Add("4 - Imune")
            cmbNaturezaOperacao.Items.Add("5 - Processo Judicial")
            cmbNaturezaOperacao.Items.Add("6 - Processo Administrativo")
            cmbNaturezaOperacao.SelectedIndex = -1

            ' The apuração-regime panel stays hidden in this branch, and its selection is cleared
            ' as it is in every branch.
            pnl_NRRegimeApuracao.Visible = False
            cmbNrRegimeApuracao.SelectedIndex = -1

            pnlVersaoSoftware.Visible = True
            pnlToken.Visible = True
            pnlCodigoUsuario.Visible = True
            pnlCodigoContribuinte.Visible = True
            pnlCancelarSomenteSite.Visible = True
            pnlFormaPagamentoXML.Visible = True
            pnlConcatenarValorServicos.Visible = True
            pnlConcatenarServicos.Visible = True
            pnlAliquotaSimplesNacional.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Keeps the Simples Nacional value held before the user touches the combo, but only while the
    ''' form is editing (btn_Editar disabled). Outside edit mode it stores Nothing, so the change
    ''' handler below will not cascade.
    ''' </summary>
    Private Sub CapturarCodigoSimplesNacionalPreAlteracao(sender As Object, e As EventArgs) Handles cmbNRSimplesNacional.MouseDown, cmbNRSimplesNacional.KeyDown
        _codigoSimplesNacionalAtual = If(btn_Editar.Enabled, Nothing, cmbNRSimplesNacional.SelectedValue)
    End Sub

    ''' <summary>
    ''' Runs on every value change, including the changes caused by setting DataSource. Only a value
    ''' captured by the MouseDown/KeyDown handler reloads the activity and special-regime combos and
    ''' clears the apuração regime, so programmatic changes leave them alone.
    ''' </summary>
    Private Sub cmbNRSimplesNacional_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNRSimplesNacional.SelectedValueChanged
        If cmbNRSimplesNacional.DataSource IsNot Nothing Then
            If _codigoSimplesNacionalAtual IsNot Nothing Then
                CarregarSimplesNacionalAtividade()
                cmbNrRegimeApuracao.SelectedIndex = -1
                CarregarRegimeEspecial()
            End If
            ' Visibility is worked out again on every change: the panel is shown when the API
            ' treats the value as Simples Nacional or when the value is
            ' EquiparacaoSimplesNacional.
            pnl_NRRegimeApuracao.Visible = IsSimplesNacional() OrElse
                                           cmbNRSimplesNacional.SelectedValue = ENFSeSimplesNacional.EquiparacaoSimplesNacional
            ' Clearing the captured value means the next programmatic change, which has no
            ' preceding mouse or key event, does not cascade.
            _codigoSimplesNacionalAtual = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The item list depends on the selected API. The selected value is the argument if one is
    ''' given, and otherwise the _codigoSimplesNacional field. When the API yields a single item,
    ''' Count &gt; 1 is False and the panel is hidden.
    ''' </summary>
    Private Sub CarregarSimplesNacional(Optional simplesNacional As ENFSeSimplesNacional? = Nothing)
        Try
            Dim tipoApi As ETipoApiNfse = ObterTipoApiSelecionada()
            Dim itens As List(Of CodigoDescricaoGenerico) = ETipoApiNfseExtensions.ObterItensSimplesNacional(tipoApi)

            AtualizarDadosComboBox(cmbNRSimplesNacional, itens, If(simplesNacional, _codigoSimplesNacional), True, True, 0)
            pnl_NRSimplesNacional.Visible = cmbNRSimplesNacional.Items.Count > 1
        Catch ex As Exception
            TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' The activity list always holds every ENFSeSimplesNacionalAtividade value whatever the API.
    ''' Only its panel depends on IsSimplesNacional, so it must run after the Simples Nacional combo
    ''' has been loaded.
    ''' </summary>
    Private Sub CarregarSimplesNacionalAtividade(Optional simplesNacionalAtividade As ENFSeSimplesNacionalAtividade? = Nothing)
        AtualizarDadosComboBox(cmb_SimplesNacionalAtividade, UtilitarioEnumerador.ObterTodos(Of ENFSeSimplesNacionalAtividade)(), If(simplesNacionalAtividade, _codigoSimplesNacionalAtividade), True, True, 0)
        pnl_SimplesNacionalAtividade.Visible = IsSimplesNacional()
    End Sub
    ''' <summary>
    ''' The result depends on both the selected API and the currently selected Simples Nacional
    ''' value, so the same value can count differently under another API.
    ''' </summary>
    Private Function IsSimplesNacional() As Boolean
        Dim tipoApi As ETipoApiNfse = ObterTipoApiSelecionada()

        Return tipoApi.IsSimplesNacional(cmbNRSimplesNacional.SelectedValue)
    End Function

    ''' <summary>
    ''' Like CarregarSimplesNacional, this uses the API-specific item list and falls back to
    ''' _codigoRegimeEspecial when no value is passed. It passes False where the other two loaders
    ''' pass True, and no panel visibility is changed here.
    ''' </summary>
    Private Sub CarregarRegimeEspecial(Optional regimeEspecial As ENFSeRegimeEspecial? = Nothing)
        Try
            Dim tipoApi As ETipoApiNfse = ObterTipoApiSelecionada()
            Dim itens As List(Of CodigoDescricaoGenerico) = ETipoApiNfseExtensions.ObterItensRegimeEspecial(tipoApi)

            AtualizarDadosComboBox(cmbRegimeEspecial, itens, If(regimeEspecial, _codigoRegimeEspecial), True, False, 0)
        Catch ex As Exception
            TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the combo's position straight into the enum, so the order of items in cmbUtilizarApi
    ''' has to match the numeric values of ETipoApiNfse. Inserting or reordering items changes which
    ''' API is used.
    ''' </summary>
    Private Function ObterTipoApiSelecionada() As ETipoApiNfse
        Return cmbUtilizarApi.SelectedIndex.ToEnum(Of ETipoApiNfse)()
    End Function

    ''' <summary>
    ''' The order of steps matters here: permissions, hints, the NFS-e component and images come
    ''' first, then the recordset connection and the database lookups. Novo(0) runs last, after
    ''' every field it could touch has been assigned.
    ''' </summary>
    Private Sub frm_NFSe_Configuracoes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            nfse = BuscarNfse()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Uses the shared connection with a client-side cursor, the same setup as the filial
            ' lookup recordset below.
            TbNFeConfiguracoes.ActiveConnection = CnBanco
            TbNFeConfiguracoes.CursorLocation = CursorLocationEnum.adUseClient

            ' DoEvents lets the status bar show the wait message before the blocking database
            ' query.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Software Validador NFS-e."
            Application.DoEvents()
            ' Reads the NFS-e software for the logged-in company and filial from
            ' TBL_EMPRESAS_FILIAIS.
            Ds_Software_NFSE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' Takes CD_RAIS_FILIAL of the current filial as the municipality code.
            codigoMunicipio = retornarValorConsulta(Of String)($"SELECT CD_RAIS_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", Nothing,
                                                            False)

            ' The database context comes from the Ninject kernel, and the TalsaRo service is bound
            ' to the current company and filial codes.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _apiTalsaRo = New TalsaRoServico(CInt(Codigo_Empresa), CInt(Codigo_Filial))

            Call Novo(0)


        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the session globals (connection, company, filial, user and status label) into a
    ''' Conexao and builds the NFS-e component from it.
    ''' </summary>
    Private Function BuscarNfse() As jalneMex.nfse
        Dim nfseConfiguracoesComponentes As New jalneMex.Conexao
        nfseConfiguracoesComponentes.CnBanco_Principal = CnBanco
        nfseConfiguracoesComponentes.Codigo_Filial_Principal = Codigo_Filial
        nfseConfiguracoesComponentes.Codigo_Empresa_Principal = Codigo_Empresa
        nfseConfiguracoesComponentes.Codigo_Usuario_Principal = Codigo_Usuario
        nfseConfiguracoesComponentes.st_Status_Principal = frm_Principal.st_Status

        Return New jalneMex.nfse(nfseConfiguracoesComponentes)
    End Function

    ''' <summary>
    ''' The prompt appears only when the user has X_Alterar permission and the form is editing
    ''' (btn_Editar disabled).
    ''' </summary>
    Private Sub frm_NFSe_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim resposta As Integer

            'Se pode Alterar Registro
            If (TbPermissoes("X_Alterar").Value = True) Then
                'Se o formulario está no modo de Edição
                If (btn_Editar.Enabled = False) Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, which is the
                    ' Yes/No/Cancel style. Question adds 32 and DefaultButton3 adds 512, so Cancel
                    ' is the default and the answers return 6, 7 or 2.
                    resposta = MsgBox(Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.OkCancel +
                            MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    'Resposta = 6 - Sim para Salvar o Registro
                    'Resposta = 7 - Não para fechar o Formulário sem Salvar
                    'Resposta = 2 - Cancelar (Não fechar o formulário e continuar na mesma tela)
                    Select Case resposta
                        ' Answer 2 keeps the form open and skips the ErrorProvider check below.
                        Case 2
                            e.Cancel = True
                            Exit Sub
                        Case 6
                            ' After saving, the method still falls through to
                            ' Verifica_ErrorProvider, so the close can still be cancelled.
                            Gravar(0)
                        Case 7
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is the one closing, the form is disposed at once
                            ' after discarding the changes.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Runs for answers 6 and 7 and also when the form is not editing. The close is
                ' cancelled whenever Verifica_ErrorProvider returns True.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#Region "Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is passed through Numeros by its character code, and the character
        ' Numeros returns replaces the typed one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same filial lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' An empty code only sets the error icon and does not cancel validation, so focus may leave
    ''' the field. Text equal to txt_DescCampo skips the lookup.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Filial.Text <> txt_DescCampo Then
                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim Sq_Filial As New Recordset

                    With Sq_Filial
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim st_Sql As String

                    ' The filial is searched within the logged-in company only. The typed code is
                    ' put into the filter after the IsNumeric check above.
                    st_Sql = "SELECT DS_FILIAL, DS_SOFTWARE_NFSE FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + txt_Filial.Text + " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Sq_Filial, st_Sql)
                    st_Sql = String.Empty

                    ' With no match, the description is cleared and e.Cancel keeps focus in the
                    ' field until a valid code is typed.
                    If Sq_Filial.RecordCount = 0 Then
                        lbl_Filial.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = Sq_Filial("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                        ' The version combo can be edited only when the filial's DS_SOFTWARE_NFSE
                        ' is "GOVBR". Any other value, or NULL, disables it and forces index 0,
                        ' which is "1.0" in the list built by ReorganizarItensRegimeEspecial.
                        cmbVersaoNFSe.Enabled = Not IsDBNull(Sq_Filial("DS_SOFTWARE_NFSE").Value) AndAlso Sq_Filial("DS_SOFTWARE_NFSE").Value = "GOVBR"

                        If Not cmbVersaoNFSe.Enabled Then
                            cmbVersaoNFSe.SelectedIndex = 0
                        End If
                    End If

                    ' The recordset is closed on both the found and not-found paths before it is
                    ' released.
                    Sq_Filial.Close()
                    Sq_Filial = Nothing
                Else
                    ' Text that is not numeric clears the description and shows the error, but it
                    ' does not cancel validation.
                    lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' frm_Nome records this form as the caller so that the lookup form knows where its result
    ''' goes.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region 'Botao de Pesquisa do Código da Filial

#Region "Historico de Alterações"

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is opened only when lbl_Cod holds a numeric code, so a new record that has not
        ' been saved opens nothing.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region 'Botao de Historico de Alterações

#Region "Imagem"

    Private Sub btn_Localizar_Click(sender As Object, e As EventArgs) Handles btn_Localizar.Click
        Carrega_Foto()
    End Sub

    Private Sub btn_Apagar_Click(sender As Object, e As EventArgs) Handles btn_Apagar.Click
        ' Removing the image only clears the picture box. Whether it is kept depends on how the
        ' record is saved.
        img_Foto.Image = Nothing
    End Sub

#End Region 'Botoes da Foto

#Region "Número do CNPJ/CPF"

    ''' <summary>
    ''' Each GotFocus/LostFocus pair passes its field and hint text to ComFocus and SemFocus. The
    ''' CNPJ field uses 0 on focus, while the filial field uses 1.
    ''' </summary>
    Private Sub txt_NrCNPJ_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrCNPJ.GotFocus
        ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrCNPJ.LostFocus
        SemFocus(Me, txt_NrCNPJ, 1)
    End Sub

    ''' <summary>
    ''' Strips dots, slashes and dashes, then decides by length: 11 digits are checked as a CPF and
    ''' 14 as a CNPJ, and any other length is flagged. A valid number is written back with its mask,
    ''' and no branch sets e.Cancel.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            End If
            If txt_NrCNPJ.Text <> txt_DescCampo Then
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")
                If Not Len(txt_NrCNPJ.Text) = 14 And Not Len(txt_NrCNPJ.Text) = 11 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                ElseIf Len(txt_NrCNPJ.Text) = 11 Then
                    If CPF_Valido(txt_NrCNPJ.Text) Then
                        ' Example: "12345678909" is cut into Mid 1–3, 4–6, 7–9 and 10–11, which
                        ' gives "123.456.789-09".
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & Mid(txt_NrCNPJ.Text, 4, 3) & "." & Mid(txt_NrCNPJ.Text, 7, 3) & "-" & Mid(txt_NrCNPJ.Text, 10, 2)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                    If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                        ' Example: "11222333000181" is cut into 2, 3, 3, 4 and 2 digits, which
                        ' gives "11.222.333/0001-81".
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & Mid(txt_NrCNPJ.Text, 3, 3) & "." & Mid(txt_NrCNPJ.Text, 6, 3) & "/" & Mid(txt_NrCNPJ.Text, 9, 4) & "-" & Mid(txt_NrCNPJ.Text, 13, 2)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Senha NFS-e"

    ''' <summary>
    ''' The password field uses the same ComFocus/SemFocus pair and shows the NFS-e password hint on
    ''' focus.
    ''' </summary>
    Private Sub txt_Senha_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Senha.GotFocus
        ComFocus(Me, txt_Senha, "Digite a Senha para NFS-e.", 0)
    End Sub

    Private Sub txt_Senha_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Senha.LostFocus
        SemFocus(Me, txt_Senha, 1)
    End Sub

#End Region

#Region "Sistema da NFS-e"

    ''' <summary>
    ''' The text from ComFocus tells the user this field holds the NFS-e system site.
    ''' </summary>
    Private Sub txt_Sistema_NFSe_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Sistema_NFSe.GotFocus
        ComFocus(Me, txt_Sistema_NFSe, "Site Sistema NFS-e.", 0)
    End Sub

    Private Sub txt_Sistema_NFSe_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Sistema_NFSe.LostFocus
        SemFocus(Me, txt_Sistema_NFSe, 1)
    End Sub

#End Region 'Sistema da NFS-e

#Region "Chave de Acesso"

    Private Sub txt_Chave_Acesso_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Chave_Acesso.GotFocus
        ComFocus(Me, txt_Chave_Acesso, "Chave de Acesso NFS-e.", 0)
    End Sub

    Private Sub txt_Chave_Acesso_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Chave_Acesso.LostFocus
        SemFocus(Me, txt_Chave_Acesso, 1)
    End Sub

#End Region 'Chave de Acesso NFS-e

#Region "Inscrição Municipal"

    ''' <summary>
    ''' The hint names this field as the provider's inscrição mobiliária, inside the region named
    ''' Inscrição Municipal.
    ''' </summary>
    Private Sub txt_Inscricao_Mobiliaria_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Inscricao_Mobiliaria.GotFocus
        ComFocus(Me, txt_Inscricao_Mobiliaria, "Inscrição Mobiliária do Prestador da NFS-e.", 0)
    End Sub

    Private Sub txt_Inscricao_Mobiliaria_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Inscricao_Mobiliaria.LostFocus
        SemFocus(Me, txt_Inscricao_Mobiliaria, 1)
    End Sub

#End Region 'Inscrição Municipal

#Region "Código do Usuário"

    ''' <summary>
    ''' The hint says this is the user code allowed to issue and query NFS-e, and its panel
    ''' pnlCodigoUsuario is hidden for API index 4.
    ''' </summary>
    Private Sub txt_Codigo_Usuario_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo_Usuario.GotFocus
        ComFocus(Me, txt_Codigo_Usuario, "Código do Usuário que tem a permissão para emissão/Consulta de NFS-e.", 0)
    End Sub

    Private Sub txt_Codigo_Usuario_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo_Usuario.LostFocus
        SemFocus(Me, txt_Codigo_Usuario, 1)
    End Sub

#End Region 'Código do Usuário

#Region "Código do Contribuinte"

    Private Sub txt_Codigo_Contribuinte_RPS_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo_Contribuinte_RPS.GotFocus
        ComFocus(Me, txt_Codigo_Contribuinte_RPS, "Código do Contribuinte do RPS.", 0)
    End Sub

    Private Sub txt_Codigo_Contribuinte_RPS_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo_Contribuinte_RPS.LostFocus
        SemFocus(Me, txt_Codigo_Contribuinte_RPS, 1)
    End Sub

#End Region 'Código do Contribuinte

#Region "Alíquota do Simples Nacional"

    ''' <summary>
    ''' Only a focus hint is attached here. The visibility of this field's panel is set by
    ''' ReorganizarItensRegimeEspecial according to the API index.
    ''' </summary>
    Private Sub txt_Aliquota_Simples_Nacional_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Aliquota_Simples_Nacional.GotFocus
        ComFocus(Me, txt_Aliquota_Simples_Nacional, "Alíquota Simples Nacional.", 0)
    End Sub

#End Region

End Class
