' Handles the form for current-account transfers. Load shows or hides the cash controls. Shown
' then reads company, branch and financial settings and checks whether the user's group, or the
' user, has per-account access rows. It calls Novo(0) and, based on the calling form named in
' frm_Nome, either loads a searched record or prefills the fields. When the caller is one of the
' order forms, the entity is validated and its client-advance current account is filled in. Entity
' validation in turn runs VerificarOperacao, which may create that account automatically.
Imports System.ComponentModel
Imports ADODB
Imports Microsoft.VisualBasic
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro.Enumeradores

Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form


#Region "Programação dos Botões de Comando"

    ''' <summary>
    ''' The click is turned into the keystroke configured for Cd_InfoTab, so the button follows the
    ''' same path as pressing that key. The braces make SendKeys treat the returned description as a
    ''' named key rather than literal characters.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            ' Trata_Erros gets the exception text plus the running handler's own name, read
            ' through reflection, so the report shows which event failed. The same pattern is used
            ' in every handler below.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Exit works like the info button: it sends the key configured for Cd_Sair instead of closing
    ''' the form directly.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Programação dos Eventos Form"

#Region "Programação do Evento Shown"

    ''' <summary>
    ''' Setup is done in Shown, after Load has already adjusted the cash controls. Any exception
    ''' stops the remaining steps and is reported by the Catch at the end.
    ''' </summary>
    Private Sub frm_Financeiro_Conta_Corrente_Transferencias_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown


        Try

            ' This company flag is read once per opening and stays False by default.
            ' VerificarOperacao reads it to decide whether a missing client-advance account may be
            ' created automatically.
            gerarContaAdiantamentoAutomatico = retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA =  {Codigo_Empresa}", False, False)

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The shared connection and a client-side cursor are set before any query on this
            ' recordset. With ADO, a client cursor is what gives a usable RecordCount.
            TbTransferencias.ActiveConnection = CnBanco
            TbTransferencias.CursorLocation = CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."

            ' DoEvents lets the status bar repaint before the blocking count queries run.
            Application.DoEvents()

            ' A numeric group code means access rows are looked up per group; otherwise they are
            ' looked up per user code. Usa_Controle_Conta_Corrente is 1 when at least one row
            ' exists and 0 otherwise. For example, a group with no rows in the group table gets 0.
            If IsNumeric(Cod_Grupo_Usuario) Then

                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then

                    Usa_Controle_Conta_Corrente = 1

                Else

                    Usa_Controle_Conta_Corrente = 0

                End If

            Else

                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & CStr(Codigo_Usuario)) > 0 Then

                    Usa_Controle_Conta_Corrente = 1

                Else

                    Usa_Controle_Conta_Corrente = 0

                End If

            End If

            ' Only the first row of the first table is used. If no row comes back,
            ' Nr_Regime_Apuracao_Custo keeps whatever value it already had.
            Dim Tabela As New DataSet
            Tabela = Get_Configuracoes_Filial()

            If Tabela.Tables.Count > 0 AndAlso Tabela.Tables(0).Rows.Count > 0 Then

                ' An empty value here makes CInt throw, which ends the handler in the Catch before
                ' the prefill below.
                Nr_Regime_Apuracao_Custo = CInt(Tabela.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString())

            End If

            Dim Financeiro As New DataSet
            Financeiro = Get_Configuracoes_Financeiras()

            If Financeiro.Tables.Count > 0 AndAlso Financeiro.Tables(0).Rows.Count > 0 Then

                ' CBool accepts the text form of the column, so values such as "True" or "1" both
                ' become True.
                X_Detalhar_Custos_Transferencia_Automatico = CBool(Financeiro.Tables(0).Rows(0)("X_DETALHAR_CUSTOS_TRANSFERENCIA_CONTAS_CORRENTES_AUTOMATICAMENTE").ToString())

                xCopiarDesdobroCopiarRegistro = CBool(Financeiro.Tables(0).Rows(0)("X_COPIAR_DESDOBRO_COPIAR_REGISTRO").ToString())

            End If

            ' A cost regime of 0 disables the costs button for the whole session of this form.
            If Nr_Regime_Apuracao_Custo = 0 Then

                btn_Custos.Enabled = False

            End If

            ' Novo(0) runs before the caller-specific prefill, so the caller's values below are
            ' the last ones written to these fields.
            Novo(0)

            ' frm_Nome holds the name of the form that opened this one. Each case copies data from
            ' that form's controls.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    ' When a record was searched from a registry screen, it is loaded and the
                    ' handler returns, so the entity and advance-account steps are skipped.
                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                        Exit Sub

                    End If

                Case "frm_Pedidos"

                    ' Order callers set operation 3 and copy the client, the total, the issue date
                    ' and a reference text carrying the order number.
                    txt_Operacao.Text = 3
                    lbl_Operacao.Text = "3 - ADIANTAMENTO DE CLIENTES"
                    txt_Entidade.Text = frm_Pedidos.txt_Cliente.Text
                    txt_VlTransferencia.Text = frm_Pedidos.ed_VlTotalNF.Text
                    txt_DtLancamento.Text = frm_Pedidos.txt_DtEmissao.Text
                    txt_Referente.Text = "Adto. Conforme Pedido Nr.: " & frm_Pedidos.txt_Codigo.Text

                Case "frm_Pedidos_Rapido"

                    txt_Operacao.Text = 3
                    lbl_Operacao.Text = "3 - ADIANTAMENTO DE CLIENTES"
                    txt_Entidade.Text = frm_Pedidos_Rapido.txt_Cliente.Text
                    txt_VlTransferencia.Text = frm_Pedidos_Rapido.ed_VlTotalNF.Text
                    txt_DtLancamento.Text = frm_Pedidos_Rapido.txt_DtEmissao.Text
                    ' This caller takes the order number from lbl_Cod, while the other two order
                    ' forms use txt_Codigo.
                    txt_Referente.Text = "Adto. Conforme Pedido Nr.: " & frm_Pedidos_Rapido.lbl_Cod.Text

                Case "frm_Pedidos_Balcao"

                    txt_Operacao.Text = 3
                    lbl_Operacao.Text = "3 - ADIANTAMENTO DE CLIENTES"
                    txt_Entidade.Text = frm_Pedidos_Balcao.txt_Cliente.Text
                    txt_VlTransferencia.Text = frm_Pedidos_Balcao.ed_VlTotalNF.Text
                    txt_DtLancamento.Text = frm_Pedidos_Balcao.txt_DtEmissao.Text
                    txt_Referente.Text = "Adto. Conforme Pedido Nr.: " & frm_Pedidos_Balcao.txt_Codigo.Text

                Case "frm_Outras_Notas"

                    ' Notes set operation 9 and lock the operation, key, values, entity and
                    ' document as read-only, so the transfer keeps the note's data. The currency
                    ' is fixed at 1.
                    txt_Operacao.Text = 9
                    txt_Operacao.ReadOnly = True
                    txtChaveAcesso.Text = frm_Outras_Notas.ed_NFE.Text
                    txtChaveAcesso.ReadOnly = True
                    txtValorMoeda.Text = frm_Outras_Notas.ed_VlTotalNF.Text
                    txtValorMoeda.ReadOnly = True
                    txt_VlTransferencia.Text = frm_Outras_Notas.ed_VlTotalNF.Text
                    txt_VlTransferencia.ReadOnly = True
                    txt_Entidade.Text = frm_Outras_Notas.txt_Entidade.Text
                    txt_Entidade.ReadOnly = True
                    txt_Documento.Text = frm_Outras_Notas.ed_Documento.Text
                    txt_Documento.ReadOnly = True

                    txtMoeda.Text = 1

                    txt_Referente.Text = "Pagamentos Antecipados - NF-e Débito documento: " & frm_Outras_Notas.ed_Documento.Text & " - Lançamento: " & frm_Outras_Notas.txt_Codigo.Text

            End Select

            ' The advance-account lookup runs only when the entity is numeric and the caller is
            ' one of the three order forms.
            If IsNumeric(txt_Entidade.Text) Then

                Select Case frm_Nome

                    Case "frm_Pedidos",
                         "frm_Pedidos_Rapido",
                         "frm_Pedidos_Balcao"

                        ' Validating is called directly with a new CancelEventArgs to fill
                        ' lbl_Entidade and run VerificarOperacao. Its Cancel result is not checked
                        ' here.
                        Dim e1 As CancelEventArgs = New CancelEventArgs()

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Dados da Entidade."

                        Application.DoEvents()

                        ' Because txt_Operacao is 3 at this point, VerificarOperacao may already
                        ' have created the advance account. The query below runs afterwards and
                        ' finds it.
                        txt_Entidade_Validating(Me, e1)

                        Dim Cd_Conta_Corrente_Saida As String = ""
                        Dim Ds_Conta_Corrente_Saida As String = ""

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Corrente Adiantamento Cliente."

                        Application.DoEvents()

                        Dim TbConta_Adiantamento_Cliente As ADODB.Recordset = New ADODB.Recordset()
                        Dim ArrComando As String = ""

                        With TbConta_Adiantamento_Cliente

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            ' Looks for the entity's current account flagged as client advance. If
                            ' more than one exists, only the first row's code and description are
                            ' used.
                            ArrComando = "SELECT CD_CONTA_CORRENTE, DS_CONTA_CORRENTE" &
                                         " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE" &
                                         " WHERE (CD_ENTIDADE = " & txt_Entidade.Text & ")" &
                                         " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConta_Adiantamento_Cliente, ArrComando)

                            ArrComando = String.Empty

                            If .RecordCount > 0 Then

                                If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then
                                    Cd_Conta_Corrente_Saida = .Fields("CD_CONTA_CORRENTE").Value
                                End If

                                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) Then
                                    Ds_Conta_Corrente_Saida = .Fields("DS_CONTA_CORRENTE").Value
                                End If

                            End If

                            .Close()

                        End With

                        TbConta_Adiantamento_Cliente = Nothing

                        ' An empty or non-numeric code means no account was found. The user is
                        ' asked, with No as the default, whether to open the current-account form
                        ' in mode 2. frm_Nome is set to this form's name first, so that form can
                        ' tell who opened it.
                        If Not IsNumeric(Cd_Conta_Corrente_Saida) Then

                            If MsgBox("Não Foi Localizada a Conta Corrente de Adiantamento do Cliente: " + lbl_Entidade.Text + vbCrLf + "Deseja Criar a Conta Corrente de Adiantamento Agora?", vbQuestion Or vbDefaultButton2 Or vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                frm_Nome = Me.Name

                                Call CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente, 2)

                            End If

                        Else

                            txt_Conta_Corrente_Saida.Text = Cd_Conta_Corrente_Saida
                            lbl_Conta_Corrente_Saida.Text = Ds_Conta_Corrente_Saida

                        End If

                End Select

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Programação do Evento Load"

    Private Sub frm_Financeiro_Conta_Corrente_Transferencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Load only adjusts the cash controls; data-dependent setup waits for Shown.
            ExibirCampoCaixa()
        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub ExibirCampoCaixa()

        ' Reads the cash conference mode from the financial configuration for the current company
        ' and branch.
        Dim modoCaixa = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).
                                    ObterConfiguracao(Codigo_Empresa, Codigo_Filial).ModoConferenciaCaixa

        ' All five cash controls are hidden when the mode is NaoUtiliza and shown for any other
        ' mode.
        PanelCaixa.Visible = Not modoCaixa = ModoConferenciaCaixa.NaoUtiliza
        LabelCaixa.Visible = Not modoCaixa = ModoConferenciaCaixa.NaoUtiliza
        txtCaixa.Visible = Not modoCaixa = ModoConferenciaCaixa.NaoUtiliza
        lblCaixa.Visible = Not modoCaixa = ModoConferenciaCaixa.NaoUtiliza
        btnCaixa.Visible = Not modoCaixa = ModoConferenciaCaixa.NaoUtiliza

    End Sub

#End Region

#End Region

#Region "Programação dos Campos do Form"

#Region "Programação do Campo Txt_Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus

        ' The hint text and flag are passed to the shared focus helper; SemFocus undoes its effect
        ' when focus leaves.
        Call ComFocus(Me, txt_Entidade, "Código do Entidade.", 1)

    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus

        Call SemFocus(Me, txt_Entidade, 1)

    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        ' Each typed character code goes through Numeros, and the returned code replaces the
        ' keystroke. The same filter is used on every numeric field in this form.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            ' Pressing the configured search key opens the entity search, just as the search
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Entidade_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' An empty field shows an error but does not cancel, so focus can still leave. A value equal
    ''' to txt_DescCampo skips the lookup entirely.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "O Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            ElseIf txt_Entidade.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

                Application.DoEvents()

                Dim TbEntidades As ADODB.Recordset = New ADODB.Recordset()
                Dim ArrComando As String = ""

                With TbEntidades

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed number is matched either as the entity code or as the cleaned
                    ' CPF/CNPJ. The branch filter and the active flag are added. On a match, the
                    ' box is overwritten with CD_ENTIDADE, so typing a CPF's digits leaves the
                    ' entity's code in the field.
                    ArrComando = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = {0} OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '{1}') {2} AND X_ATIVO = 1", txt_Entidade.Text, txt_Entidade.Text, Get_Filtro_Entidade_Filial(Me))

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidades, ArrComando)

                    ArrComando = String.Empty

                    ' No match sets Cancel, which keeps focus in the field until a valid entity is
                    ' entered.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                        ' After a match, the entity's observation message is shown and the
                        ' operation check runs. This may fill or create the advance account.
                        ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                        VerificarOperacao()
                    End If

                    .Close()

                End With

                TbEntidades = Nothing

            Else

                ' Non-numeric text clears the description and shows an error, but does not cancel
                ' validation.
                lbl_Entidade.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the operation is 3. ToInteger turns a non-numeric operation into 0, so
    ''' nothing happens then.
    ''' </summary>
    Private Sub VerificarOperacao()

        Dim operacaoAdiantamentoCliente = 3

        If ToInteger(txt_Operacao.Text, 0) = operacaoAdiantamentoCliente Then

            Dim contaAdiantamentoConfigurada = ObterConfiguracoesContaCorrente()

            ' A value above 0 means a flagged account already exists, and its code and description
            ' are used. Otherwise an account is created only when the company flag read in Shown
            ' is True.
            If (contaAdiantamentoConfigurada > 0) Then

                txt_Conta_Corrente_Saida.Text = contaAdiantamentoConfigurada

                lbl_Conta_Corrente_Saida.Text = ObterDescricaoContaCorrente()

            Else

                If (gerarContaAdiantamentoAutomatico) Then

                    Try

                        ' The new account uses the company's accounting account for automatic
                        ' advances and the entity's code and name. If creation throws, the error
                        ' is reported and both account fields keep their previous values.
                        txt_Conta_Corrente_Saida.Text = CadastrarContaAdiantamentoAutomaticamente(ObterCodigoContaAdiantamento(), txt_Entidade.Text, lbl_Entidade.Text, False, False, Codigo_Empresa, Codigo_Filial)

                        lbl_Conta_Corrente_Saida.Text = ObterDescricaoContaCorrente()

                        MsgBox("Gerada conta corrente de adiantamento automaticamente.", vbInformation, My.Application.Info.Title)

                    Catch ex As Exception

                        Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

                    End Try


                End If


            End If

        End If


    End Sub

    Private Function ObterConfiguracoesContaCorrente() As Integer

        ' Returns the first flagged client-advance account code for the entity, or 0 when there is
        ' none. VerificarOperacao relies on that 0.
        Return retornarValorConsulta(Of Integer)($"SELECT TOP(1) CD_CONTA_CORRENTE FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_ENTIDADE = {txt_Entidade.Text} AND X_CONTA_ADIANTAMENTO_CLIENTE = 1", 0, False)

    End Function

    Private Function ObterDescricaoContaCorrente() As String

        ' Uses the same filter as the code query but without TOP(1). The result is Nothing when no
        ' row matches.
        Return retornarValorConsulta(Of String)($"SELECT DS_CONTA_CORRENTE FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_ENTIDADE = {txt_Entidade.Text} AND X_CONTA_ADIANTAMENTO_CLIENTE = 1", Nothing, False)

    End Function

    Private Function ObterCodigoContaAdiantamento() As String

        ' Reads the company's accounting account code for automatic advances, or Nothing when none
        ' is set.
        Return retornarValorConsulta(Of String)($"SELECT CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA =  {Codigo_Empresa}", Nothing, False)

    End Function

#End Region

#Region "Programação do Campo Txt_Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus

        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

        Call SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The search key opens the branch search through the button handler.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Filial_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same rules as entity validation: an empty field gives an error without
    ''' canceling, and txt_DescCampo skips the check.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            ElseIf txt_Filial.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                Application.DoEvents()

                Dim TbFilial As ADODB.Recordset = New ADODB.Recordset()
                Dim ArrComando As String = ""

                With TbFilial

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch must belong to the current company, so a code that exists only
                    ' under another company is rejected.
                    ArrComando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS" & _
                                 " WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, ArrComando)

                    ArrComando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        ' An unknown branch sets Cancel, keeping focus in the field.
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbFilial = Nothing

            Else

                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Programação do Campo Txt_Documento"

    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus

        ' The document hint passes 0 as the last argument, where the entity and branch fields pass
        ' 1.
        Call ComFocus(Me, txt_Documento, "Número do Documento.", 0)

    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus

        Call SemFocus(Me, txt_Documento, 1)

    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

#Region "Programação do Campo Txt_NrCheque"

    Private Sub txt_NrCheque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCheque.GotFocus

        Call ComFocus(Me, txt_NrCheque, "Número do Cheque.", 0)

    End Sub

    Private Sub txt_NrCheque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCheque.LostFocus

        Call SemFocus(Me, txt_NrCheque, 1)

    End Sub

    Private Sub txt_NrCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCheque.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

#Region "Programação do Campo Txt_DtLancamento"

    Private Sub txt_DtLancamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus

        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)

    End Sub

    Private Sub txt_DtLancamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus

        Call SemFocus(Me, txt_DtLancamento, 1)

    End Sub

    Private Sub txt_DtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtLancamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating

        Try

            ' An empty date shows the error without canceling.
            If txt_DtLancamento.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            ' Whitespace-only text passes the empty check but fails the Trim test, so it is
            ' neither formatted nor canceled. Any other text must be accepted by Format_Data, or
            ' focus stays in the field.
            If Trim(txt_DtLancamento.Text) <> "" AndAlso Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then

                e.Cancel = True

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

End Class
