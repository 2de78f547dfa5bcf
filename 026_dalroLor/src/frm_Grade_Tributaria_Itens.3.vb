' Maintains one row of the TBL_GRADE_TRIBUTARIA_ITENS table through the shared ADO recordset
' TbValorPautaItens. Gravar checks the required fields, copies the controls into that recordset
' (adding a row when lbl_ID holds no number) and then reloads the row through Localizar. Localizar
' closes and reopens the same recordset on the SEL_GRADE_TRIBUTARIA_ITENS view, filtered by
' Codigo_Pesquisado, and copies the columns back into the controls. Novo can offer to save first,
' then resets the controls, and Carrega_Dados_Cabecalho takes the grid code and name from
' frm_Grade_Tributaria. Callers must set Codigo_Pesquisado before calling Localizar, which sets it
' back to zero.
Partial Public Class frm_Grade_Tributaria_Itens
    Inherits Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving happens only while btn_Salvar is enabled; otherwise nothing is checked or
            ' written.
            If Not btn_Salvar.Enabled Then Return
            ' The TAB is queued and then handled by the DoEvents below, so focus leaves the
            ' current control before the values are checked and read.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Not IsNumeric(txt_UF.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(ed_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' This also stops on errors that other code had already set on the form's controls,
            ' not only the two set just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim SQL As String = ""
            With TbValorPautaItens
                ' An open recordset is still on the row Localizar read, so the assignments below
                ' overwrite that row. A closed one is opened on the table with a CD_GRADE = 0
                ' filter so that AddNew has somewhere to add the row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    SQL = "SELECT * FROM DBO.TBL_GRADE_TRIBUTARIA_ITENS WHERE (CD_GRADE = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If
                ' A non-numeric lbl_ID means the row is new. CD_USUARIO is set only on insert,
                ' while CD_USUARIOAT is set on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_GRADE").Value = ed_Grade.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ESTADO").Value = txt_UF.Text

                .Fields("CD_FILIAL").Value = ed_Filial.Text

                ' CDbl throws on empty or non-numeric text. The Catch then cancels the half-filled
                ' edit, so a value must be present in each of these boxes.
                .Fields("VL_PAUTA").Value = CDbl(txt_VlPauta.Text)
                .Fields("NR_PERCENTUAL_RED_ICMS").Value = CDbl(txt_PrRed_ICMS.Text)
                .Fields("NR_PERCENTUAL_RED_ICMSST").Value = CDbl(txt_PrRed_ICMSST.Text)
                .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CDbl(txt_PrMargem_ST.Text)
                .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL").Value = CDbl(txt_PrMargem_ST_Ajustavel.Text)
                .Fields("NR_PERCENTUAL_ICMS_COMPLEMENTAR").Value = CDbl(txtIcmsComplementar.Text)
                .Fields("AL_ICMS_MARGEM_LUCRO").Value = CDbl(txt_PrICMS_Lucro.Text)
                .Fields("NR_MARGEM_LUCRO").Value = CDbl(txt_NrMargem_Lucro.Text)
                .Fields("AL_ICMS").Value = CDbl(txt_Aliquota_ICMS.Text)
                .Fields("AL_ICMS_SUBST").Value = CDbl(txt_Aliquota_ICMSST.Text)
                .Fields("AL_PIS").Value = CDbl(txt_Aliquota_PIS.Text)
                .Fields("AL_COFINS").Value = CDbl(txt_Aliquota_COFINS.Text)

                ' These optional codes are stored as NULL when the box is empty or not numeric,
                ' and as the text otherwise.
                If IsNumeric(txt_CME_Saidas_FUF.Text) Then .Fields("CD_CME_SAIDA").Value = txt_CME_Saidas_FUF.Text Else .Fields("CD_CME_SAIDA").Value = DBNull.Value
                If IsNumeric(txt_CME_Entradas_FUF.Text) Then .Fields("CD_CME_ENTRADA").Value = txt_CME_Entradas_FUF.Text Else .Fields("CD_CME_ENTRADA").Value = DBNull.Value
                If IsNumeric(txt_CME_Simples_Remessa.Text) Then .Fields("CD_CME_SIMPLES_REMESSA").Value = txt_CME_Simples_Remessa.Text Else .Fields("CD_CME_SIMPLES_REMESSA").Value = DBNull.Value
                If IsNumeric(txt_Classificacao.Text) Then .Fields("CD_CLASSIFICACAO").Value = txt_Classificacao.Text Else .Fields("CD_CLASSIFICACAO").Value = DBNull.Value
                If IsNumeric(txt_TipoDoc.Text) Then .Fields("CD_TIPODOCUMENTO").Value = txt_TipoDoc.Text Else .Fields("CD_TIPODOCUMENTO").Value = DBNull.Value

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBSERVACOES").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBSERVACOES").Value = DBNull.Value
                End If

                ' The combo's position is stored as it is, so the order of the items in cmb_GNRE
                ' decides the stored values. Localizar restores the selection by the same index.
                .Fields("X_GERAR_GNRE_ST").Value = cmb_GNRE.SelectedIndex

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row is re-read by its identity value, and an edited row by its current ID. In
            ' both cases Localizar reopens the recordset on the view, so the form shows the
            ' looked-up descriptions and dates.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_GRADE_TRIBUTARIA_ITENS")
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If

            Carrega_Grid_Itens()

            ' The key mapped to Cd_Novo is sent so that another item can be entered right after
            ' saving.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. CancelUpdate runs only when the recordset is on a record,
            ' and it drops field values that were assigned before the failure.
            If TbValorPautaItens.State = 1 AndAlso Not TbValorPautaItens.BOF AndAlso Not TbValorPautaItens.EOF Then TbValorPautaItens.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()

        Try

            ' Zero means nothing is pending. It is also the value left behind by the reset further
            ' down.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Vetor_Dados_Anterior is cut back to one element only when a different record from
            ' the one shown is about to load.
            If lbl_ID.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)


            With TbValorPautaItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Dim SQL As String = "SELECT * FROM DBO.SEL_GRADE_TRIBUTARIA_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                ' The reopened recordset stays open after this method ends, and Gravar writes
                ' through it.
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Resetting here means a second call made without a new code stops at the zero
                ' check.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' When no row matches, the buttons are switched to mode 4 and the form keeps the
                ' state Type_Cast left it in.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a number or text. Otherwise the control
                ' keeps what it had after Type_Cast.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ESTADO").Value) Then txt_UF.Text = .Fields("CD_ESTADO").Value
                If IsNumeric(.Fields("CD_CME_SAIDA").Value) Then txt_CME_Saidas_FUF.Text = .Fields("CD_CME_SAIDA").Value
                If IsNumeric(.Fields("CD_CME_ENTRADA").Value) Then txt_CME_Entradas_FUF.Text = .Fields("CD_CME_ENTRADA").Value
                If IsNumeric(.Fields("CD_CME_SIMPLES_REMESSA").Value) Then txt_CME_Simples_Remessa.Text = .Fields("CD_CME_SIMPLES_REMESSA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("VL_PAUTA").Value) Then txt_VlPauta.Text = .Fields("VL_PAUTA").Value
                If IsNumeric(.Fields("NR_PERCENTUAL_RED_ICMS").Value) Then txt_PrRed_ICMS.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                If IsNumeric(.Fields("NR_PERCENTUAL_RED_ICMSST").Value) Then txt_PrRed_ICMSST.Text = .Fields("NR_PERCENTUAL_RED_ICMSST").Value
                If IsNumeric(.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then txt_PrMargem_ST.Text = .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                If IsNumeric(.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL").Value) Then txt_PrMargem_ST_Ajustavel.Text = .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL").Value
                If IsNumeric(.Fields("AL_ICMS_MARGEM_LUCRO").Value) Then txt_PrICMS_Lucro.Text = .Fields("AL_ICMS_MARGEM_LUCRO").Value
                If IsNumeric(.Fields("NR_MARGEM_LUCRO").Value) Then txt_NrMargem_Lucro.Text = .Fields("NR_MARGEM_LUCRO").Value
                If IsNumeric(.Fields("AL_ICMS").Value) Then txt_Aliquota_ICMS.Text = .Fields("AL_ICMS").Value
                If IsNumeric(.Fields("AL_PIS").Value) Then txt_Aliquota_PIS.Text = .Fields("AL_PIS").Value
                If IsNumeric(.Fields("AL_COFINS").Value) Then txt_Aliquota_COFINS.Text = .Fields("AL_COFINS").Value
                If IsNumeric(.Fields("AL_ICMS_SUBST").Value) Then txt_Aliquota_ICMSST.Text = .Fields("AL_ICMS_SUBST").Value
                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) Then txt_Classificacao.Text = .Fields("CD_CLASSIFICACAO").Value
                If IsNumeric(.Fields("CD_TIPODOCUMENTO").Value) Then txt_TipoDoc.Text = .Fields("CD_TIPODOCUMENTO").Value
                If IsNumeric(.Fields("NR_PERCENTUAL_ICMS_COMPLEMENTAR").Value) Then txtIcmsComplementar.Text = .Fields("NR_PERCENTUAL_ICMS_COMPLEMENTAR").Value
                If Not IsDBNull(.Fields("DS_OBSERVACOES").Value) Then txt_OBS.Text = .Fields("DS_OBSERVACOES").Value
                ' This column has no null check. A NULL makes Convert.ToInt32 throw, and the Catch
                ' below reports it, which skips the rest of the loading.
                cmb_GNRE.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_GNRE_ST").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' These description columns come from the view and are only displayed; Gravar
                ' never writes them.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_ESTADO").Value) Then lbl_UF.Text = .Fields("DS_ESTADO").Value
                If Not IsDBNull(.Fields("DS_CME_SAIDA").Value) Then lbl_CME_Saidas_FUF.Text = .Fields("DS_CME_SAIDA").Value
                If Not IsDBNull(.Fields("DS_CME_ENTRADA").Value) Then lbl_CME_Entradas_FUF.Text = .Fields("DS_CME_ENTRADA").Value
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO").Value) Then lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CME_SIMPLES_REMESSA").Value) Then lbl_CME_Simples_Remessa.Text = .Fields("DS_CME_SIMPLES_REMESSA").Value
                If Not IsDBNull(.Fields("DS_TIPODOCUMENTO").Value) Then lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value

            End With

            ' ed_Grade is taken from the parent form, not from the row, so the next Gravar writes
            ' the parent's grid code to CD_GRADE.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()
            Controla_Botoes(4)
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Comando 0 the call checks btn_Novo and, when btn_Editar is disabled, asks whether to
    ''' save first. With Comando 2 it closes the recordset. Other values skip both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' If the save left validation errors on the form, the reset is abandoned
                        ' so the user can correct them.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing the recordset makes the next Gravar reopen it on the table instead of
                ' overwriting the last row loaded.
                If TbValorPautaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbValorPautaItens.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' These values are read from the default instance of frm_Grade_Tributaria, so that
            ' form's current selection decides the header.
            ed_Grade.Text = frm_Grade_Tributaria.lbl_Cod.Text
            lbl_Grade.Text = frm_Grade_Tributaria.txt_Grade.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
