' Saves the PDV printer shown on this form into TBL_PDV_IMPRESSORAS through the shared ADODB
' recordset TbStatus. Gravar first flags every invalid control with the main form's ErrorProvider
' and stops if any is flagged, then applies the standalone licence limit. Next it inserts or edits
' a row, copying the controls into fields, and writes it with the table trigger switched off.
' After the write it reads back the new key for inserts, records an MD5 for the row and reloads
' the screen through Localizar. On any exception it switches the trigger back on, cancels the
' pending edit on TbStatus and reports through Trata_Erros.
Partial Public Class frm_PDV_Impressoras
    Inherits Form

    ''' <summary>
    ''' Comando is not read inside this method. Whether a row is inserted or updated depends only on
    ''' whether lbl_Cod holds a number.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' Any caller is gated by the button's state, so a save requested while btn_Salvar is
            ' disabled does nothing at all.
            If btn_Salvar.Enabled = False Then Exit Sub

            Dim TbGravar As ADODB.Recordset

            ' Moves focus to the next control before any value is read, so the control being
            ' edited has left focus first.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status bar repaint before the checks run.
            System.Windows.Forms.Application.DoEvents()

            ' None of these checks exits. Each one only attaches an error to its control, so all
            ' failing fields are marked in one pass and the decision is taken below by
            ' Verifica_ErrorProvider.
            If Trim(txt_Impressora.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nome da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NrSerie.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie, "Número de Série da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Modelo.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "Modelo da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Tipo.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Tipo da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Local.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Local, "Local de Funcionamento da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Code fields must pass IsNumeric. Text fields above only need non-blank text after
            ' Trim.
            If IsNumeric(txt_Fornecedor.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Filial.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Marca.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Marca da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_NrCaixa.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrCaixa, "Número do Caixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Conta_Corrente_PDV.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_PDV, "Código da Conta Corrente PDV é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtAquisicao.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtAquisicao, "Data de Aquisição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The value must convert with CDbl. Text that does not convert raises an exception
            ' that goes to the Catch block instead of showing an error icon.
            If CDbl(txt_VlTitulo.Text) <= 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "Valor de Aquisição deve ser Maior que Zero é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' True means at least one control is still marked. The user is warned, focus moves to
            ' a marked control, and the method leaves before touching the database.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The licence flag is compared as the string "True".
            If X_PdvStandalone_Licenca = "True" Then
                ' Counts every row in the table, with an empty filter, and compares it with a
                ' strict greater-than. With a licence of "3", four existing rows block the save
                ' but three do not. The check also runs when an existing row is edited.
                If Busca_Count("TBL_PDV_IMPRESSORAS", "") > CDbl(QtdCaixasStandalone_Licenca) Then
                    MsgBox("A licença atual permite apenas " & QtdCaixasStandalone_Licenca & " Impressoras Standalone!" & vbNewLine & "Favor entrar em contato com Suporte Técnico", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbStatus
                ' State 0 is a closed recordset. It is opened with a CD_IMPRESSORA = 0 filter,
                ' with a dynamic cursor and pessimistic locking, to get an updatable recordset
                ' with the table's columns. If TbStatus is already open it is left as is, and an
                ' edit applies to whatever row it is positioned on.
                If .State = 0 Then
                    Dim TbStatusQuery As String = "SELECT * FROM DBO.TBL_PDV_IMPRESSORAS WHERE (CD_IMPRESSORA = 0)"
                    .Open(TbStatusQuery, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    TbStatusQuery = String.Empty
                End If
            End With

            ' TbGravar and TbStatus refer to the same recordset, so writes through either name
            ' reach the same row.
            TbGravar = TbStatus

            With TbGravar

                ' A non-numeric lbl_Cod marks a new record. Only then is a row appended and
                ' CD_USUARIO set, so an existing row keeps its creator while CD_USUARIOAT always
                ' takes the current user.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_PDV.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_IMPRESSORA").Value = txt_Impressora.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                .Fields("CD_MODELO").Value = txt_Marca.Text
                .Fields("DT_AQUISICAO").Value = txt_DtAquisicao.Text
                .Fields("DS_LOCAL").Value = txt_Local.Text
                .Fields("NR_SERIE").Value = txt_NrSerie.Text
                .Fields("DS_MODELO_ECF").Value = txt_Modelo.Text
                .Fields("DS_TIPO_ECF").Value = txt_Tipo.Text
                .Fields("NR_CAIXA").Value = txt_NrCaixa.Text
                .Fields("VL_AQUISICAO").Value = CDbl(txt_VlTitulo.Text)
                ' The stored count is the combo index plus 2: index 0 stores 2 and index 1 stores
                ' 3. The combos below store their raw SelectedIndex, so their item order is the
                ' stored value.
                .Fields("NR_CASAS_DECIMAIS_QUANTIDADE").Value = cmbCasasDecimaisQuantidade.SelectedIndex + 2
                .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value = cmbCasasDecimaisValorUnitario.SelectedIndex + 2
                .Fields("NR_ARREDONDAR_TRUNCAR").Value = cmbIndicadorArredondamentoTruncamento.SelectedIndex
                .Fields("VL_SOLICITAR_CPF_CONSUMIDOR").Value = CDbl(txt_VlSolicitar_CPF.Text)
                .Fields("X_MOSTRA_LIMITE_CREDITO").Value = cmb_Mostrar_Limite_Credito.SelectedIndex
                .Fields("X_SOLICITA_CPF_ABERTURA_CUPOM").Value = cmb_CPF_Abertura_Cupom.SelectedIndex
                .Fields("X_SOLICITA_CPF_FECHAMENTO_CUPOM").Value = cmb_CPF_Fechamento_Cupom.SelectedIndex
                .Fields("X_SOLICITA_CPFCNPJ_PIN_PAD").Value = cmb_CPFCNPJ_Tela_Pin_Pad.SelectedIndex
                .Fields("X_CONTABILIZA_SANGRIA").Value = cmb_Contabilizar_Sangria.SelectedIndex
                .Fields("X_CONTABILIZA_SUPRIMENTO").Value = cmb_Contabilizar_Suprimento.SelectedIndex
                .Fields("X_PADRAO_CALCULO_ICMS").Value = cmb_Padrao_ICMS.SelectedIndex
                ' Only the first character of the combo text is stored. An item whose text starts
                ' with "D" stores "D".
                .Fields("CD_PESQUISA_PRODUTO").Value = Mid(cmb_Pesquisa_Produto.Text, 1, 1)
                .Fields("DS_TECLA_ATALHO_PESQUISA_PRODUTO").Value = cmb_Tecla_Atalho_PesqProduto.Text
                .Fields("VL_SALDO_VENDA_DIA").Value = CDbl(txt_VlSolicitar_Sangria.Text)
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("X_UTILIZA_PRODUTO_EM_PROMOCAO_NA_BALANCA").Value = cmb_Utiliza_Produto_Promocao_Balanca.SelectedIndex
                .Fields("X_NFCE").Value = cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.SelectedIndex
                .Fields("X_SAT_CFE").Value = cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.SelectedIndex
                .Fields("X_EMITIR_RELATORIO_SUPRIMENTO_FUNDO_DE_CAIXA").Value = cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.SelectedIndex
                .Fields("X_EMITIR_RELATORIO_SANGRIA_FUNDO_DE_CAIXA").Value = cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.SelectedIndex
                .Fields("X_EMITIR_RELATORIO_RETIRADA_DE_CAIXA").Value = cmb_Emitir_Relatorio_Retirada_de_Caixa.SelectedIndex
                TbStatus.Fields("X_ATIVO").Value = cmbAtivo.SelectedIndex

                ' A blank promotional text becomes NULL, while a blank national ECF code below is
                ' stored as the string "0".
                If Trim(txt_Mensagem_DPV.Text) <> "" Then
                    .Fields("DS_TEXTO_PROMOCIONAL").Value = txt_Mensagem_DPV.Text
                Else
                    .Fields("DS_TEXTO_PROMOCIONAL").Value = DBNull.Value
                End If

                If Trim(txtCodigoNacionalECF.Text) <> "" Then
                    .Fields("DS_CODIGO_NACIONAL_ECF").Value = txtCodigoNacionalECF.Text
                Else
                    .Fields("DS_CODIGO_NACIONAL_ECF").Value = "0"
                End If

                ' Each optional code is written when numeric and set to NULL otherwise, so
                ' clearing the box also clears a value saved earlier.
                If IsNumeric(txt_Lote.Text) = True Then
                    .Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico_PDV.Text) = True Then
                    .Fields("CD_HISTORICO").Value = txt_Historico_PDV.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_PDV.Text) = True Then
                    .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil_PDV.Text
                Else
                    .Fields("CD_CONTA_CONTABIL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_Suprimento_PDV.Text) = True Then
                    .Fields("CD_CONTA_CONTABIL_SUPRIMENTO").Value = txt_Conta_Contabil_Suprimento_PDV.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_SUPRIMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico_Sangria_PDV.Text) = True Then
                    .Fields("CD_HISTORICO_SANGRIA").Value = txt_Historico_Sangria_PDV.Text
                Else
                    .Fields("CD_HISTORICO_SANGRIA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_Sangria_PDV.Text) = True Then
                    .Fields("CD_CONTA_CONTABIL_SANGRIA").Value = txt_Conta_Contabil_Sangria_PDV.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_SANGRIA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Corrente_Sangria_PDV.Text) = True Then
                    .Fields("CD_CONTA_CORRENTE_SANGRIA").Value = txt_Conta_Corrente_Sangria_PDV.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_SANGRIA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Corrente_Adiantamento_TEF.Text) = True Then
                    .Fields("CD_CONTA_CORRENTE_TEF").Value = txt_Conta_Corrente_Adiantamento_TEF.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_TEF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_NF.Text) = True Then
                    .Fields("CD_SERIE_NFCE").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_NFCE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_SAT.Text) = True Then
                    .Fields("CD_SERIE_SAT_CFE").Value = txt_Serie_Padrao_SAT.Text
                Else
                    .Fields("CD_SERIE_SAT_CFE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico_Recebimento_TEF.Text) = True Then
                    .Fields("CD_HISTORICO_TEF_RECEBIMENTO").Value = txt_Historico_Recebimento_TEF.Text
                Else
                    .Fields("CD_HISTORICO_TEF_RECEBIMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Corrente_Suprimento_PDV.Text) = True Then
                    .Fields("CD_CONTA_CORRENTE_SUPRIMENTO").Value = txt_Conta_Corrente_Suprimento_PDV.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_SUPRIMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_CTB_Recebimento_TEF.Text) = True Then
                    .Fields("CD_CONTA_CONTABIL_TEF_RECEBIMENTO").Value = txt_Conta_CTB_Recebimento_TEF.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_TEF_RECEBIMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Corrente_Recebimento_TEF.Text) = True Then
                    .Fields("CD_CONTA_CORRENTE_TEF_RECEBIMENTO").Value = txt_Conta_Corrente_Recebimento_TEF.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_TEF_RECEBIMENTO").Value = DBNull.Value
                End If

                ' These version fields are written only when non-empty. An empty box leaves the
                ' stored value unchanged instead of nulling it.
                If txtVersaoSoftwareImpressora.Text <> "" Then .Fields("DS_VERSAO_SOFTWARE_BASICO_ECF").Value = txtVersaoSoftwareImpressora.Text

                If txtDataVersaoSoftwareImpressora.Text <> "" Then .Fields("DT_VERSAO_SOFTWARE_BASICO_ECF").Value = txtDataVersaoSoftwareImpressora.Text

                If txtHoraVersaoSoftwareImpressora.Text <> "" Then
                    ' The time is written only when its text lacks " : " (with spaces). It is
                    ' saved prefixed by today's date, so "10:15:00" becomes "dd/MM/yyyy 10:15:00"
                    ' for the current day.
                    If Not txtHoraVersaoSoftwareImpressora.Text.Contains(" : ") Then
                        .Fields("HR_VERSAO_SOFTWARE_BASICO_ECF").Value = Today.ToString("dd/MM/yyyy") & String.Format(" {0}", txtHoraVersaoSoftwareImpressora.Text)
                    End If
                End If

                .Fields("X_TOTALDIAACRESCIMOSISSQN").Value = cmb_TOTALDIAACRESCIMOSISSQN.SelectedIndex

                If IsNumeric(txt_Historico_Adiantamento_TEF.Text) = True Then
                    .Fields("CD_HISTORICO_TEF_ADIANTAMENTO").Value = txt_Historico_Adiantamento_TEF.Text
                Else
                    .Fields("CD_HISTORICO_TEF_ADIANTAMENTO").Value = DBNull.Value
                End If


                ' The update timestamp is set from Busca_DataHora_Servidor(4) just before the
                ' write.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' The trigger is disabled immediately before Update so this save does not fire it.
                ' In SQL Server this applies to the table as a whole until the ENABLE below or in
                ' the Catch block runs, so no step should be added between these two statements
                ' and the re-enable.
                CnBanco.Execute("ALTER TABLE DBO.TBL_PDV_IMPRESSORAS DISABLE TRIGGER TRG_TBL_PDV_IMPRESSORAS_REGATUALIZAR")
                .Update()
            End With

            ' Drops only the local reference. TbStatus stays open for the next save.
            TbGravar = Nothing

            CnBanco.Execute("ALTER TABLE DBO.TBL_PDV_IMPRESSORAS ENABLE  TRIGGER TRG_TBL_PDV_IMPRESSORAS_REGATUALIZAR")

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Must follow Update. For an insert, the generated key is read back into lbl_Cod, so
            ' the next save edits this row instead of adding another one.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("DBO.TBL_PDV_IMPRESSORAS")

            ' Needs a numeric lbl_Cod for its filter, which is why it runs after the identity is
            ' read.
            Procedures.GravarMD5("CD_IMPRESSORA = " & lbl_Cod.Text, "TBL_PDV_IMPRESSORAS", "")

            ' Codigo_Pesquisado is set to the saved key before Localizar is called to reload the
            ' screen.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A failure while re-enabling is reported here so that CancelUpdate and the error report
            ' still run.
            Try
                CnBanco.Execute("ALTER TABLE DBO.TBL_PDV_IMPRESSORAS ENABLE TRIGGER TRG_TBL_PDV_IMPRESSORAS_REGATUALIZAR")
            Catch exTrigger As Exception
                Procedures.Trata_Erros(exTrigger.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
            ' Discards a pending AddNew or field changes so the shared TbStatus is not left
            ' mid-edit for the next call. It is skipped when the recordset was never opened, for
            ' example when validation threw first.
            If TbStatus.State <> 0 Then TbStatus.CancelUpdate()
            ' The original exception is reported after the trigger attempt, so a trigger failure
            ' does not hide it.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
