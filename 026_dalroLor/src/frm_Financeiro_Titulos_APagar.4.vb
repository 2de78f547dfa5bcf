' Saves an accounts-payable title from the form's fields into TBL_FINANCEIRO_TITULOS_APAGAR, then
' reloads the screen, can regenerate installments and posts the accounting entries. Gravar
' validates the fields and checks the date window, the accounting period and existing payments
' before it writes through the shared TbTitulos_APagar recordset. The recordset either appends a
' new row or updates the record already loaded. After Update, lbl_Cod holds the entry code, and
' GerarParcelasAutomaticamente, ContabilizarLancamento and efetuarContabilizacao all read it, so
' they must run after it is set.
Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exits at once when the save button is disabled. Most failed field checks only flag their
    ''' control on the shared error provider, so every error is gathered and shown together. The
    ''' date and period checks, by contrast, stop the save straight away.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub
            Formata_Campos()
            ' Moves focus off the field being edited, and DoEvents then repaints the status text
            ' and processes that queued keystroke before the checks read the text boxes.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Not IsNumeric(txt_Fornecedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Documento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Especie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "Espécie do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The title value is converted from the text box for the comparison, and it must be
            ' above zero.
            If txt_VlTitulo.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "O Valor Título deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The edit-window check runs only when the emission date parses as a date. A False
            ' result ends the save here with no further message from this method.
            If IsDate(txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If
            ' The period setting chooses which date is checked against the closed-period rule. A
            ' value of 0 uses the emission date, and any other value uses the posting date. A True
            ' result stops the save.
            If Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then
                    Exit Sub
                End If
            End If
            ' When the credit-account panel is hidden, its error is cleared and its text emptied.
            ' This keeps the hidden field from blocking the save, and the account is then stored
            ' as NULL below.
            If Panel17.Visible = True Then
                If X_Conta_Credito_Obrigatorio = True Then
                    If Not IsNumeric(txt_Conta_Credito.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Código da Conta Contábil de Crédito é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                txt_Conta_Credito.Text = ""
            End If

            ' Mirrors the credit-account handling for the debit account and its panel.
            If Panel16.Visible = True Then
                If X_Conta_Debito_Obrigatorio = True Then
                    If Not IsNumeric(txt_Conta_Debito.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Código da Conta Contábil de Débito é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                txt_Conta_Debito.Text = ""
            End If

            If X_Historico_Obrigatorio = True Then
                If Not IsNumeric(txt_Historico.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' This is the single point where all the flags raised above are checked together, and
            ' focus then moves to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Users without the header-edit permission cannot re-save an existing entry that
            ' already has payments. New entries, whose lbl_Cod is not numeric, skip this check.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITE_ALTERAR_CABECALHO_FINANCEIRO_BAIXA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                If IsNumeric(lbl_Cod.Text) Then
                    If Get_Baixa() Then
                        MsgBox("Impossível Gravar Dados! O Lançamento Atual Possui Baixas.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            ' Cost breakdowns only produce a warning here, and the save still continues.
            If Verifica_Desdobramento_Custo() Then
                MsgBox("O LANÇAMENTO SELECIONADO POSSUI" & vbNewLine & "DESDOBRAMENTOS DE CUSTO!" & vbNewLine & vbNewLine & "VERIFIQUE POSSÍVEIS ALTERAÇÕES!", vbExclamation + vbOKOnly, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            ' A closed recordset is opened with the CD_LANCAMENTO = 0 filter to act as the base
            ' for AddNew. An open recordset with no current code is reopened the same way. An open
            ' recordset with a numeric code edits the loaded record in place under a pessimistic
            ' lock.
            With TbTitulos_APagar
                Dim Comando_SQL As String = ""
                If .State = 0 Then
                    Comando_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = 0)"
                    .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_SQL = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    Comando_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = 0)"
                    .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_SQL = String.Empty
                End If
                ' Only new rows get the creating user and origin 0. The updating user at the next
                ' line is set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DS_ESPECIE").Value = txt_Especie.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                ' Optional codes are stored as NULL whenever their text is not numeric, so a blank
                ' currency box writes DBNull.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Portador.Text) Then
                    .Fields("CD_PORTADOR").Value = txt_Portador.Text
                Else
                    .Fields("CD_PORTADOR").Value = DBNull.Value
                End If
                .Fields("CD_CONTA_GERENCIAL").Value = If(IsNumeric(txt_Cta_Gerencial.Text), Convert.ToInt32(txt_Cta_Gerencial.Text), DBNull.Value)
                If IsNumeric(txt_Conta_Credito.Text) Then
                    .Fields("CD_CONTA_CREDITO").Value = txt_Conta_Credito.Text
                Else
                    .Fields("CD_CONTA_CREDITO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_Debito.Text) Then
                    .Fields("CD_CONTA_DEBITO").Value = txt_Conta_Debito.Text
                Else
                    .Fields("CD_CONTA_DEBITO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If
                .Fields("NR_CHAVE_NFE").Value = txt_NFE.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DS_REFERENTE").Value = txt_Referente.Text
                ' CDbl throws on non-numeric text, and that exception is handled by the Catch
                ' below, which cancels the pending edit.
                .Fields("VL_TITULO").Value = CDbl(txt_VlTitulo.Text)
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                .Fields("VL_TITULO_MOEDA").Value = CDbl(txt_VlTitulo_Moeda.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, the key generated on Update is read back into lbl_Cod and txt_Codigo.
            ' The installment and accounting steps below depend on that value.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbTitulos_APagar.Fields("CD_LANCAMENTO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Localizar reloads the saved entry through Codigo_Pesquisado, so the form shows what
            ' was written.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            If X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber Then
                GerarParcelasAutomaticamente()
            End If
            ' Posting runs after every successful save, whether or not installments were
            ' generated.
            ContabilizarLancamento()


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate is called only when the recordset is open (State 1) and positioned on a
            ' record, so it discards the half-filled row or edit.
            If TbTitulos_APagar.State = 1 AndAlso Not TbTitulos_APagar.BOF AndAlso Not TbTitulos_APagar.EOF Then TbTitulos_APagar.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to run when the entry has payments. With recalculation method 1, it first deletes
    ''' this entry's installments and receipts. New installments are generated only when
    ''' Verifica_Forma_Pagamento is False and Documento_Verifica_Parcela returns 0.
    ''' </summary>
    Private Sub GerarParcelasAutomaticamente()
        If Get_Baixa() Then
            MsgBox("Impossível recalcular parcelas! O Lançamento Atual Possui Baixas.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If

        If nr_Metodo_Recalcular_Parcelas = 1 Then
            Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", lbl_Cod.Text)
            Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP", lbl_Cod.Text)
        End If

        If Not Verifica_Forma_Pagamento(txt_FrPagto.Text) AndAlso Documento_Verifica_Parcela() = 0 Then
            Documento_Gera_Parcelas()
            If X_Alterou_Valores = True Then
                MessageBox.Show("Parcelas Geradas com Sucesso!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The flag is read per company and branch, with False passed as the fallback argument.
            abrirDesdobramentoAutomaticamente = retornarValorConsulta(Of Boolean)(String.Format("SELECT X_DETALHAR_CUSTOS_CONTAS_APAGAR_AUTOMATICAMENTE FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), False, False)

            ' The cost-breakdown form opens automatically only for a saved entry, and frm_Chamou
            ' records this form as its caller.
            If abrirDesdobramentoAutomaticamente AndAlso IsNumeric(lbl_Cod.Text) Then
                frm_Chamou = Me.Name
                Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Automatic posting is skipped when a manually posted accounting entry with origin 8 exists
    ''' for this code. Posting happens only when the lookup returns zero or less.
    ''' </summary>
    Private Sub ContabilizarLancamento()
        If retornarValorConsulta(Of Int64)($"SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND X_CONTABILIZACAO_MANUAL = 1 AND CD_ORIGEM = 8", False, False) <= 0 Then
            efetuarContabilizacao()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless X_Contabilizar is set. Errors are reported but not rethrown, so a
    ''' posting failure leaves the saved title in place.
    ''' </summary>
    Private Sub efetuarContabilizacao()
        Try
            If X_Contabilizar Then
                frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                Application.DoEvents()

                Dim LanCTBTitulosAPagar = New jalneMex.Contabilizacao.Contabilizacao(CnBanco,
                                                                                                         jalneMex.Contabilizacao.OrigemContabilizacao.TITULOS_PAGAR,
                                                                                                         ToInteger(lbl_Cod.Text, 0))
                LanCTBTitulosAPagar.ProcessarLancamento()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
