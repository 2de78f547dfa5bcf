' Code behind the screen for third-party titles within a financial settlement: it fills default
' fields from database lookups, loads and configures the form, switches buttons between new, edit
' and grid modes, and formats the money fields. Lookups open ADODB recordsets on the shared
' ConexaoBd.CnBanco connection, read only the first row, and close them in Finally blocks. Several
' fields are copied from the open frmAcertoFinanceiro form (lot, receipt date, code, branch),
' while progress text and error icons go to frm_Principal's status bar and ErrorProvider. Errors
' are passed to Procedures.Trata_Erros with the method name instead of being rethrown.
Imports ADODB

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing, and leaves the status text untouched, unless the client code is numeric. The
    ''' wallet is filled only when the user has not already typed a numeric one, but the payment
    ''' method is always overwritten. Both error icons are cleared even if the wallet was kept.
    ''' </summary>
    Private Sub CarregarDadosPadroesCliente()
        If (IsNumeric(txt_Cliente.Text)) Then
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' Lets the status text repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()
            Dim Sql As String
            ' The second placeholder appends the branch filter text from
            ' Get_Filtro_Entidade_Filial after the client condition.
            Sql = String.Format("SELECT CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = {0} {1}", txt_Cliente.Text, Funcoes.Get_Filtro_Entidade_Filial(Me))
            Dim Rst As New Recordset
            Try
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives a real RecordCount; a server-side cursor can
                    ' report -1, which would skip the block below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    If .RecordCount > 0 Then
                        If Not IsNumeric(txt_Carteira.Text) Then
                            txt_Carteira.Text = .Fields.Item("CD_CARTEIRA").Value.ToString
                            lbl_Carteira.Text = .Fields.Item("DS_CARTEIRA").Value.ToString
                        End If
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, String.Empty, ErrorIconAlignment.MiddleLeft)
                        txt_FrPagto.Text = .Fields.Item("CD_FORMA_PAGAMENTO").Value.ToString
                        lbl_FrPagto.Text = .Fields.Item("DS_FORMA_PAGAMENTO").Value.ToString
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, String.Empty, ErrorIconAlignment.MiddleLeft)
                        ' The client's observation pops up only when the column is not null.
                        If Not IsDBNull(.Fields.Item("DS_OBS").Value) Then
                            MsgBox(.Fields.Item("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If
                End With
            Catch ex As Exception
                Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
            Finally
                ' Open may have failed, so the recordset is closed only if it actually opened.
                If Rst.State = ObjectStateEnum.adStateOpen Then
                    Rst.Close()
                End If
                Rst = Nothing
            End Try
            ' Runs outside the Try, so the authorized payment method and wallet labels are
            ' recomputed from the current text boxes even after a query error.
            lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
            frm_Principal.st_Status.Text = "Pronto."
        End If
    End Sub

    ''' <summary>
    ''' Only runs for a numeric managerial account. A null credit account clears both credit fields,
    ''' a null debit account falls back to CarregarContaDebitoCliente, and a null history leaves the
    ''' history fields unchanged.
    ''' </summary>
    Private Sub CarregarDadosPadroesContaGerencial()
        If (IsNumeric(txt_Cta_Gerencial.Text)) Then
            Dim Sql As String
            Sql = String.Format("SELECT CD_CONTA_CTB_CREDITO, DS_CONTA_CTB_CREDITO, CD_CONTA_CTB_DEBITO, DS_CONTA_CTB_DEBITO, CD_HISTORICO, DS_HISTORICO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = {0}", txt_Cta_Gerencial.Text)
            Dim Rst As New Recordset
            Try
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    If .RecordCount > 0 Then
                        If Not IsDBNull(.Fields.Item("CD_CONTA_CTB_CREDITO").Value) Then
                            txt_Conta_Credito.Text = .Fields.Item("CD_CONTA_CTB_CREDITO").Value.ToString
                            lbl_Conta_Credito.Text = .Fields.Item("DS_CONTA_CTB_CREDITO").Value.ToString
                        Else
                            txt_Conta_Credito.Text = ""
                            lbl_Conta_Credito.Text = ""
                        End If

                        ' Cleared in both branches because an emptied credit account is also
                        ' accepted.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, String.Empty, ErrorIconAlignment.MiddleLeft)
                        If Not IsDBNull(.Fields.Item("CD_CONTA_CTB_DEBITO").Value) Then
                            txt_Conta_Debito.Text = .Fields.Item("CD_CONTA_CTB_DEBITO").Value.ToString
                            lbl_Conta_Debito.Text = .Fields.Item("DS_CONTA_CTB_DEBITO").Value.ToString
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, String.Empty, ErrorIconAlignment.MiddleLeft)
                        Else
                            Call CarregarContaDebitoCliente()
                        End If

                        If Not IsDBNull(.Fields.Item("CD_HISTORICO").Value) Then
                            txt_Historico.Text = .Fields.Item("CD_HISTORICO").Value.ToString
                            lbl_Historico.Text = .Fields.Item("DS_HISTORICO").Value.ToString
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, String.Empty, ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End With
            Catch ex As Exception
                Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
            Finally
                If Rst.State = ObjectStateEnum.adStateOpen Then
                    Rst.Close()
                End If
                Rst = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Order of setup: tab order, menu hints, saved form settings, icons and field setup come
    ''' first, then values from the parent form and configuration flags are read, and only then is a
    ''' record loaded (Localizar then Alterar when Variaveis.Codigo_Pesquisado is above zero) or a
    ''' new one started.
    ''' </summary>
    Private Sub CarregarFormulario()
        Dim tbo As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            tbo.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            Call CarregarIconeBotoes()

            Call Procedures.Configura_Campos(Me)

            ' ToLong falls back to 0 when the parent form's text is not a number, for example an
            ' empty code label.
            _codigoAcertoFinanceiro = Funcoes.ToLong(frmAcertoFinanceiro.lbl_Cod.Text, 0L)
            _codigoFilial = Funcoes.ToLong(frmAcertoFinanceiro.txtFilial.Text, 0L)

            _controlarContaCorrente = IsControlarContaCorrente()

            ' Defaults to False when the query gives no value.
            _validarFiliaisCarteiraFormaPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            Call CarregarConfiguracoesFinanceiras()

            If (Variaveis.Codigo_Pesquisado > 0) Then
                Call Localizar()
                Call Alterar()
            Else
                Call Novo(True)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Picks images by position from the main form's shared list, so these indexes depend on its
    ''' order; index 97 needs the list to hold at least 98 images.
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
        btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
        btnConfiguracaoCampos.Image = frm_Principal.img_Menus.Images(97)
    End Sub

    ''' <summary>
    ''' With a numeric currency the foreign-value field is enabled and the quotation is the latest
    ''' by DT_COTACAO (TOP(1) with descending order), or 1 when no quotation exists. Without one the
    ''' field is disabled and the quotation text is left as it was.
    ''' </summary>
    Private Sub CarregarValorCotacaoMoeda()
        If (IsNumeric(txt_Moeda.Text)) Then
            txt_VlTitulo_Moeda.Enabled = True
            lab_VlTitulo_Moeda.Enabled = True
            txt_VlCotacao.Text = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP(1) VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", txt_Moeda.Text), 1D, False)
            Call FormatarCampos()
        Else
            txt_VlTitulo_Moeda.Enabled = False
            lab_VlTitulo_Moeda.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Comando 1 is new, 3 is edit and 4 is grid (read-only); any other value changes only the
    ''' status text.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' While the parent form's lot field is disabled, every request is forced to grid mode,
            ' so this screen stays read-only.
            If Not frmAcertoFinanceiro.txtLote.Enabled Then
                Comando = 4
            End If

            Select Case Comando
                Case 1 'Novo
                    Call Procedures.Habilita_Campo(1, Me)     'Habilita os campos...
                    Call ConfigurarCamposSomenteLeitura()
                    btn_Cancelar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Novo.Enabled = False
                    btn_Salvar.Enabled = True
                    ' The document number is always the parent form's lot.
                    txt_Documento.Text = frmAcertoFinanceiro.txtLote.Text
                    txt_VlTitulo_Moeda.Enabled = False
                    lab_VlTitulo_Moeda.Enabled = False
                    ' Defaults are loaded after the fields are enabled and before the error icons
                    ' are cleared, so icons set during loading do not remain.
                    Call CarregarDadosPadroes()
                    frm_Principal.ErrorProvider.Clear()
                Case 3 'Editar
                    Call Procedures.Habilita_Campo(1, Me)     'Habilita os campos...
                    Call ConfigurarCamposSomenteLeitura()
                    btn_Cancelar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Salvar.Enabled = True
                    ' Same rule as CarregarValorCotacaoMoeda: the foreign value is editable only
                    ' when a currency code is present. btn_Novo is not changed in this mode.
                    If (IsNumeric(txt_Moeda.Text)) Then
                        txt_VlTitulo_Moeda.Enabled = True
                        lab_VlTitulo_Moeda.Enabled = True
                    Else
                        txt_VlTitulo_Moeda.Enabled = False
                        lab_VlTitulo_Moeda.Enabled = False
                    End If
                Case 4 'Grade
                    Call Procedures.Habilita_Campo(2, Me)     'Desabilita os campos...
                    Call ConfigurarCamposSomenteLeitura()
                    btn_Cancelar.Enabled = False
                    btn_Editar.Enabled = True
                    btn_Excluir.Enabled = False
                    btn_Novo.Enabled = True
                    btn_Salvar.Enabled = False
                    frm_Principal.ErrorProvider.Clear() 'Limpa os erros...
            End Select
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Called after Habilita_Campo in every mode, so these fields stay disabled and their fixed
    ''' values are reapplied even when the rest of the form is enabled.
    ''' </summary>
    Public Sub ConfigurarCamposSomenteLeitura()
        txt_Especie.Text = "AFTT"
        txt_Especie.Enabled = False

        txt_DtLancamento.Text = frmAcertoFinanceiro.txtDataRecebimento.Text
        txt_DtLancamento.Enabled = False

        txt_DtEmissao.Text = frmAcertoFinanceiro.txtDataRecebimento.Text
        txt_DtEmissao.Enabled = False

        ' For a 10-character date in day/month/year form this takes characters 4 to 10, the month
        ' and year; shorter text makes Substring throw, and the error goes to the caller's
        ' handler.
        txt_DtCompetencia.Text = frmAcertoFinanceiro.txtDataRecebimento.Text.Substring(3, 7)
        txt_DtCompetencia.Enabled = False

        txt_Conta_Debito.Enabled = False

        txtContaCorrenteBaixa.Enabled = False

        txt_Conta_Credito.Enabled = False

        txt_Historico.Enabled = False

        txt_TabelaContabil.Enabled = False

        txtContaCorrenteBaixa.Enabled = False
    End Sub

    ''' <summary>
    ''' Does nothing while the delete button is disabled. A saved record (numeric code) is reloaded
    ''' through Localizar and deleted by CD_ID after confirmation; an unsaved one just asks to
    ''' cancel. No is the default button in both prompts. Either path ends in Novo(False), even if
    ''' the delete raised an error.
    ''' </summary>
    Private Sub Excluir()
        If (btn_Excluir.Enabled) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If (IsNumeric(lbl_Cod.Text)) Then
                If (MsgBox(String.Format("Confirma Exclusão do Título de Terceiro Número {0}?", lbl_Cod.Text), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then
                    Exit Sub
                End If
                ' Localizar reads the code from Variaveis.Codigo_Pesquisado, so it is set first.
                Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
                Call Procedures.Loading_Inicia(False)
                Try
                    Call Procedures.Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS", String.Format("CD_ID = {0}", lbl_Cod.Text))
                Catch ex As Exception
                    Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
                End Try
            Else
                If (MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If
            Call Novo(False)
        End If
    End Sub

    ''' <summary>
    ''' Any combination with Shift is ignored. Cases are checked in order, so if two configured keys
    ''' are equal only the first listed action runs.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        If Shift Then
            Exit Sub
        End If
        Select Case KeyCode
            Case Variaveis.Cd_Cancelar
                Call Cancelar() 'Cancela a Edição
            Case Variaveis.Cd_Editar
                Call Alterar() 'Permite Editar a Tabela
            Case Variaveis.Cd_Excluir
                Call Excluir() 'Exclui Um Registro
            Case Variaveis.Cd_InfoTab
                Call Informacao() 'Infor. Sobre Sistema
            Case Variaveis.Cd_Novo
                Call Novo(True) 'Permite a Inclusão
            ' Escape always closes the form, besides the configured exit key.
            Case Variaveis.Cd_Sair, System.Windows.Forms.Keys.Escape
                Me.Close() 'Sair da Tela
            Case Variaveis.Cd_Salvar
                Call Gravar() 'Grava as Inf. no Banco
        End Select
    End Sub

    ''' <summary>
    ''' Any non-numeric value is first replaced by 0, so the formatting below never gets empty text.
    ''' </summary>
    Private Sub FormatarCampos()
        If (Not IsNumeric(txt_VlTitulo.Text)) Then
            txt_VlTitulo.Text = 0
        End If
        If (Not IsNumeric(txt_VlTitulo_Moeda.Text)) Then
            txt_VlTitulo_Moeda.Text = 0
        End If
        If (Not IsNumeric(txt_VlCotacao.Text)) Then
            txt_VlCotacao.Text = 0
        End If
        txt_VlTitulo.Text = Format(txt_VlTitulo.Text, "Standard")
        txt_VlTitulo_Moeda.Text = Format(txt_VlTitulo_Moeda.Text, "Standard")
        ' The quotation keeps four decimals with group separators from the current culture, for
        ' example 5.1 becomes 5.1000.
        txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")
    End Sub

End Class
