' Edits one company's accounting-export configuration row in
' TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB through an ADODB recordset, with Codigo_Empresa
' selecting the row. Alterar and Cancelar go through Controla_Botoes, which switches the toolbar
' between edit mode (codes 1 and 3) and view mode (code 4). Gravar copies each combo's
' SelectedIndex and one text field into the recordset, calls Update, and then may return to view
' mode before reloading through Localizar. Code 4 also compares the screen snapshot in
' Vetor_Dados_Atual with the earlier one in Vetor_Dados_Anterior, so these two arrays carry state
' from one call to the next. Every method here passes any exception to Trata_Erros with its own
' name appended.
Imports ADODB

Partial Public Class frm_Empresa_Configuracao_Exportacao_CTB
    Inherits System.Windows.Forms.Form

#Region " Carrega as Imagens para os Botões "

    ''' <summary>
    ''' Assigns toolbar button images by position from the main form's shared image list, so the
    ''' buttons look the same as on the other screens that use that list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '-------------------------------------------------------------------------------
            '   Carrega Imagens para os botões
            '-------------------------------------------------------------------------------
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            ' Images are indexed by position. If the list has fewer entries than an index asks
            ' for, the indexer throws, the catch reports it, and the buttons after that point keep
            ' no image.
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)

            '-------------------------------------------------------------------------------
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            ' The message gets the running method's name through reflection, so the report names
            ' the routine even when the code is copied into another form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Controla Botões da Barra de Ferramentas "

    ''' <summary>
    ''' Sets the toolbar state for a command code. Codes 1 and 3 enter edit mode, and code 4 returns
    ''' to view mode and handles the change snapshot. Any other code only updates the status bar
    ''' text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            '-----------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the slower work that follows runs on the
            ' UI thread.
            Application.DoEvents()
            '-----------------------------------------------------------------------------------
            Select Case Comando
                Case 1 ' Incluir
                    Call Habilita_Campo(1, Me)

                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    ' The licence flag is compared as a string, so only the exact text "False"
                    ' locks both web-service group boxes. Any other value leaves them enabled
                    ' after Habilita_Campo.
                    If X_Nfe_Licenca = "False" Then
                        Me.gb_WebService_Entrada.Enabled = False
                        Me.gb_WebService_Saida.Enabled = False

                    End If

                    ' Both arrays are set to length 1. Code 4 writes history only when the
                    ' previous snapshot has more than one element, so the first save after
                    ' entering include mode skips that call and just stores a baseline.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    frm_Principal.ErrorProvider.Clear()
                Case 3 ' Alterar
                    Call Habilita_Campo(1, Me)

                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    If X_Nfe_Licenca = "False" Then
                        Me.gb_WebService_Entrada.Enabled = False
                        Me.gb_WebService_Saida.Enabled = False

                    End If

                Case 4 'Gravar / Cancelar
                    Call Habilita_Campo(2, Me)

                    Me.btn_Editar.Enabled = True
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    '-----------------------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    '-----------------------------------------------------------------------------------
                    Dim Codigo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                              Me.Name,
                                                              "CD_ID",
                                                              "TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB",
                                                              "CD_EMPRESA = " & Codigo_Empresa,
                                                              "",
                                                              "")

                    ' With no numeric CD_ID for the company, nothing is snapshotted and the method
                    ' leaves early. The status bar then keeps its "Buscando" text, because the
                    ' "Pronto." line is never reached.
                    If Not IsNumeric(Codigo) Then Exit Sub

                    ' The screen values are captured after the fields have been disabled, so the
                    ' snapshot reflects what was just saved and reloaded.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' The history write runs only when an earlier snapshot exists. For example,
                    ' after include mode Anterior has length 1, so the call is skipped. After a
                    ' previous code 4, Anterior holds a full snapshot, and both snapshots are
                    ' passed with the table name and CD_ID.
                    If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", Codigo, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                    ' Arrays are reference types, so both variables now point to the same array,
                    ' and that array becomes the baseline for the next save.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select
            '-----------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Alterar "
    Private Sub Alterar()
        Try
            ' The Editar button's enabled state acts as the mode flag. While the form is already
            ' editing, calling this does nothing.
            If Not Me.btn_Editar.Enabled Then Exit Sub
            '-----------------------------------------------------------------------------------
            Call Controla_Botoes(3)
            '-----------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Cancelar "
    Private Sub Cancelar()
        Try
            ' When the company already has a saved configuration, it is loaded again through
            ' Localizar. Otherwise the fields are reset and the form goes to include mode.
            If Busca_Count("TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                ' Localizar reloads the stored values, so any unsaved edits on screen are thrown
                ' away.
                Call Localizar()
            Else
                Call Type_Cast(Me)
                ' Mode 1 also shrinks both snapshot arrays, so the next save will not compare
                ' against data from before the cancel.
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Gravar "

    ''' <summary>
    ''' Saves the screen into the company's configuration row. It leaves at once unless Salvar is
    ''' enabled. The Tab keystroke sent first moves focus off the active control so that any
    ''' leave-time handling finishes before the values are read. Comando 0 also returns the form to
    ''' view mode; other values keep the current button state.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            '-----------------------------------------------------------------------------------
            If Not Me.btn_Salvar.Enabled Then Exit Sub
            '-----------------------------------------------------------------------------------
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)
            '-----------------------------------------------------------------------------------

            If TbConfiguracaoExportacao.State = 0 Then
                Dim SQL As String = "SELECT * FROM DBO.TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB WHERE (CD_EMPRESA = " & Codigo_Empresa & ")"

                ' The recordset is opened only when closed (State 0) and stays open between saves.
                ' It uses a dynamic cursor with pessimistic locking, filtered to this company's
                ' rows.
                TbConfiguracaoExportacao.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                SQL = String.Empty
            End If

            '-----------------------------------------------------------------------------------

            If CDbl(CStr(Busca_Count("TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", "CD_EMPRESA = " & Codigo_Empresa))) <= Nothing Then
                ' Nothing converts to 0 for a Double, so a new record is added only when the
                ' company has no row. Otherwise the fields below overwrite the record the open
                ' recordset is currently positioned on.
                Call TbConfiguracaoExportacao.AddNew()
            End If

            ' Each combo is stored as its zero-based SelectedIndex, not its text. For example,
            ' picking the second entry stores 1, and a combo with no selection stores -1.
            ' Localizar has to map these numbers back in the same item order.
            TbConfiguracaoExportacao!CD_EMPRESA = Codigo_Empresa
            TbConfiguracaoExportacao!X_REGISTRO_A = cmb_Registro_A.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_B = cmb_Registro_B.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_C = cmb_Registro_C.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_D = cmb_Registro_D.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_E = cmb_Registro_E.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_F = cmb_Registro_F.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_G = cmb_Registro_G.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_H = cmb_Registro_H.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_J = cmb_Registro_J.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_K = cmb_Registro_K.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_M = cmb_Registro_M.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_O = cmb_Registro_O.SelectedIndex
            TbConfiguracaoExportacao!X_REGISTRO_R = cmb_Registro_R.SelectedIndex
            '-----------------------------------------------------------------------------------
            'Webservice Saida
            '-----------------------------------------------------------------------------------
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_CENTRO_CUSTO = cmb_WebService_Saida_Centro_Custo.SelectedIndex
            ' The Saida and Entrada blocks are written even when their group boxes were disabled
            ' for the licence, so the combos' current indexes are saved either way.
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_COBRANCA = cmb_WebService_Saida_Cobranca.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_ITENS = cmb_WebService_Saida_Itens.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_PESSOA = cmb_WebService_Saida_Pessoa.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_PIS_COFINS = cmb_WebService_Saida_PisCofins.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_PRODUTO = cmb_WebService_Saida_Produto.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_ST = cmb_WebService_Saida_ST.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_COMBUSTIVEL = cmb_WebService_Saida_Combustivel.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_EMITENTE = cmb_WebService_Saida_Emitente.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_EXTENSAO_CFOP = cmb_WebService_Saida_Extensao_CFOP.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_RETIDO = cmb_WebService_Saida_Retencoes.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_SAIDA_PRODUTO_REFERENCIA = cmb_WebService_Saida_Produto_Referencia.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ATUALIZA_CLIENTE = cmb_Atualizar_Cliente.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ATUALIZA_PRODUTO_SAIDA = cmb_WebService_Saida_Atualiza_Produto.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_DOCUMENTO_NFSE = cmb_WebService_Saida_IntegrarNFSe.SelectedIndex
            TbConfiguracaoExportacao!NR_EXPORTACAO_SERVICOS_DETALHAMENTO_ICMS = cmb_IntegrarServicosdetICMS.SelectedIndex
            TbConfiguracaoExportacao!X_EXPORTAR_VALOR_BRUTO_RECEITA_PIS_COFINS_ECF = cmb_ReceitaPISCOFINS_ECF.SelectedIndex
            TbConfiguracaoExportacao!NR_EXPORTAR_NFSE_VALOR_TOTAL = cmb_TotalNFSE.SelectedIndex
            '-----------------------------------------------------------------------------------
            'Webservice Entrada
            '-----------------------------------------------------------------------------------
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_CENTRO_CUSTO = cmb_WebService_Entrada_Centro_Custo.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_COBRANCA = cmb_WebService_Entrada_Cobranca.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_ITENS = cmb_WebService_Entrada_Itens.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_PESSOA = cmb_WebService_Entrada_Pessoa.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_PIS_COFINS = cmb_WebService_Entrada_PisCofins.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_PRODUTO = cmb_WebService_Entrada_Produto.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_ST = cmb_WebService_Entrada_ST.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_EXTENSAO_CFOP = cmb_WebService_Entrada_Extensao_CFOP.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_PRODUTO_REFERENCIA = cmb_WebService_Entrada_Produto_Referencia.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ATUALIZA_FORNECEDOR = cmb_Atualizar_Fornecedor.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ATUALIZA_PRODUTO_ENTRADA = cmb_WebService_Entrada_Atualizar_Produto.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_ENTRADA_DESCONTA_FUNRURAL = cmb_WebService_Entrada_Descontar_FUNRURAL.SelectedIndex
            TbConfiguracaoExportacao!X_WEBSERVICE_CONTA_CONTABIL_DETALHAMENTO = cmb_WebService_ContaContabil_Detalhamento.SelectedIndex
            TbConfiguracaoExportacao!X_CONTABILIZAR_DESCONTO_FINANCEIRO_NF_FATURAMENTO = cmb_Integrar_Desconto_Financeiro_Faturamento.SelectedIndex
            TbConfiguracaoExportacao!X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL = cmb_CentroCustoPlanoContasGerencial.SelectedIndex
            TbConfiguracaoExportacao!X_VALIDAR_PERIODO_TRIBUTARIO = cmbValidarPeriodoTributario.SelectedIndex
            TbConfiguracaoExportacao!X_INTEGRAR_DESDOBRAMENTO_CUSTO_CONFORME_VL_LANCAMENTO_CONTABIL = cmbIntegrarDesdobramentoConformeVLContabil.SelectedIndex

            If Not String.IsNullOrWhiteSpace(txt_SubGrupo_Nao_Mostra_Inventario.Text) Then
                ' Text that is only whitespace counts as empty, so the column stays NULL instead
                ' of holding blanks.
                TbConfiguracaoExportacao!DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO = txt_SubGrupo_Nao_Mostra_Inventario.Text
            Else
                ' DBNull.Value is assigned directly because ADODB fields take database NULL, not
                ' Nothing.
                TbConfiguracaoExportacao!DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO = DBNull.Value
            End If

            TbConfiguracaoExportacao!CD_MOVIMENTO_APRESENTACAO_INVENTARIO = cmb_MotivoApresentacaoInventario.SelectedIndex
            TbConfiguracaoExportacao!X_INTEGRAR_PRODUTO_REFERENCIA = cmbIntegrarProdutoPorReferencia.SelectedIndex

            '-----------------------------------------------------------------------------------
            TbConfiguracaoExportacao.Update()
            '-----------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            '-----------------------------------------------------------------------------------

            If Comando = 0 Then
                ' Mode 4 disables editing and records the snapshot or history for this save before
                ' Localizar refreshes the screen.
                Call Controla_Botoes(4)
            End If

            ' Reloading after Update makes the screen show what was actually stored, including
            ' values read back from the row.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (State 1) and positioned
            ' on a record. Otherwise CancelUpdate could itself throw inside the handler.
            If TbConfiguracaoExportacao.State = 1 AndAlso Not TbConfiguracaoExportacao.BOF AndAlso Not TbConfiguracaoExportacao.EOF Then TbConfiguracaoExportacao.CancelUpdate()

            ' Update errors from the database arrive here as well, so a failed save leaves the
            ' form in edit mode with the user's values still on screen.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
