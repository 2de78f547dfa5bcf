' Loads one tax-settings record into the form and resets the form for a new entry. Localizar reads
' the shared key Codigo_Pesquisado and opens the TbImpostos recordset on that key. It copies each
' column that holds a valid number, date or non-null text into its control, then sets the key back
' to 0. Novo can offer to save pending edits through Gravar, can close the recordset, and then
' calls Type_Cast and Controla_Botoes(1). Both methods report progress in the main form's status
' bar and pass exceptions to Trata_Erros.
Imports ADODB

Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()
        Try
            ' A key of 0 means no record is selected, so the method returns before the form or the
            ' recordset is touched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbImpostos
                Dim vg_Sql As String = ""
                ' A State of 1 means the recordset is open, and ADO raises an error when an open
                ' recordset is opened again, so it is closed first.
                If .State = 1 Then .Close()
                ' The key is joined into the WHERE clause as a number, so a key of 57 gives "...
                ' WHERE (CD_ID = 57)".
                vg_Sql = "SELECT * FROM DBO.SEL_IMPOSTOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(vg_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The key is reset right after the query, so a later call exits at the first check
                ' unless a new key has been set.
                Codigo_Pesquisado = 0
                vg_Sql = String.Empty
                ' IsNumeric is False for DBNull, so a null column leaves the control's current
                ' text as it is. If no row matched, reading a field at EOF raises an ADO error,
                ' which goes to the Catch block.
                If IsNumeric(.Fields("CD_ID").Value) Then txt_Codigo.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("AL_FUNRURAL").Value) Then txt_Funrural.Text = .Fields("AL_FUNRURAL").Value
                If IsNumeric(.Fields("PR_PIS_LUCRO_REAL").Value) Then txt_Pis_Lucro_Real.Text = .Fields("PR_PIS_LUCRO_REAL").Value
                If IsNumeric(.Fields("PR_PIS_PRESUMIDO").Value) Then txt_Pis_Lucro_Presumido.Text = .Fields("PR_PIS_PRESUMIDO").Value
                If IsNumeric(.Fields("PR_PIS_REC").Value) Then txt_Pis_Recuperar.Text = .Fields("PR_PIS_REC").Value
                If IsNumeric(.Fields("PR_PIS_SERVICO").Value) Then txt_Pis_Servico.Text = .Fields("PR_PIS_SERVICO").Value
                If IsNumeric(.Fields("PR_COFINS_LUCRO_REAL").Value) Then txt_Cofins_Lucro_Real.Text = .Fields("PR_COFINS_LUCRO_REAL").Value
                If IsNumeric(.Fields("PR_COFINS_PRESUMIDO").Value) Then txt_Cofins_Lucro_Presumido.Text = .Fields("PR_COFINS_PRESUMIDO").Value
                If IsNumeric(.Fields("PR_COFINS_REC").Value) Then txt_Cofins_Recuperar.Text = .Fields("PR_COFINS_REC").Value
                If IsNumeric(.Fields("PR_COFINS_SERVICO").Value) Then txt_Cofins_Servico.Text = .Fields("PR_COFINS_SERVICO").Value

                If IsNumeric(.Fields("PR_INSS_SERVICO").Value) Then txt_INSS_Servico.Text = .Fields("PR_INSS_SERVICO").Value
                If IsNumeric(.Fields("PR_IRRF_SERVICO").Value) Then txt_IRRF_Servico.Text = .Fields("PR_IRRF_SERVICO").Value
                If IsNumeric(.Fields("PR_CSSL_SERVICO").Value) Then txt_CSSL_Servico.Text = .Fields("PR_CSSL_SERVICO").Value

                If IsNumeric(.Fields("VL_MINIMO_RETENCAO").Value) Then txt_Vl_Minimo_Ret_Servicos.Text = .Fields("VL_MINIMO_RETENCAO").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_INSS").Value) Then txt_VlMinimo_Retencao_INSS.Text = .Fields("VL_MINIMO_RETENCAO_INSS").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_IRRF").Value) Then txt_VlMinimo_Retencao_IRRF.Text = .Fields("VL_MINIMO_RETENCAO_IRRF").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_ISS").Value) Then txt_VlMinimo_Retencao_ISS.Text = .Fields("VL_MINIMO_RETENCAO_ISS").Value

                If IsNumeric(.Fields("AL_FUNRURAL_PJ").Value) Then txt_Funrural_PJ.Text = .Fields("AL_FUNRURAL_PJ").Value

                If IsNumeric(.Fields("PR_II").Value) Then txt_II.Text = .Fields("PR_II").Value

                If IsNumeric(.Fields("PR_PRE_EMPREGO").Value) Then txt_PreEmprego.Text = .Fields("PR_PRE_EMPREGO").Value
                If IsNumeric(.Fields("PR_ROYALTIE").Value) Then txt_PrRoyaltie.Text = .Fields("PR_ROYALTIE").Value
                If IsNumeric(.Fields("PR_CREDITO_SIMPLES_NACIONAL").Value) Then txt_PrCredito_Simples_Nacional.Text = .Fields("PR_CREDITO_SIMPLES_NACIONAL").Value
                If IsNumeric(.Fields("PR_CREDITO_SIMPLES_NACIONAL_INDUSTRIA").Value) Then txt_PrCredito_Simples_Nacional_Industria.Text = .Fields("PR_CREDITO_SIMPLES_NACIONAL_INDUSTRIA").Value
                If IsNumeric(.Fields("PR_CREDITO_SIMPLES_NACIONAL_TRANSPORTE").Value) Then txt_PrCredito_Simples_Nacional_Transporte.Text = .Fields("PR_CREDITO_SIMPLES_NACIONAL_TRANSPORTE").Value
                If IsNumeric(.Fields("PR_PIS_RETENCAO").Value) Then txt_Pis_Retencoes.Text = .Fields("PR_PIS_RETENCAO").Value
                If IsNumeric(.Fields("PR_COFINS_RETENCAO").Value) Then txt_Cofins_Retencoes.Text = .Fields("PR_COFINS_RETENCAO").Value
                ' Text columns are checked only with IsDBNull, because any non-null string is a
                ' valid value.
                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsNumeric(.Fields("AL_SENAR").Value) Then txtSenar.Text = .Fields("AL_SENAR").Value
                ' Date columns are copied only when IsDate accepts the value, so null or invalid
                ' dates leave the text box unchanged.
                If IsDate(.Fields("DT_INICIO").Value) Then txt_DtInicio.Text = .Fields("DT_INICIO").Value
                If IsDate(.Fields("DT_FIM").Value) Then txt_DtEncerramento.Text = .Fields("DT_FIM").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' CD_TRIBUTACAO starts at 1 while combo indexes start at 0, so code 1 selects
                ' index 0. This line has no null check, so a null value raises an error that the
                ' Catch block handles.
                cmb_Tributacao.SelectedIndex = .Fields("CD_TRIBUTACAO").Value - 1

                ' These columns are used directly as zero-based indexes, so X_ATIVA = 0 selects
                ' the first item. Convert.ToInt32 throws on DBNull, which ends the load in the
                ' Catch block.
                cmb_Ativa.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVA").Value)
                cmb_Base_Simples_Nacional.SelectedIndex = Convert.ToInt32(.Fields("NR_BASE_CREDITO_SIMPLES_NACIONAL").Value)
                cmb_Regra_Retencao_Pis_Cofins_Csll.SelectedIndex = Convert.ToInt32(.Fields("X_REGRA_PIS_COFINS_CSLL_CUMULATIVA").Value)
                cmb_Regra_Retencao_Irrf.SelectedIndex = Convert.ToInt32(.Fields("X_REGRA_IRRF_CUMULATIVA").Value)
                ' This line reads the same recordset by name instead of through the With block,
                ' and it also has no null check.
                cbxPeriodoComulativoRetencoes.SelectedIndex = TbImpostos.Fields("NR_PERIODO_CUMULATIVO_RETENCAO").Value

                If IsNumeric(.Fields("PR_IRRF_NOTA_FISCAL").Value) Then txtIRRFProduto.Text = .Fields("PR_IRRF_NOTA_FISCAL").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_PIS_COFINS_CSLL").Value) Then txt_VlrMinimoRetencoesPISCOFINSCSLL.Text = .Fields("VL_MINIMO_RETENCAO_PIS_COFINS_CSLL").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Login and company names are display-only labels, filled only when the column is
                ' not null.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
            End With

            '*********** Protege o Conteudo Atual do Campo na Memória.
            If Me.ActiveControl Is Nothing = False Then txt_DescCampo = Me.ActiveControl.Text

            ' Mode 4 is used after a record is loaded, while Novo uses mode 1.
            Controla_Botoes(4)

            '*********** Fim...
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The message includes the current method's name, taken by reflection, so the error
            ' report shows whether Localizar or Novo failed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' --------------------------------------------------------------------------------------------
    ' INICIALIZA NOVO REGISTRO.
    ' --------------------------------------------------------------------------------------------
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()


            '*********** Oferece a Oportunidade de Salvar o Registro Atual.
            If Comando = 0 Then
                ' Comando 0 is the path that checks the buttons. If btn_Novo is disabled, the
                ' method returns with the status text still showing "Aguarde...".
                If btn_Novo.Enabled = False Then Exit Sub
                ' The save prompt appears only while btn_Editar is disabled. Answering Yes calls
                ' Gravar(0) before the fields are reset.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Only Comando 2 closes the recordset. Any value other than 0 or 2 skips both blocks
            ' and only resets the form.
            If Comando = 2 Then
                With TbImpostos
                    If .State = 1 Then .Close()
                End With
            End If

            ' This runs on every path that was not stopped by the check above, so the form is
            ' reset and set to button mode 1 whether or not the user saved.
            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
