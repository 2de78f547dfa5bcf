' Saves the tax configuration edited on this form into TBL_IMPOSTOS through an ADODB recordset.
' Gravar flags missing required fields on the shared error provider and refuses a second
' configuration for the same company. It then either appends a new row or overwrites the row the
' recordset is on, copying every value from the form controls. After saving it takes the generated
' key for new rows, sets Codigo_Pesquisado and calls Localizar, while any exception cancels the
' pending edit and is passed to Trata_Erros.
Imports ADODB

Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Gravar does nothing while the save button is disabled, so callers need not check
            ' that state first.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Sending TAB moves focus off the control being edited, so its leave and validation
            ' handlers can run before the values are read.
            SendKeys.Send("{TAB}")

            Dim Codigo As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the slower work starts.
            Application.DoEvents()

            ' None of these checks exits early, so every invalid field gets its error icon before
            ' the combined check below.
            If Trim(txt_Empresa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtInicio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Início é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEncerramento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEncerramento, "A Data de Encerramento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If any control on the form still carries an error, the user is warned, focus goes to
            ' a flagged control and nothing is saved.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The company text is concatenated into the SQL criterion, so the duplicate check runs
            ' only when it is numeric.
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
                Application.DoEvents()

                Codigo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ID", "TBL_IMPOSTOS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")

                ' Example: editing record 5 of company 3 returns "5", which matches txt_Codigo, so
                ' it proceeds; a new entry with txt_Codigo empty while record 5 exists is
                ' rejected.
                If Codigo <> Trim(txt_Codigo.Text) And Trim(Codigo) <> "" Then
                    MsgBox("Já Existe uma Tabela de Impostos Configurada para a Empresa Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbImpostos
                Dim Mensagem As String = ""

                ' A closed recordset is opened on company 0 only to get an updatable cursor over
                ' the table's columns for AddNew and Update.
                If (.State = ObjectStateEnum.adStateClosed) Then
                    Mensagem = "SELECT * FROM DBO.TBL_IMPOSTOS WHERE (CD_EMPRESA = 0)"
                    .Open(Mensagem, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Mensagem = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new record; otherwise the assignments overwrite
                ' the recordset's current row, so it must already sit on the record being edited.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                ' CDbl throws on empty or non-numeric text, which lands in the Catch and cancels
                ' the pending edit.
                .Fields("AL_FUNRURAL").Value = CDbl(txt_Funrural.Text)
                .Fields("PR_PIS_LUCRO_REAL").Value = CDbl(txt_Pis_Lucro_Real.Text)
                .Fields("PR_PIS_PRESUMIDO").Value = CDbl(txt_Pis_Lucro_Presumido.Text)
                .Fields("PR_PIS_REC").Value = CDbl(txt_Pis_Recuperar.Text)
                .Fields("PR_PIS_SERVICO").Value = CDbl(txt_Pis_Servico.Text)
                .Fields("PR_COFINS_LUCRO_REAL").Value = CDbl(txt_Cofins_Lucro_Real.Text)
                .Fields("PR_COFINS_PRESUMIDO").Value = CDbl(txt_Cofins_Lucro_Presumido.Text)
                .Fields("PR_COFINS_REC").Value = CDbl(txt_Cofins_Recuperar.Text)
                .Fields("PR_COFINS_SERVICO").Value = CDbl(txt_Cofins_Servico.Text)
                .Fields("PR_INSS_SERVICO").Value = CDbl(txt_INSS_Servico.Text)
                .Fields("PR_IRRF_SERVICO").Value = CDbl(txt_IRRF_Servico.Text)
                .Fields("PR_CSSL_SERVICO").Value = CDbl(txt_CSSL_Servico.Text)
                .Fields("VL_MINIMO_RETENCAO").Value = CDbl(txt_Vl_Minimo_Ret_Servicos.Text)
                .Fields("VL_MINIMO_RETENCAO_INSS").Value = CDbl(txt_VlMinimo_Retencao_INSS.Text)
                .Fields("VL_MINIMO_RETENCAO_IRRF").Value = CDbl(txt_VlMinimo_Retencao_IRRF.Text)
                .Fields("VL_MINIMO_RETENCAO_ISS").Value = CDbl(txt_VlMinimo_Retencao_ISS.Text)
                .Fields("AL_FUNRURAL_PJ").Value = CDbl(txt_Funrural_PJ.Text)
                .Fields("PR_CREDITO_SIMPLES_NACIONAL").Value = CDbl(txt_PrCredito_Simples_Nacional.Text)
                .Fields("PR_CREDITO_SIMPLES_NACIONAL_INDUSTRIA").Value = CDbl(txt_PrCredito_Simples_Nacional_Industria.Text)
                .Fields("PR_CREDITO_SIMPLES_NACIONAL_TRANSPORTE").Value = CDbl(txt_PrCredito_Simples_Nacional_Transporte.Text)
                .Fields("PR_II").Value = CDbl(txt_II.Text)
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' The taxation code is stored 1-based (index 0 becomes 1), while the other combo
                ' indexes below are stored unchanged.
                .Fields("CD_TRIBUTACAO").Value = cmb_Tributacao.SelectedIndex + 1
                .Fields("X_ATIVA").Value = cmb_Ativa.SelectedIndex
                .Fields("NR_BASE_CREDITO_SIMPLES_NACIONAL").Value = cmb_Base_Simples_Nacional.SelectedIndex
                .Fields("X_REGRA_PIS_COFINS_CSLL_CUMULATIVA").Value = cmb_Regra_Retencao_Pis_Cofins_Csll.SelectedIndex
                .Fields("NR_PERIODO_CUMULATIVO_RETENCAO").Value = cbxPeriodoComulativoRetencoes.SelectedIndex
                .Fields("X_REGRA_IRRF_CUMULATIVA").Value = cmb_Regra_Retencao_Irrf.SelectedIndex
                .Fields("PR_PRE_EMPREGO").Value = CDbl(txt_PreEmprego.Text)
                .Fields("PR_ROYALTIE").Value = CDbl(txt_PrRoyaltie.Text)
                .Fields("PR_PIS_RETENCAO").Value = CDbl(txt_Pis_Retencoes.Text)
                .Fields("PR_COFINS_RETENCAO").Value = CDbl(txt_Cofins_Retencoes.Text)
                .Fields("DT_INICIO").Value = txt_DtInicio.Text
                .Fields("DT_FIM").Value = txt_DtEncerramento.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("VL_MINIMO_RETENCAO_PIS_COFINS_CSLL").Value = CDbl(txt_VlrMinimoRetencoesPISCOFINSCSLL.Text)
                .Fields("AL_SENAR").Value = CDbl(txtSenar.Text)
                .Fields("PR_IRRF_NOTA_FISCAL").Value = CDec(txtIRRFProduto.Text)
                .Update()

                ' The shared flag is kept in step with the saved rule, set only when the second
                ' option (index 1) is chosen.
                If cmb_Regra_Retencao_Pis_Cofins_Csll.SelectedIndex = 1 Then
                    X_Regra_Pis_Cofins_CSLL = True
                Else
                    X_Regra_Pis_Cofins_CSLL = False
                End If

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For new rows the database-generated identity is fetched after Update and shown as
            ' the record's code.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_IMPOSTOS")
            End If

            ' Codigo_Pesquisado takes the saved key before Localizar runs.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending AddNew or field changes are discarded only when the recordset is open, so it
            ' is not left mid-edit for the next save.
            If TbImpostos.State <> ObjectStateEnum.adStateClosed Then TbImpostos.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
