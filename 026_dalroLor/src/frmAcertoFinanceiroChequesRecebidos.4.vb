' Records one received cheque inside a financial settlement, with its data held in
' TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS and accessed through ADODB recordsets.
' CarregarFormulario reads the settlement code, branch and edit mode from the open
' frmAcertoFinanceiro form. It then loads the financial settings and the settlement account into
' private fields, and CarregarDadosPadroes later copies those fields into the controls.
' Variaveis.Codigo_Pesquisado decides whether an existing cheque is located and edited or a new
' one is started. Gravar and Excluir also set it and call Localizar to refresh the screen. Most
' steps catch exceptions and pass a message with the method name to Procedures.Trata_Erros instead
' of rethrowing.
Imports Mivorio.Empresarial.IntegracaoDeskManager.MakeApi
Imports ADODB
Imports System.Text
Imports nMivorio.TabOrder

Partial Public Class frmAcertoFinanceiroChequesRecebidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the branch and company settings for received cheques into the form's fields. It
    ''' depends on _codigoFilial, which CarregarFormulario assigns before calling this. If no row
    ''' matches, the fields keep their previous values.
    ''' </summary>
    Private Sub CarregarConfiguracoesFinanceiras()
        Dim sbSql As New StringBuilder
        Dim rs As New Recordset

        sbSql.Append("SELECT X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES, ")
        sbSql.Append("       CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS, ")
        sbSql.Append("       CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO ")
        sbSql.Append("  FROM dbo.SEL_FINANCEIRO_CONFIGURACOES ")
        sbSql.Append(String.Format("WHERE CD_FILIAL = {0} ", _codigoFilial))
        sbSql.Append(String.Format("  AND CD_EMPRESA = {0}", Variaveis.Codigo_Empresa))

        Try
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' A client-side cursor is used so that ADO fills RecordCount, which the check
                ' below relies on.
                .Open(sbSql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                If .RecordCount > 0 Then
                    ' CBool throws on a NULL value, and the catch then skips the remaining
                    ' assignments, so the default wallet and account would stay unset.
                    _contaCorrenteObrigatoria = CBool(.Fields("X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES").Value)
                    _codigoCarteiraPadraoChequesRecebidos = Funcoes.LongValue(.Fields("CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS"), 0)
                    _codigoContaCorrentePadraoChequesRecebidos = Funcoes.LongValue(.Fields("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO"), 0)

                    ' The wallet description is what CarregarDadosPadroes tests before it shows
                    ' the default wallet, so an empty description here suppresses that default.
                    _descricaoCarteiraPadraoChequesRecebidos = Me.ObterDescricaoCarteira(_codigoCarteiraPadraoChequesRecebidos)
                    _descricaoContaCorrentePadraoChequesRecebidos = Me.ObterDescricaoContaCorrenteTransferencia(_codigoContaCorrentePadraoChequesRecebidos)
                End If
            End With
        Catch ex As Exception
            Dim _Mensagem As String
            _Mensagem = String.Format("{0}{1}Natureza do Evento:  {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Call Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
        Finally
            ' The value 1 is adStateOpen. The recordset is closed only if Open succeeded, so a
            ' failed query doesn't raise a second error here.
            If rs.State = 1 Then
                rs.Close()
            End If
            rs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the settlement account that CarregarDadosPadroes shows as the default. The query has
    ''' no filter, so the values come from whichever joined row the server returns first.
    ''' </summary>
    Private Sub CarregarDadosOperacao()
        Dim sbSql As New StringBuilder
        Dim rs As New Recordset

        sbSql.Append("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE,TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE ")
        sbSql.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ")
        sbSql.Append("INNER JOIN TBL_FINANCEIRO_CONTA_CORRENTE ON TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE ")

        Try

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                .Open(sbSql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                If .RecordCount > 0 Then
                    ' The inner join on CD_CONTA_CORRENTE means every returned row has a non-null
                    ' account code for CLng.
                    _codigoContaBaixa = CLng(.Fields("CD_CONTA_CORRENTE").Value)
                    _descricaoContaBaixa = CStr(.Fields("DS_CONTA_CORRENTE").Value)
                End If
            End With
        Catch ex As Exception
            Dim _Mensagem As String
            _Mensagem = String.Format("{0}{1}Natureza do Evento:  {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Call Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
        Finally
            If rs.State = 1 Then
                rs.Close()
            End If
            rs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the settlement-account controls directly from an operation code. Non-numeric input
    ''' skips the lookup entirely, which also keeps that text out of the SQL. When no row matches,
    ''' both controls keep what they showed before.
    ''' </summary>
    Private Sub CarregarDadosContaOperacao(cdOperacao As String)
        Dim sbSql As New StringBuilder
        Dim rs As New Recordset

        If IsNumeric(cdOperacao) Then
            sbSql.Append("SELECT CONTA.CD_CONTA_CORRENTE, CONTA.DS_CONTA_CORRENTE FROM TBL_FINANCEIRO_CONTA_CORRENTE CONTA ")
            sbSql.Append(String.Format("INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO OP ON OP.CD_CONTA_CORRENTE = CONTA.CD_CONTA_CORRENTE WHERE OP.CD_OPERACAO = {0}", cdOperacao))
            Try

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(sbSql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    If .RecordCount > 0 Then
                        txtContaCorrenteBaixa.Text = CStr(.Fields("CD_CONTA_CORRENTE").Value)
                        lblContaCorrenteBaixa.Text = CStr(.Fields("DS_CONTA_CORRENTE").Value)
                    End If
                End With
            Catch ex As Exception
                Dim _Mensagem As String
                _Mensagem = String.Format("{0}{1}Natureza do Evento:  {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
                Call Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
            Finally
                If rs.State = 1 Then
                    rs.Close()
                End If
                rs = Nothing
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Fills the fields of a new entry. It takes the date from the server instead of the local
    ''' clock and uses the values that the configuration and operation loaders stored.
    ''' </summary>
    Private Sub CarregarDadosPadroes()
        Dim DataAtual As Date = Funcoes.Busca_DataHora_Servidor(1)

        txt_DtBomPara.Text = DataAtual
        txt_DtLancamento.Text = DataAtual
        ' The comma-decimal zero matches the text format that Gravar later parses with CDbl.
        txt_VlCheque.Text = "0,00"

        ' If CarregarDadosOperacao found no row, these are still 0 and an empty string.
        txtContaCorrenteBaixa.Text = _codigoContaBaixa
        lblContaCorrenteBaixa.Text = _descricaoContaBaixa

        If Not String.IsNullOrEmpty(_descricaoCarteiraPadraoChequesRecebidos) Then
            txt_Carteira.Text = _codigoCarteiraPadraoChequesRecebidos
            lbl_Carteira.Text = _descricaoCarteiraPadraoChequesRecebidos
        End If

        ' Gravar saves SelectedIndex itself as X_LIMITE_CREDITO, so this default stores 1 unless
        ' the user changes it.
        cmb_Movimenta_Credito.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Starts the form. The parent form's values must be read before
    ''' CarregarConfiguracoesFinanceiras runs, because that method filters by _codigoFilial.
    ''' </summary>
    Private Sub CarregarFormulario()
        'define o nosso Tab de condução
        Dim tab As New TabOrderManager(Me)
        Try

            tab.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            Call CarregarIconeBotoes()

            _codigoAcertoFinanceiro = Funcoes.ToLong(frmAcertoFinanceiro.lbl_Cod.Text, 0)
            _codigoFilial = Funcoes.ToLong(frmAcertoFinanceiro.txtFilial.Text, 0)
            _controlarContaCorrente = Me.IsControlarContaCorrente()
            _validarFiliaisCarteira = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' The form treats the parent being in edit mode as its own txtLote being enabled.
            ' ControlarBotoes reads the same control directly.
            _modoEdicao = frmAcertoFinanceiro.txtLote.Enabled

            Me.CarregarConfiguracoesFinanceiras()
            Me.CarregarDadosOperacao()

            ' A positive searched code opens that cheque for editing. Otherwise a blank entry is
            ' prepared.
            If Variaveis.Codigo_Pesquisado > 0 Then
                Call Localizar()
                Call Alterar()
            Else
                Call Novo(True)
            End If

        Catch ex As Exception
            Dim _Mensagem As String
            _Mensagem = String.Format("{0}{1}Natureza do Evento:  {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each button takes a fixed position in the main form's shared image list, so reordering that
    ''' list changes the icons shown here.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Novo.Image = frm_Principal.img_Menus.Images(0)
        btn_Editar.Image = frm_Principal.img_Menus.Images(1)
        btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
        btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
    End Sub

    ''' <summary>
    ''' Sets the enabled state of controls and buttons by mode: 1 is new, 3 is edit and 4 is idle.
    ''' Any other value changes only the status text.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the rest of the work runs.
            Application.DoEvents()

            ' Whenever the parent's txtLote is disabled, the requested mode is replaced by 4. This
            ' form then falls back to the idle button layout, with save, cancel and delete turned
            ' off.
            If frmAcertoFinanceiro.txtLote.Enabled = False Then
                Comando = 4
            End If

            Select Case Comando
                Case 1                                                  'Novo
                    Procedures.Habilita_Campo(1, Me)                    '0 = desablitado / 1 = Habilitado
                    ' This must run after Habilita_Campo; reversing the order would re-enable the
                    ' fields it locks.
                    Call Me.ConfigurarCamposReadonly()

                    btn_Cancelar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Novo.Enabled = True
                    btn_Salvar.Enabled = True

                    ' CarregarDadosPadroes runs after ConfigurarCamposReadonly and overwrites two
                    ' of its values: the launch date becomes the server date, and the wallet
                    ' becomes the configured default if that default has a description.
                    Call CarregarDadosPadroes()

                    frm_Principal.ErrorProvider.Clear()

                Case 3                                                  'Editar
                    Procedures.Habilita_Campo(1, Me)                    '0 = desablitado / 1 = Habilitado
                    Call ConfigurarCamposReadonly()

                    btn_Cancelar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Salvar.Enabled = True

                Case 4                                                  ' nada quer dizer que está ocioso porem carregado
                    Procedures.Habilita_Campo(2, Me)                    '0 = desablitado / 1 = Habilitado
                    ConfigurarCamposReadonly()
                    btn_Cancelar.Enabled = False
                    btn_Editar.Enabled = True
                    btn_Excluir.Enabled = False
                    btn_Novo.Enabled = True
                    btn_Salvar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()
            End Select

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim _Mensagem As String
            _Mensagem = String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Call Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Locks the fields that come from context and fills them from the logged-in branch and the
    ''' parent form. The branch shown here is Variaveis.Codigo_Filial, while the settings loader
    ''' filters by _codigoFilial taken from the parent's txtFilial, so the two may differ.
    ''' </summary>
    Private Sub ConfigurarCamposReadonly()

        txt_Entidade.Enabled = False
        txt_Filial.Enabled = False
        txt_Carteira.Enabled = False
        txt_DtLancamento.Enabled = False
        txtContaCorrenteBaixa.Enabled = False
        btnContaCorrenteBaixa.Enabled = False

        txt_Filial.Text = Variaveis.Codigo_Filial
        lbl_Filial.Text = Variaveis.Ds_Filial_Logada

        txt_Entidade.Text = frmAcertoFinanceiro.txtEntidade.Text
        lbl_Entidade.Text = frmAcertoFinanceiro.lblCliente.Text

        txt_DtLancamento.Text = frmAcertoFinanceiro.txtDataRecebimento.Text

        Call BuscarCarteira()

    End Sub

    ''' <summary>
    ''' Reads the default wallet from TBL_FINANCEIRO_CONFIGURACOES for the logged-in branch, with an
    ''' empty string as the fallback. The description is queried only for a numeric code, so the
    ''' label keeps its old text when there is no code.
    ''' </summary>
    Private Sub BuscarCarteira()
        txt_Carteira.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS from TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa), "", False)

        If IsNumeric(txt_Carteira.Text) Then
            lbl_Carteira.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT DS_CARTEIRA from TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0}", txt_Carteira.Text), "", False)
        End If
    End Sub

    ''' <summary>
    ''' The button-state check means the shortcut key can't delete outside the modes that enable the
    ''' button. A numeric lbl_Cod marks a saved row, which is confirmed, reloaded and then deleted
    ''' by CD_ID. An unsaved entry only asks whether to discard it.
    ''' </summary>
    Private Sub Excluir()
        If btn_Excluir.Enabled Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox(String.Format("Confirma Exclusão do Cheque Recebido Número {0}?", lbl_Cod.Text), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

                Call Procedures.Loading_Inicia(False)

                Try
                    ' A failed delete is reported, but execution still reaches Novo(False) below,
                    ' so the screen resets either way.
                    Procedures.Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS", String.Format("CD_ID = {0}", lbl_Cod.Text))
                Catch ex As Exception
                    Dim _Mensagem As String
                    _Mensagem = String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    Call Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
                End Try

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Both branches end here unless the user answered No, which exits earlier.
            Call Novo(False)
        End If
    End Sub

    ''' <summary>
    ''' Shortcuts are ignored while Shift is held. Select Case takes the first match, so if two
    ''' configured codes are equal, only the earlier action runs.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Call Cancelar()
                Case Variaveis.Cd_Editar
                    Call Alterar()
                Case Variaveis.Cd_Excluir
                    Call Excluir()
                Case Variaveis.Cd_InfoTab
                    Call Informacao()
                Case Variaveis.Cd_Novo
                    Call Novo(True)
                Case Variaveis.Cd_Sair, Keys.Escape
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Call Gravar()
            End Select
        End If
    End Sub

    Private Sub FormatarCampos()
        ' Non-numeric text becomes 0 before formatting, so the later CDbl in Gravar always gets a
        ' number.
        If Not IsNumeric(txt_VlCheque.Text) Then txt_VlCheque.Text = 0

        txt_VlCheque.Text = Format(txt_VlCheque.Text, "Standard")
    End Sub

    ''' <summary>
    ''' Saves the cheque. Nothing happens unless the save button is enabled and
    ''' ValidarDadosInformados accepts the input.
    ''' </summary>
    Private Sub Gravar()
        If btn_Salvar.Enabled Then
            If ValidarDadosInformados() Then

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Call Procedures.Loading_Inicia(False)

                ' For a new entry lbl_Cod is not numeric, ToLong yields 0, and the recordset is
                ' opened on CD_ID = 0 only so that AddNew can be called on it.
                Dim sbSql As String = String.Format("SELECT * FROM dbo.TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS WHERE CD_ID = {0}", Funcoes.ToLong(lbl_Cod.Text, 0))

                Dim rs As New Recordset

                Try

                    With rs
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        .Open(sbSql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        If Not IsNumeric(lbl_Cod.Text) Then
                            .AddNew()

                            ' The creating user is written only when the row is inserted.
                            ' CD_USUARIOAT below is rewritten on every save.
                            .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        End If

                        .Fields("CD_ACERTO_FINANCEIRO").Value = _codigoAcertoFinanceiro
                        .Fields("CD_BACEN").Value = txt_Bacen.Text
                        .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                        .Fields("CD_CLIENTE").Value = txt_Entidade.Text
                        .Fields("CD_CONTA_CORRENTE_BAIXA").Value = txtContaCorrenteBaixa.Text
                        .Fields("CD_FILIAL").Value = txt_Filial.Text
                        .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                        .Fields("DS_EMISSOR_CHEQUE").Value = txt_Emissor.Text
                        .Fields("DS_OBS").Value = txt_OBS.Text
                        .Fields("DS_VALOR_EXTENSO").Value = lbl_ValorExtenso.Text
                        .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                        .Fields("DT_BOMPARA").Value = txt_DtBomPara.Text
                        .Fields("DT_EMISSAO").Value = txt_DtLancamento.Text
                        .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                        ' In a comma-decimal culture, "1.234,50" becomes 1234.5 through CDbl.
                        ' Replace then turns its text "1234,5" into "1234.5" before the value goes
                        ' into the field.
                        .Fields("VL_CHEQUE").Value = Replace(CDbl(txt_VlCheque.Text), ",", ".")
                        .Fields("X_LIMITE_CREDITO").Value = cmb_Movimenta_Credito.SelectedIndex
                        .Fields("CD_OPERACAO").Value = txtOperacao.Text

                        ' Blank or non-numeric optional keys are stored as NULL so that no invalid
                        ' code is written.
                        If IsNumeric(txt_Praca.Text) Then .Fields("CD_PRACA").Value = txt_Praca.Text Else .Fields("CD_PRACA").Value = DBNull.Value
                        If IsNumeric(txt_Vendedor.Text) Then .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text Else .Fields("CD_VENDEDOR").Value = DBNull.Value

                        ' Empty bank fields are stored as NULL rather than as empty strings.
                        If txt_NrAgencia.Text.Trim <> "" Then .Fields("NR_AGENCIA").Value = txt_NrAgencia.Text Else .Fields("NR_AGENCIA").Value = DBNull.Value
                        If txt_NrAgencia_DV.Text.Trim <> "" Then .Fields("NR_AGENCIA_DV").Value = txt_NrAgencia_DV.Text Else .Fields("NR_AGENCIA_DV").Value = DBNull.Value
                        If txt_NrCNPJ.Text.Trim <> "" Then .Fields("NR_CPFCNPJ_EMISSOR").Value = txt_NrCNPJ.Text Else .Fields("NR_CPFCNPJ_EMISSOR").Value = DBNull.Value
                        If txt_NrConta.Text.Trim <> "" Then .Fields("NR_CONTACORRENTE").Value = txt_NrConta.Text Else .Fields("NR_CONTACORRENTE").Value = DBNull.Value
                        If txt_NrConta_DV.Text.Trim <> "" Then .Fields("NR_CONTACORRENTE_DV").Value = txt_NrConta_DV.Text Else .Fields("NR_CONTACORRENTE_DV").Value = DBNull.Value

                        .Update()

                        frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                        If Not IsNumeric(lbl_Cod.Text) Then
                            ' After Update, the client-side recordset holds the new row, and its
                            ' CD_ID becomes the form's code, so later saves take the update path.
                            lbl_Cod.Text = .Fields("CD_ID").Value
                            txt_Codigo.Text = lbl_Cod.Text
                        End If

                        ' Localizar reloads the saved row, which keeps the screen in step with
                        ' what the database now holds.
                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                        Call Localizar()

                    End With
                Catch ex As Exception
                    Dim _Mensagem As String
                    _Mensagem = String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    Call Procedures.Trata_Erros(_Mensagem, Me.Name, Nothing)
                    ' The status is reset only on failure. A successful save leaves the completion
                    ' message shown.
                    frm_Principal.st_Status.Text = "Pronto."
                Finally
                    If rs.State = 1 Then
                        rs.Close()
                    End If
                    rs = Nothing
                End Try

            End If
        End If
    End Sub


    Private Sub Informacao()
        Call Procedures.Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS", "")
    End Sub

    ''' <summary>
    ''' Returns True when at least one account-access row exists, checked by group if the user's
    ''' group code is numeric and otherwise by user. The query's value is read as Boolean with False
    ''' passed as the fallback when no row comes back.
    ''' </summary>
    Private Function IsControlarContaCorrente() As Boolean
        Dim sql As String

        If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
            sql = String.Format("SELECT TOP(1) 1 FROM TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_GRUPO = {0}", Variaveis.Cod_Grupo_Usuario)
        Else
            sql = String.Format("SELECT TOP(1) 1 FROM TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario)
        End If

        Return Funcoes.retornarValorConsulta(Of Boolean)(sql, False, False)
    End Function

End Class
