' Loads one PDV printer configuration record into this form's controls. The record's key comes
' from the shared Variaveis.Codigo_Pesquisado, and the row is read from the SEL_PDV_IMPRESSORAS
' view through the TbStatus recordset. The first pass copies codes, text, dates and flag columns
' into text boxes and combo boxes. A second pass fills the description labels for related records.
' While it runs, the main form's status bar shows progress, and at the end the button state is
' set. Any exception is routed to Trata_Erros, tagged with the method name and form name.
Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()
        Try

            ' A zero code means nothing has been chosen, so the method leaves the form and the
            ' status bar untouched. Because the code is reset to zero after a successful open,
            ' calling this twice in a row loads the record only once.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before any control receives a record value, so whatever it does to
            ' the form happens first and is not applied to the loaded data.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status bar repaint before the query blocks the UI thread; without it the
            ' waiting message may never appear.
            Application.DoEvents()
            Loading_Inicia(False)

            With TbStatus
                Dim StrComandoSelect As String = ""
                ' A value of 1 is adStateOpen. ADO raises an error when Open is called on a
                ' recordset that is already open, so the previous result is closed first.
                If .State = 1 Then .Close()

                ' The numeric key is concatenated straight into the filter. For example, code 7
                ' gives WHERE (CD_IMPRESSORA = 7).
                StrComandoSelect = "SELECT * FROM DBO.SEL_PDV_IMPRESSORAS WHERE (CD_IMPRESSORA = " & Variaveis.Codigo_Pesquisado & ")"
                ' The method does not check for an empty result. If no row matches, the first
                ' Fields read below fails on EOF and the Catch block reports it.
                .Open(StrComandoSelect, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The shared code is consumed only after Open succeeds. If the query throws, the
                ' key stays set.
                Variaveis.Codigo_Pesquisado = 0
                StrComandoSelect = String.Empty

                ' The IsNumeric guards skip Null columns. A skipped control keeps whatever text it
                ' already had, because this method never clears controls before filling them.
                If IsNumeric(.Fields("CD_IMPRESSORA").Value) Then lbl_Cod.Text = .Fields("CD_IMPRESSORA").Value
                If IsNumeric(.Fields("CD_IMPRESSORA").Value) Then txt_Codigo.Text = .Fields("CD_IMPRESSORA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_FORNECEDOR").Value) Then txt_Fornecedor.Text = .Fields("CD_FORNECEDOR").Value
                If IsNumeric(.Fields("CD_MODELO").Value) Then txt_Marca.Text = .Fields("CD_MODELO").Value
                If IsNumeric(.Fields("VL_AQUISICAO").Value) Then txt_VlTitulo.Text = .Fields("VL_AQUISICAO").Value
                If IsNumeric(.Fields("VL_SOLICITAR_CPF_CONSUMIDOR").Value) Then txt_VlSolicitar_CPF.Text = .Fields("VL_SOLICITAR_CPF_CONSUMIDOR").Value
                If IsNumeric(.Fields("NR_CAIXA").Value) Then txt_NrCaixa.Text = .Fields("NR_CAIXA").Value

                If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then txt_Conta_Corrente_PDV.Text = .Fields("CD_CONTA_CORRENTE").Value

                If IsNumeric(.Fields("CD_HISTORICO").Value) Then txt_Historico_PDV.Text = .Fields("CD_HISTORICO").Value

                If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) Then txt_Conta_Contabil_PDV.Text = .Fields("CD_CONTA_CONTABIL").Value

                If IsNumeric(.Fields("CD_CONTA_CONTABIL_SUPRIMENTO").Value) Then txt_Conta_Contabil_Suprimento_PDV.Text = .Fields("CD_CONTA_CONTABIL_SUPRIMENTO").Value

                If IsNumeric(.Fields("CD_HISTORICO_SANGRIA").Value) Then txt_Historico_Sangria_PDV.Text = .Fields("CD_HISTORICO_SANGRIA").Value

                If IsNumeric(.Fields("CD_CONTA_CONTABIL_SANGRIA").Value) Then txt_Conta_Contabil_Sangria_PDV.Text = .Fields("CD_CONTA_CONTABIL_SANGRIA").Value

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_SANGRIA").Value) Then txt_Conta_Corrente_Sangria_PDV.Text = .Fields("CD_CONTA_CORRENTE_SANGRIA").Value

                If IsNumeric(.Fields("CD_LOTE").Value) Then txt_Lote.Text = .Fields("CD_LOTE").Value

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_TEF").Value) Then txt_Conta_Corrente_Adiantamento_TEF.Text = .Fields("CD_CONTA_CORRENTE_TEF").Value

                If IsNumeric(.Fields("CD_SERIE_NFCE").Value) Then txt_Serie_Padrao_NF.Text = .Fields("CD_SERIE_NFCE").Value
                If IsNumeric(.Fields("CD_SERIE_SAT_CFE").Value) Then txt_Serie_Padrao_SAT.Text = .Fields("CD_SERIE_SAT_CFE").Value
                If IsNumeric(.Fields("CD_HISTORICO_TEF_RECEBIMENTO").Value) Then txt_Historico_Recebimento_TEF.Text = .Fields("CD_HISTORICO_TEF_RECEBIMENTO").Value

                If IsNumeric(.Fields("CD_CONTA_CORRENTE_SUPRIMENTO").Value) Then txt_Conta_Corrente_Suprimento_PDV.Text = .Fields("CD_CONTA_CORRENTE_SUPRIMENTO").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL_TEF_RECEBIMENTO").Value) Then txt_Conta_CTB_Recebimento_TEF.Text = .Fields("CD_CONTA_CONTABIL_TEF_RECEBIMENTO").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE_TEF_RECEBIMENTO").Value) Then txt_Conta_Corrente_Recebimento_TEF.Text = .Fields("CD_CONTA_CORRENTE_TEF_RECEBIMENTO").Value

                If IsNumeric(.Fields("VL_SALDO_VENDA_DIA").Value) Then txt_VlSolicitar_Sangria.Text = .Fields("VL_SALDO_VENDA_DIA").Value

                ' A true flag selects item 1 and a false flag selects item 0, so the combo's items
                ' must stay in that order.
                If TbStatus.Fields("X_ATIVO").Value Then
                    cmbAtivo.SelectedIndex = 1
                Else
                    cmbAtivo.SelectedIndex = 0
                End If

                ' Text columns are guarded with IsDBNull rather than IsNumeric, so any non-null
                ' string is copied, including an empty one.
                If Not IsDBNull(.Fields("DS_IMPRESSORA").Value) Then txt_Impressora.Text = .Fields("DS_IMPRESSORA").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("NR_SERIE").Value) Then txt_NrSerie.Text = .Fields("NR_SERIE").Value
                If Not IsDBNull(.Fields("DS_MODELO_ECF").Value) Then txt_Modelo.Text = .Fields("DS_MODELO_ECF").Value
                If Not IsDBNull(.Fields("DS_TIPO_ECF").Value) Then txt_Tipo.Text = .Fields("DS_TIPO_ECF").Value
                If Not IsDBNull(.Fields("DS_LOCAL").Value) Then txt_Local.Text = .Fields("DS_LOCAL").Value
                If Not IsDBNull(.Fields("DS_CODIGO_NACIONAL_ECF").Value) Then txtCodigoNacionalECF.Text = TbStatus.Fields("DS_CODIGO_NACIONAL_ECF").Value
                If Not IsDBNull(.Fields("DS_TEXTO_PROMOCIONAL").Value) Then txt_Mensagem_DPV.Text = .Fields("DS_TEXTO_PROMOCIONAL").Value

                ' The combo's first item stands for two decimal places. A stored 2 selects index 0
                ' and a stored 3 selects index 1. A stored 1 gives -1, which clears the selection,
                ' and anything lower throws and is caught below.
                cmbCasasDecimaisQuantidade.SelectedIndex = .Fields("NR_CASAS_DECIMAIS_QUANTIDADE").Value - 2
                ' The stored value is used directly as the index, so item positions must match the
                ' stored numbers.
                cmbIndicadorArredondamentoTruncamento.SelectedIndex = .Fields("NR_ARREDONDAR_TRUNCAR").Value
                ' Convert.ToInt32 turns a bit column into 0 or 1, so item 0 means false and item 1
                ' means true for each combo below. A Null column throws InvalidCastException,
                ' which ends the load in the Catch block.
                cmb_Mostrar_Limite_Credito.SelectedIndex = Convert.ToInt32(.Fields("X_MOSTRA_LIMITE_CREDITO").Value)
                cmb_CPF_Abertura_Cupom.SelectedIndex = Convert.ToInt32(.Fields("X_SOLICITA_CPF_ABERTURA_CUPOM").Value)
                cmb_CPF_Fechamento_Cupom.SelectedIndex = Convert.ToInt32(.Fields("X_SOLICITA_CPF_FECHAMENTO_CUPOM").Value)
                cmb_CPFCNPJ_Tela_Pin_Pad.SelectedIndex = Convert.ToInt32(.Fields("X_SOLICITA_CPFCNPJ_PIN_PAD").Value)
                cmb_Contabilizar_Sangria.SelectedIndex = Convert.ToInt32(.Fields("X_CONTABILIZA_SANGRIA").Value)
                cmb_Contabilizar_Suprimento.SelectedIndex = Convert.ToInt32(.Fields("X_CONTABILIZA_SUPRIMENTO").Value)
                cmb_Padrao_ICMS.SelectedIndex = Convert.ToInt32(.Fields("X_PADRAO_CALCULO_ICMS").Value)
                cmb_Utiliza_Produto_Promocao_Balanca.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_PRODUTO_EM_PROMOCAO_NA_BALANCA").Value)
                cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.SelectedIndex = Convert.ToInt32(.Fields("X_NFCE").Value)
                cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.SelectedIndex = Convert.ToInt32(.Fields("X_SAT_CFE").Value)

                ' This is called after the quantity combo is set and before the unit-price combo.
                ' The unit-price index below therefore applies to whatever item list this call
                ' leaves in place.
                Call PreencherOpcoesCasasDecimais()

                ' Uses the same minus-two mapping as the quantity decimals: a stored 4 selects
                ' index 2.
                cmbCasasDecimaisValorUnitario.SelectedIndex = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value - 2
                cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.SelectedIndex = Convert.ToInt32(.Fields("X_EMITIR_RELATORIO_SUPRIMENTO_FUNDO_DE_CAIXA").Value)
                cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.SelectedIndex = Convert.ToInt32(.Fields("X_EMITIR_RELATORIO_SANGRIA_FUNDO_DE_CAIXA").Value)
                cmb_Emitir_Relatorio_Retirada_de_Caixa.SelectedIndex = Convert.ToInt32(.Fields("X_EMITIR_RELATORIO_RETIRADA_DE_CAIXA").Value)

                ' Assigning Text selects the matching item by its caption. When the column is
                ' Null, the first item is chosen instead.
                If Not IsDBNull(.Fields("DS_TECLA_ATALHO_PESQUISA_PRODUTO").Value) Then
                    cmb_Tecla_Atalho_PesqProduto.Text = .Fields("DS_TECLA_ATALHO_PESQUISA_PRODUTO").Value
                Else
                    cmb_Tecla_Atalho_PesqProduto.SelectedIndex = 0
                End If

                If Not IsDBNull(.Fields("CD_HISTORICO_TEF_ADIANTAMENTO").Value) Then txt_Historico_Adiantamento_TEF.Text = .Fields("CD_HISTORICO_TEF_ADIANTAMENTO").Value
                If Not IsDBNull(.Fields("CD_HISTORICO_TEF_ADIANTAMENTO").Value) Then lbl_Historico_Adiantamento_TEF.Text = .Fields("DS_HISTORICO_ADIANTAMENTO").Value

                ' IsDate skips Null or invalid dates. A valid date is converted to text using the
                ' current culture's default format.
                If IsDate(.Fields("DT_AQUISICAO").Value) Then txt_DtAquisicao.Text = .Fields("DT_AQUISICAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                cmb_TOTALDIAACRESCIMOSISSQN.SelectedIndex = Convert.ToInt32(.Fields("X_TOTALDIAACRESCIMOSISSQN").Value)

                ' Product search codes 1 to 4 map to indexes 0 to 3. Any other value falls back to
                ' index 0.
                Select Case .Fields("CD_PESQUISA_PRODUTO").Value
                    Case "1"
                        cmb_Pesquisa_Produto.SelectedIndex = 0
                    Case "2"
                        cmb_Pesquisa_Produto.SelectedIndex = 1
                    Case "3"
                        cmb_Pesquisa_Produto.SelectedIndex = 2
                    Case "4"
                        cmb_Pesquisa_Produto.SelectedIndex = 3
                    Case Else
                        cmb_Pesquisa_Produto.SelectedIndex = 0
                End Select

                ' Second phase: the status text changes before the description labels are filled,
                ' and DoEvents lets it repaint.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Each label shows the description for the code filled above. As with the codes, a
                ' Null column leaves the label's earlier text in place.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_FORNECEDOR").Value) Then lbl_Fornecedor.Text = .Fields("DS_FORNECEDOR").Value
                If Not IsDBNull(.Fields("DS_MODELO").Value) Then lbl_Marca.Text = .Fields("DS_MODELO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) Then lbl_Conta_Corrente_PDV.Text = .Fields("DS_CONTA_CORRENTE").Value

                If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then lbl_Historico_PDV.Text = .Fields("DS_HISTORICO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL").Value) Then lbl_Conta_Contabil_PDV.Text = .Fields("DS_CONTA_CONTABIL").Value

                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_SUPRIMENTO").Value) Then lbl_Conta_Contabil_Suprimento_PDV.Text = .Fields("DS_CONTA_CONTABIL_SUPRIMENTO").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_SANGRIA").Value) Then lbl_Historico_Sangria_PDV.Text = .Fields("DS_HISTORICO_SANGRIA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_SANGRIA").Value) Then lbl_Conta_Contabil_Sangria_PDV.Text = .Fields("DS_CONTA_CONTABIL_SANGRIA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_SANGRIA").Value) Then lbl_Conta_Corrente_Sangria_PDV.Text = .Fields("DS_CONTA_CORRENTE_SANGRIA").Value

                If Not IsDBNull(.Fields("DS_LOTE").Value) Then lbl_Lote.Text = .Fields("DS_LOTE").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_TEF").Value) Then lbl_Conta_Corrente_Adiantamento_TEF.Text = .Fields("DS_CONTA_CORRENTE_TEF").Value

                If Not IsDBNull(.Fields("DS_SERIE_NFCE").Value) Then lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE_NFCE").Value
                If Not IsDBNull(.Fields("DS_SERIE_SAT_CFE").Value) Then lbl_Serie_Padrao_SAT.Text = .Fields("DS_SERIE_SAT_CFE").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_TEF_RECEBIMENTO").Value) Then lbl_Historico_Recebimento_TEF.Text = .Fields("DS_HISTORICO_TEF_RECEBIMENTO").Value

                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_SUPRIMENTO").Value) Then lbl_Conta_Corrente_Suprimento_PDV.Text = .Fields("DS_CONTA_CORRENTE_SUPRIMENTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_TEF_RECEBIMENTO").Value) Then lbl_Conta_CTB_Recebimento_TEF.Text = .Fields("DS_CONTA_CONTABIL_TEF_RECEBIMENTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_TEF_RECEBIMENTO").Value) Then lbl_Conta_Corrente_Recebimento_TEF.Text = .Fields("DS_CONTA_CORRENTE_TEF_RECEBIMENTO").Value

                If Not IsDBNull(.Fields("DS_VERSAO_SOFTWARE_BASICO_ECF").Value) Then txtVersaoSoftwareImpressora.Text = .Fields("DS_VERSAO_SOFTWARE_BASICO_ECF").Value
                If Not IsDBNull(.Fields("DT_VERSAO_SOFTWARE_BASICO_ECF").Value) Then txtDataVersaoSoftwareImpressora.Text = .Fields("DT_VERSAO_SOFTWARE_BASICO_ECF").Value
                ' The hour is formatted as 24-hour HH:mm:ss, so a value of 14:05:09 stays 14:05:09
                ' instead of using a 12-hour clock.
                If Not IsDBNull(.Fields("HR_VERSAO_SOFTWARE_BASICO_ECF").Value) Then txtHoraVersaoSoftwareImpressora.Text = Format(TbStatus.Fields("HR_VERSAO_SOFTWARE_BASICO_ECF").Value, "HH:mm:ss")
            End With

            ' The text is captured after every control is filled, so txt_DescCampo holds the
            ' loaded value of whichever control has focus.
            If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            ' Reached only when every step above succeeded. On an error, the buttons are not
            ' switched and the status bar keeps its last waiting message.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' GetCurrentMethod().Name adds "Localizar" to the message, so the error handler can
            ' tell which routine failed on this form.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
