Public Class frm_CME_Impostos_Retidos

    ''' <summary>
    ''' Shared by Localizar, which opens it on SEL_CME, and Gravar, which reuses that open row or
    ''' opens TBL_CME itself when the recordset is closed. The Load handler binds it client-side to
    ''' ConexaoBd.CnBanco, so nothing may open it before Load has run.
    ''' </summary>
    Dim Tb_DadosAdicionais As New ADODB.Recordset 'RECORDSET PARA DADOS ADICIONAIS
    ''' <summary>
    ''' Holds the current user's permission row for this form. Controla_Botoes and FormClosing read
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR from its current record, so Get_Permissao_Usuario must
    ''' fill it in Load before either of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshot taken by Controla_Botoes(4). It is declared with one element, so a Length of
    ''' 1 means no real snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot compared with Vetor_Dados_Atual when change history is written. It is
    ''' shrunk back to one element whenever a blank record is started.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Str_SQL As String
            Str_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                      "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Str_SQL)
            Str_SQL = String.Empty

            'COM ESSAS PERMISSÕES O USUÁRIO SOMENTE PODE VISUALIZAR A TELA.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by fixed position from frm_Principal.img_Menus, so reordering that shared
    ''' list changes the icons here. Position 4 is not used by this form, and 96 goes to the
    ''' change-history button.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the field and button state for the mode chosen by Comando: 1 starts a blank record, 3
    ''' edits the loaded record, and 4 returns to viewing and records the changes. Any other value
    ''' only updates the status bar. Habilita_Campo(1, Me) goes with enabling Salvar and
    ''' Habilita_Campo(2, Me) with disabling it.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without any of the three write permissions the form is forced read-only, whatever
            ' Comando asks for. TbPermissoes must already hold a current row here; otherwise the
            ' field read throws and Trata_Erros reports it.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1

                        'HABILITA CONTROLES.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' In new-record mode Excluir is enabled together with Salvar. On an
                            ' unsaved record Excluir only asks whether to cancel the entry, then
                            ' restarts it through Novo(2).
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If


                        ' Shrinking both snapshots to one element makes the Length > 1 test in
                        ' Case 4 fail on the next return to view mode. Because of this, a freshly
                        ' started record is never compared with the snapshot of the record shown
                        ' before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        'REALIZANO ALTERAÇÕES NO MENU
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'LIMPA ERROR PROVIDER.
                        frm_Principal.ErrorProvider.Clear()
                        'rotina de formatação de campos interface frm
                        Call Formata_Campos()

                    ' Edit mode is entered only when the user has X_ALTERAR. Without that
                    ' permission this case changes nothing, and the controls keep whatever state
                    ' they already had.
                    Case 3
                        'Enabled =  ALTERAR.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            ' Deleting while editing needs its own X_EXCLUIR permission, which is
                            ' checked separately from X_ALTERAR.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' View mode: fields are locked and Salvar, Excluir and Cancelar are disabled,
                    ' while Novo and Editar follow X_INCLUIR and X_ALTERAR. Because Editar is
                    ' enabled again here for editors, FormClosing treats the record as saved and
                    ' does not prompt.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        'LIMPA ERROR PROVIDER.
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a fresh screen snapshot. When an earlier snapshot of more than one
                        ' element exists, both are passed with TBL_CME and the key in lbl_Cod to
                        ' Grava_Vetor_Dados_Tela so the differences can be recorded.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        If (Vetor_Dados_Anterior.Length > 1) Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_CME", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigning the array makes the fresh snapshot the baseline for the next
                        ' save. The next comparison sees differences only if
                        ' Carrega_Vetor_Dados_Tela builds a new array on each call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record; Comando selects the entry path. With 0 (toolbar) it does nothing
    ''' while Novo is disabled, and offers to save first while an edit is open, that is while Editar
    ''' is disabled. With 2 (from Excluir) it closes the data recordset. Any other value, such as
    ''' the 255 sent by the shortcut key, skips both checks and goes straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Salvar still being enabled after Gravar means the save stopped early,
                        ' for example because lbl_Cod was not numeric. The new record is then not
                        ' started, and the unsaved data stays on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing the recordset makes the next Gravar open TBL_CME afresh instead of
                ' writing into the row that Excluir has just deleted.
                If Tb_DadosAdicionais.State = ADODB.ObjectStateEnum.adStateOpen Then Tb_DadosAdicionais.Close()

            End If

            ' Type_Cast(Me) runs over the form before the switch to new-record mode.
            ' Controla_Botoes(1) then clears the error markers and formats the rate boxes, so
            ' empty rates show as 0.00.
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the six rate boxes. Any text that IsNumeric rejects, including an empty box,
    ''' becomes 0, and every value is then rewritten with two decimals and thousands grouping in the
    ''' current culture. For example, 12.5 ends as 12.50 and a blank box as 0.00, each with the
    ''' culture's own separators. It runs for a new record, on each rate box's Validating, before
    ''' saving and after loading, so Gravar's CDbl calls receive formatted numbers.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not (IsNumeric(txt_AlINSS_Retido.Text)) Then
                ' Assigning the integer 0 to Text stores the string "0", which the formatting step
                ' below turns into 0.00.
                txt_AlINSS_Retido.Text = 0
            End If
            If Not (IsNumeric(txt_AlISS_Retido.Text)) Then
                txt_AlISS_Retido.Text = 0
            End If
            If Not (IsNumeric(txt_AlIRRF_Retido.Text)) Then
                txt_AlIRRF_Retido.Text = 0
            End If
            If Not (IsNumeric(txt_AlPis_Retido.Text)) Then
                txt_AlPis_Retido.Text = 0
            End If
            If Not (IsNumeric(txt_AlCofins_Retido.Text)) Then
                txt_AlCofins_Retido.Text = 0
            End If
            If Not (IsNumeric(txt_AlCSLL_Retido.Text)) Then
                txt_AlCSLL_Retido.Text = 0
            End If

            ' Format with "#,##0.00" rounds to two places, so a typed 1.005 or 1.999 is stored
            ' with only two decimals once Gravar converts it back with CDbl.
            txt_AlINSS_Retido.Text = CStr(Format(CDbl(txt_AlINSS_Retido.Text), "#,##0.00"))
            txt_AlISS_Retido.Text = CStr(Format(CDbl(txt_AlISS_Retido.Text), "#,##0.00"))
            txt_AlIRRF_Retido.Text = CStr(Format(CDbl(txt_AlIRRF_Retido.Text), "#,##0.00"))
            txt_AlPis_Retido.Text = CStr(Format(CDbl(txt_AlPis_Retido.Text), "#,##0.00"))
            txt_AlCofins_Retido.Text = CStr(Format(CDbl(txt_AlCofins_Retido.Text), "#,##0.00"))
            txt_AlCSLL_Retido.Text = CStr(Format(CDbl(txt_AlCSLL_Retido.Text), "#,##0.00"))

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only while Editar is enabled, which after view mode requires X_ALTERAR.
    ''' Focus then moves to the IRRF rate if that box was unlocked.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled Then
                Call Controla_Botoes(3)
                If txt_AlIRRF_Retido.Enabled Then txt_AlIRRF_Retido.Focus()
            Else
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record (numeric lbl_Cod) is reloaded from the database by setting
    ''' Codigo_Pesquisado and calling Localizar; an unsaved one is reset to a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved withheld-tax row, or abandons an unsaved entry, after a confirmation whose
    ''' default button is No. In both cases the form then restarts as a new record through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            'VERIFICA SE E EDIÇÃO OU NOVO LANÇAMENTO.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                ' The loading indicator starts before the delete. Deleta_Dados receives the table
                ' name and the condition text; for code 15 that text is (CD_ENTIDADE = 15).
                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_CME", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            'EXECUTANDO NOVO REGISTRO
            Call Novo(2)

            ' Focus returns to the IRRF rate only if the restart left that box enabled.
            If txt_AlIRRF_Retido.Enabled Then txt_AlIRRF_Retido.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the on-screen values into the current row. It returns silently while Salvar is
    ''' disabled and requires a numeric lbl_Cod. Fields are written only when the recordset holds a
    ''' row; the method then reloads the record, returns to view mode and closes the form. A failure
    ''' cancels pending field edits, reports through Trata_Erros and leaves the form open.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            SendKeys.Send("{TAB}") 'ALTERA O FOCUS PARA GRAVAR OS VALORES COM MÁSCARA

            'FORMATA CAMPOS PARA VALORES DECIMAIS.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A non-numeric code means there is no parent record for these settings, so the save
            ' stops here with Salvar still enabled. Novo relies on that state to abandon starting
            ' a new record.
            If Not (IsNumeric(lbl_Cod.Text)) Then
                MsgBox("Lançamento não Localizado!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_DadosAdicionais

                'VERIFICANDO STATUS DO RECORDSET DE DADOS
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' Reached after Novo(2) has closed the recordset. Otherwise the row that
                    ' Localizar opened from SEL_CME is the one being updated.
                    Dim Str_SQL As String
                    Str_SQL = ""
                    Str_SQL = "SELECT * FROM DBO.TBL_CME WHERE (CD_CME = " & lbl_Cod.Text & ")"
                    .Open(Str_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Str_SQL = String.Empty
                End If

                'VERIFICANDO SE O RECORDSET TBL_DADOS ESTÁ VAZIO.
                If .RecordCount > 0 Then

                    ' CD_USUARIOAT receives the logged user's code, which Localizar later shows as
                    ' a login in lbl_UsuarioAt. When the query returns no row, none of these
                    ' assignments run, and the method still goes on to reload and close.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    ' These CDbl calls parse the texts that Formata_Campos has just normalised, so
                    ' a blank rate arrives as 0.
                    .Fields("AL_INSS_RETIDO").Value = CDbl(txt_AlINSS_Retido.Text)
                    .Fields("AL_ISS_RETIDO").Value = CDbl(txt_AlISS_Retido.Text)
                    .Fields("AL_IRRF_RETIDO").Value = CDbl(txt_AlIRRF_Retido.Text)
                    .Fields("AL_PIS_RETIDO").Value = CDbl(txt_AlPis_Retido.Text)
                    .Fields("AL_COFINS_RETIDO").Value = CDbl(txt_AlCofins_Retido.Text)
                    .Fields("AL_CSLL_RETIDO").Value = CDbl(txt_AlCSLL_Retido.Text)
                    ' Each code and variation pair is written together. A code that IsNumeric
                    ' rejects, including a blank one, stores DBNull with a variation of 0,
                    ' whatever the variation box holds. A numeric code is stored as its text, and
                    ' its variation box goes through CDbl, so a non-numeric variation beside a
                    ' valid code throws into the Catch.
                    .Fields("CD_IMPOSTO_RETIDO_PIS").Value = If(Not IsNumeric(txtCodigoImpostoRetidoPis.Text), DBNull.Value, txtCodigoImpostoRetidoPis.Text)
                    .Fields("VL_VARIACAO_PIS").Value = If(IsNumeric(txtCodigoImpostoRetidoPis.Text), CDbl(txtVariacaoPis.Text), 0)
                    .Fields("CD_IMPOSTO_RETIDO_IRRF").Value = If(Not IsNumeric(txtCodigoImpostoRetidoIrrf.Text), DBNull.Value, txtCodigoImpostoRetidoIrrf.Text)
                    .Fields("VL_VARIACAO_IRRF").Value = If(IsNumeric(txtCodigoImpostoRetidoIrrf.Text), CDbl(txtVariacaoIrrf.Text), 0)

                    .Fields("CD_IMPOSTO_RETIDO_COFINS").Value = If(Not IsNumeric(txtCodigoImpostoRetidoCofins.Text), DBNull.Value, txtCodigoImpostoRetidoCofins.Text)
                    .Fields("VL_VARIACAO_COFINS").Value = If(IsNumeric(txtCodigoImpostoRetidoCofins.Text), CDbl(txtVariacaoCofins.Text), 0)

                    .Fields("CD_IMPOSTO_RETIDO_CSLL").Value = If(Not IsNumeric(txtCodigoImpostoRetidoCsll.Text), DBNull.Value, txtCodigoImpostoRetidoCsll.Text)
                    .Fields("VL_VARIACAO_CSLL").Value = If(IsNumeric(txtCodigoImpostoRetidoCsll.Text), CDbl(txtVariacaoCsll.Text), 0)

                    ' A rule text that is empty or only spaces is stored as DBNull. Any other text
                    ' is saved untrimmed, so leading and trailing spaces are kept.
                    If Trim(txtRegraCSLL.Text) <> "" Then
                        .Fields("DS_REGRA_BASE_CALCULO_CSLL_RETIDO").Value = txtRegraCSLL.Text
                    Else
                        .Fields("DS_REGRA_BASE_CALCULO_CSLL_RETIDO").Value = DBNull.Value
                    End If

                    If Trim(txtRegraINSS.Text) <> "" Then
                        .Fields("DS_REGRA_BASE_CALCULO_INSS_RETIDO").Value = txtRegraINSS.Text
                    Else
                        .Fields("DS_REGRA_BASE_CALCULO_INSS_RETIDO").Value = DBNull.Value
                    End If

                    If Trim(txtRegraISS.Text) <> "" Then
                        .Fields("DS_REGRA_BASE_CALCULO_ISS_RETIDO").Value = txtRegraISS.Text
                    Else
                        .Fields("DS_REGRA_BASE_CALCULO_ISS_RETIDO").Value = DBNull.Value
                    End If

                    If Trim(txtRegraIRRF.Text) <> "" Then
                        .Fields("DS_REGRA_BASE_CALCULO_IRRF_RETIDO").Value = txtRegraIRRF.Text
                    Else
                        .Fields("DS_REGRA_BASE_CALCULO_IRRF_RETIDO").Value = DBNull.Value
                    End If

                    If Trim(txtRegraPIS.Text) <> "" Then
                        .Fields("DS_REGRA_BASE_CALCULO_PIS_RETIDO").Value = txtRegraPIS.Text
                    Else
                        .Fields("DS_REGRA_BASE_CALCULO_PIS_RETIDO").Value = DBNull.Value
                    End If

                    If Trim(txtRegraCofins.Text) <> "" Then
                        .Fields("DS_REGRA_BASE_CALCULO_COFINS_RETIDO").Value = txtRegraCofins.Text
                    Else
                        .Fields("DS_REGRA_BASE_CALCULO_COFINS_RETIDO").Value = DBNull.Value
                    End If


                    ' DT_ATUALIZACAO takes the value returned by Busca_DataHora_Servidor(1), and
                    ' Localizar shows it back in lbl_DtAtualizacao.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                    ' The combo index maps to the stored code: index 0 saves 1, and any other
                    ' index, including -1 when nothing is selected, saves 2. Localizar applies the
                    ' reverse mapping when loading.
                    If cmb_FinalidadeRetencao.SelectedIndex = 0 Then
                        .Fields("NR_FINALIDADE_RETENCAO").Value = 1
                    Else
                        .Fields("NR_FINALIDADE_RETENCAO").Value = 2
                    End If

                    ' Update commits all the field assignments above in one step. An error before
                    ' this line leaves them pending for the Catch to cancel.
                    .Update()
                End If
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'atualiza os dados da tela.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            ' Reloading refreshes the screen from SEL_CME with the saved values. Localizar uses
            ' the key and resets Codigo_Pesquisado to 0.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

            ' View mode must come before Close. It re-enables Editar, so FormClosing sees a saved
            ' record and does not ask to save again, and it takes the screen snapshot used for
            ' change history.
            Call Controla_Botoes(4)
            Close()
        Catch ex As Exception
            ' State 1 is adStateOpen. Pending edits are cancelled only when the recordset is
            ' positioned on a record, because at BOF or EOF there is no current row to cancel.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record keyed by Codigo_Pesquisado from SEL_CME into the screen, then refreshes the
    ''' header, enters edit mode and formats the rates. Each box is filled only when its column
    ''' holds a number, a date or a non-null value, so a null column leaves the box as Type_Cast
    ''' left it. With no matching row it warns, stops the loading indicator and closes the form.
    ''' </summary>
    Private Sub Localizar()
        Try
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Str_SQL As String

            With Tb_DadosAdicionais

                ' Opening an ADO recordset that is already open raises an error, so it is closed
                ' first. This also drops any row left over from an earlier load or save.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Str_SQL = "SELECT * FROM DBO.SEL_CME WHERE (CD_CME = " & Codigo_Pesquisado & ")"
                .Open(Str_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Codigo_Pesquisado is reset right after use so a later call cannot reload a stale
                ' key. Each caller in this form sets it just before calling Localizar.
                Codigo_Pesquisado = 0
                Str_SQL = String.Empty

                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("AL_INSS_RETIDO").Value) Then
                        txt_AlINSS_Retido.Text = CStr(.Fields("AL_INSS_RETIDO").Value)
                    End If

                    If IsNumeric(.Fields("AL_ISS_RETIDO").Value) Then
                        txt_AlISS_Retido.Text = CStr(.Fields("AL_ISS_RETIDO").Value)
                    End If

                    If IsNumeric(.Fields("AL_IRRF_RETIDO").Value) Then
                        txt_AlIRRF_Retido.Text = CStr(.Fields("AL_IRRF_RETIDO").Value)
                    End If

                    If IsNumeric(.Fields("AL_PIS_RETIDO").Value) Then
                        txt_AlPis_Retido.Text = CStr(.Fields("AL_PIS_RETIDO").Value)
                    End If

                    If IsNumeric(.Fields("AL_COFINS_RETIDO").Value) Then
                        txt_AlCofins_Retido.Text = CStr(.Fields("AL_COFINS_RETIDO").Value)
                    End If

                    If IsNumeric(.Fields("AL_CSLL_RETIDO").Value) Then
                        txt_AlCSLL_Retido.Text = CStr(.Fields("AL_CSLL_RETIDO").Value)
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                    End If

                    ' A stored 1 selects the first purpose and any other value selects the second,
                    ' mirroring how Gravar maps the combo index.
                    If .Fields("NR_FINALIDADE_RETENCAO").Value = 1 Then
                        cmb_FinalidadeRetencao.SelectedIndex = 0
                    Else
                        cmb_FinalidadeRetencao.SelectedIndex = 1
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_PIS").Value) Then
                        txtCodigoImpostoRetidoPis.Text = CStr(.Fields("CD_IMPOSTO_RETIDO_PIS").Value)
                    End If

                    ' A variation is shown only when its tax code is numeric, so a variation
                    ' stored without a code stays hidden. This matches Gravar, which writes 0 as
                    ' the variation when the code is absent.
                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_PIS").Value) Then
                        txtVariacaoPis.Text = CStr(.Fields("VL_VARIACAO_PIS").Value)
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_IRRF").Value) Then
                        txtCodigoImpostoRetidoIrrf.Text = CStr(.Fields("CD_IMPOSTO_RETIDO_IRRF").Value)
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_IRRF").Value) Then
                        txtVariacaoIrrf.Text = CStr(.Fields("VL_VARIACAO_IRRF").Value)
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_COFINS").Value) Then
                        txtCodigoImpostoRetidoCofins.Text = CStr(.Fields("CD_IMPOSTO_RETIDO_COFINS").Value)
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_COFINS").Value) Then
                        txtVariacaoCofins.Text = CStr(.Fields("VL_VARIACAO_COFINS").Value)
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_CSLL").Value) Then
                        txtCodigoImpostoRetidoCsll.Text = CStr(.Fields("CD_IMPOSTO_RETIDO_CSLL").Value)
                    End If

                    If IsNumeric(.Fields("CD_IMPOSTO_RETIDO_CSLL").Value) Then
                        txtVariacaoCsll.Text = CStr(.Fields("VL_VARIACAO_CSLL").Value)
                    End If

                    ' Rule texts are tested with IsDBNull rather than a type test, so any non-null
                    ' value, even an empty string, is copied into the box.
                    If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_CSLL_RETIDO").Value) Then
                        txtRegraCSLL.Text = CStr(.Fields("DS_REGRA_BASE_CALCULO_CSLL_RETIDO").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_INSS_RETIDO").Value) Then
                        txtRegraINSS.Text = CStr(.Fields("DS_REGRA_BASE_CALCULO_INSS_RETIDO").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_ISS_RETIDO").Value) Then
                        txtRegraISS.Text = CStr(.Fields("DS_REGRA_BASE_CALCULO_ISS_RETIDO").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_IRRF_RETIDO").Value) Then
                        txtRegraIRRF.Text = CStr(.Fields("DS_REGRA_BASE_CALCULO_IRRF_RETIDO").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_PIS_RETIDO").Value) Then
                        txtRegraPIS.Text = CStr(.Fields("DS_REGRA_BASE_CALCULO_PIS_RETIDO").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_COFINS_RETIDO").Value) Then
                        txtRegraCofins.Text = CStr(.Fields("DS_REGRA_BASE_CALCULO_COFINS_RETIDO").Value)
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                    End If
                Else
                    MsgBox("Nenhum Registro Localizado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Call Loading_Fim(False)
                    Close()
                End If
            End With

            'ATUALIZA DADOS DO CABEÇALHO.
            Call Carrega_Dados_Cabecalho()

            ' A successful load ends in edit mode. For users with X_ALTERAR the record is
            ' therefore editable as soon as the form opens, and FormClosing treats it as an open
            ' edit until Gravar switches to view mode.
            Call Controla_Botoes(3)
            ' Formatting runs last so the raw numbers copied from the database show with two
            ' decimals; a stored 5, for example, appears as 5.00.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Header values come from the frm_CME instance's txt_Codigo and txt_Natureza, so that form
    ''' must already hold its record when this one opens. lbl_Cod then supplies the key for loading,
    ''' saving, deleting and change history.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            lbl_Cod.Text = frm_CME.txt_Codigo.Text
            lbl_Produto.Text = frm_CME.txt_Natureza.Text

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets when the window closes. Each is closed only if it is open, because
    ''' Close on a closed ADO recordset raises an error; the form is then handed to Libera_Form.
    ''' </summary>
    Private Sub frm_CME_Impostos_Retidos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            'VERIFICA SE O RECORDSET ESTÁ ABERTO
            If Tb_DadosAdicionais.State = ADODB.ObjectStateEnum.adStateOpen Then
                Tb_DadosAdicionais.Close()
            End If
            Tb_DadosAdicionais = Nothing
            'FECHA RECORDSET DA TBL_PERMISSOES            
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for shortcut keys; the toolbar click handlers reach it by sending the
    ''' same key through SendKeys. Any key pressed with Shift held is ignored.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Cancelar
                    ' Moving focus to the IRRF rate first lets the box being left run its
                    ' Validating handler before Cancelar reloads or resets the data.
                    If txt_AlIRRF_Retido.Enabled Then txt_AlIRRF_Retido.Focus()
                    Call Cancelar()

                Case Cd_Editar
                    Call Alterar()

                Case Cd_Excluir
                    Call Excluir()

                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_CME", "SEL_CME")

                Case Cd_Novo
                    Call Novo(255) 'PARAMETRO 255 INDICA AO SISTEMA QUE NÃO ESTA VINDO DO BOTÃO CANCELAR

                Case Cd_Sair
                    Close()

                Case Cd_Salvar
                    Call Gravar(0)

                Case Keys.F5

                    ' F5 opens the lookup tied to the focused text box, found by name in
                    ' ChamarPesquisasSecundariosDigitacao.
                    ChamarPesquisasSecundariosDigitacao()

            End Select
        End If

    End Sub

    Private Sub frm_CME_Impostos_Retidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Each key press that reaches the form goes to Enter_Tab with its event arguments,
            ' ahead of the per-box KeyPress filters below.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            ' Each of these toolbar handlers sends its action's key, with the name from
            ' Busca_Descricao_Tecla wrapped in braces as SendKeys syntax requires for named keys.
            ' The click therefore runs the same path and checks as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            ' Cancelling through the key also moves focus to the IRRF rate before Cancelar runs,
            ' just as pressing the shortcut directly does.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            ' Exit goes through the shortcut as well, which ends in Close, so FormClosing's
            ' unsaved-data prompt still applies.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order here matters. Permissions must be read before anything calls Controla_Botoes, the
    ''' recordset must be bound to the connection before Localizar opens it, and the header must
    ''' fill lbl_Cod before that value is used as Codigo_Pesquisado. A non-numeric code from frm_CME
    ''' makes CLng throw, so nothing loads and the error is reported.
    ''' </summary>
    Private Sub frm_CME_Impostos_Retidos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            'chama rotina de Carga de imagens no Menu.
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            'chama rotina para percorrer a tela procurando os componentes e adicionar eventos
            Call Cria_TxtFoco(Me)

            'cria conexçao com o banco de dados
            With Tb_DadosAdicionais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'carrega dados do cabeçalho.
            Call Carrega_Dados_Cabecalho()

            'TENTA LOCALIZAR DADOS ADICIONAIS.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Impostos_Retidos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'IMPEDE QUE O FORMULÁRIO SEJA FECHADO CASO OS DADOS NÃO TENHAM SIDO SALVOS
        Try
            ' The prompt and the error-marker check apply only to users with X_Alterar; other
            ' users close without prompts. An edit counts as open while Editar is disabled.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter at the prompt
                    ' keeps the form open. Yes saves through Gravar, and No discards the changes.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            'LIMPA ERROR PROVIDER.
                            frm_Principal.ErrorProvider.Clear()

                            'CODIGO PARA FECHAR FORMULÁRIO MDI.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing and the user answers No, the form
                                ' is disposed right away.
                                Me.Dispose()
                            End If
                    End Select
                End If

                'VERIFICA ERROR PROVIDER.
                'LIMPA ERROR PROVIDER.
                frm_Principal.ErrorProvider.Clear()
                ' e.Cancel takes the result of Verifica_ErrorProvider for this form, so a True
                ' result keeps the window open even after the save prompt.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Impostos_Retidos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.WindowState() = FormWindowState.Maximized
        ' The form is maximised on first display. The tab-order helper is built over the form and
        ' its reference dropped at once, so only its construction has any effect here.
        Dim mTabOrder As New Mivorio.FormBase.TabOrder(Me)
        mTabOrder = Nothing
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' History is offered only for a saved record. frm_Nome is set to this form's name
            ' before the log search opens, for that form to read.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False) 'EVENTO MDI
        End If
    End Sub

    Private Sub txt_AlINSS_Retido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlINSS_Retido.GotFocus
        ' The six rate boxes share one pattern: GotFocus passes ComFocus a hint text, KeyPress
        ' filters through NumerosD, LostFocus calls SemFocus, and Validating reformats the rates.
        Call ComFocus(Me, txt_AlINSS_Retido, "% INSS Retido.", 0)
    End Sub
    Private Sub txt_AlINSS_Retido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlINSS_Retido.KeyPress
        ' NumerosD receives the typed character code and the active control's current text, and
        ' the character code it returns replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AlINSS_Retido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlINSS_Retido.LostFocus
        Call SemFocus(Me, txt_AlINSS_Retido, 1)
    End Sub
    Private Sub txt_AlINSS_Retido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlINSS_Retido.Validating
        Try

            ' When the text equals txt_DescCampo the reformat is skipped. Otherwise Formata_Campos
            ' rewrites all six rate boxes, not just this one.
            If txt_AlINSS_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            'CHAMA A ROTINA DE VALIDAÇÃO DOS CAMPOS
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AlISS_Retido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlISS_Retido.GotFocus
        ' Same pattern as the INSS rate, with the ISS hint text.
        Call ComFocus(Me, txt_AlISS_Retido, "% ISS Retido.", 0)
    End Sub
    Private Sub txt_AlISS_Retido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlISS_Retido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AlISS_Retido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlISS_Retido.LostFocus
        Call SemFocus(Me, txt_AlISS_Retido, 1)
    End Sub
    Private Sub txt_AlISS_Retido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlISS_Retido.Validating
        Try

            ' Same skip rule as the INSS rate; leaving the box reformats every rate.
            If txt_AlISS_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            'CHAMA A ROTINA DE VALIDAÇÃO DOS CAMPOS
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AlIRRF_Retido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlIRRF_Retido.GotFocus
        ' IRRF rate handlers; this is also the box that Cancelar, Excluir and Alterar give focus
        ' to.
        Call ComFocus(Me, txt_AlIRRF_Retido, "% IRRF Retido.", 0)
    End Sub
    Private Sub txt_AlIRRF_Retido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlIRRF_Retido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AlIRRF_Retido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlIRRF_Retido.LostFocus
        Call SemFocus(Me, txt_AlIRRF_Retido, 1)
    End Sub
    Private Sub txt_AlIRRF_Retido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlIRRF_Retido.Validating
        Try

            If txt_AlIRRF_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            'CHAMA A ROTINA DE VALIDAÇÃO DOS CAMPOS
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AlPis_Retido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlPis_Retido.GotFocus
        ' PIS rate handlers, following the same focus, filter and reformat pattern.
        Call ComFocus(Me, txt_AlPis_Retido, "% PIS Retido.", 0)
    End Sub
    Private Sub txt_AlPis_Retido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlPis_Retido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AlPis_Retido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlPis_Retido.LostFocus
        Call SemFocus(Me, txt_AlPis_Retido, 1)
    End Sub
    Private Sub txt_AlPis_Retido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlPis_Retido.Validating
        Try

            If txt_AlPis_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            'CHAMA A ROTINA DE VALIDAÇÃO DOS CAMPOS
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AlCofins_Retido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlCofins_Retido.GotFocus
        ' COFINS rate handlers, following the same pattern.
        Call ComFocus(Me, txt_AlCofins_Retido, "% COFINS Retido.", 0)
    End Sub
    Private Sub txt_AlCofins_Retido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlCofins_Retido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AlCofins_Retido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlCofins_Retido.LostFocus
        Call SemFocus(Me, txt_AlCofins_Retido, 1)
    End Sub
    Private Sub txt_AlCofins_Retido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlCofins_Retido.Validating
        Try

            If txt_AlCofins_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            'CHAMA A ROTINA DE VALIDAÇÃO DOS CAMPOS
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AlCSLL_Retido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlCSLL_Retido.GotFocus
        ' CSLL rate handlers, the last of the six rate boxes Formata_Campos normalises.
        Call ComFocus(Me, txt_AlCSLL_Retido, "% CSLL Retido.", 0)
    End Sub
    Private Sub txt_AlCSLL_Retido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlCSLL_Retido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AlCSLL_Retido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlCSLL_Retido.LostFocus
        Call SemFocus(Me, txt_AlCSLL_Retido, 1)
    End Sub
    Private Sub txt_AlCSLL_Retido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlCSLL_Retido.Validating
        Try

            If txt_AlCSLL_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            'CHAMA A ROTINA DE VALIDAÇÃO DOS CAMPOS
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Key-downs on the form and on txtVariacaoIrrf both feed the shortcut dispatcher with the key
    ''' code and the Shift state.
    ''' </summary>
    Private Sub Chama_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, txtVariacaoIrrf.KeyDown
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub SomenteNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVariacaoIrrf.KeyPress, txtCodigoImpostoRetidoIrrf.KeyPress, txtCodigoImpostoRetidoPis.KeyPress, txtCodigoImpostoRetidoCofins.KeyPress, txtCodigoImpostoRetidoCsll.KeyPress
        ' The tax-code boxes accept keys filtered by Numeros, and the returned character code
        ' replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub SomenteNumerosDecimal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVariacaoIrrf.KeyPress, txtCodigoImpostoRetidoIrrf.KeyPress, txtVariacaoPis.KeyPress, txtVariacaoCofins.KeyPress, txtVariacaoCsll.KeyPress
        ' The variation boxes use NumerosD with the active control's text, as the rate boxes do.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_GotFocus(sender As Object, e As EventArgs) Handles txtCodigoImpostoRetidoIrrf.GotFocus, txtCodigoImpostoRetidoCofins.GotFocus, txtCodigoImpostoRetidoCsll.GotFocus, txtCodigoImpostoRetidoPis.GotFocus
        ' The tax-code boxes get ComFocus with an empty hint on entry and SemFocus on leaving, the
        ' same focus handling as the rate boxes.
        ComFocus(Me, sender, String.Empty, 0)
    End Sub

    Private Sub txt_LostFocus(sender As Object, e As EventArgs) Handles txtCodigoImpostoRetidoIrrf.LostFocus, txtCodigoImpostoRetidoCofins.LostFocus, txtCodigoImpostoRetidoCsll.LostFocus, txtCodigoImpostoRetidoPis.LostFocus
        SemFocus(Me, sender, 1)
    End Sub
    ''' <summary>
    ''' Looks up a code in TBL_IMPOSTOS_RETIDOS by CD_IMPOSTO, placing VL_VARIACAO_IMPOSTO in the
    ''' variation box and the code in the code box. Both controls are passed ByRef to
    ''' BuscaNomePesquisaSecundaria.
    ''' </summary>
    Private Sub PesquisaSecundariaImpostosRetidos(codigo As String, ByRef campoReceberConsulta As Control, ByRef campoReceberCodigo As Control)
        BuscaNomePesquisaSecundaria(codigo, "TBL_IMPOSTOS_RETIDOS", campoReceberConsulta, campoReceberCodigo, "VL_VARIACAO_IMPOSTO", "CD_IMPOSTO", "", False, False)
    End Sub
    ''' <summary>
    ''' Finds the lookup button by name: the focused TextBox's name with txt replaced by btn,
    ''' searched through all nested containers. For example, txtCodigoImpostoRetidoPis becomes
    ''' btnCodigoImpostoRetidoPis. Replace is case-sensitive and changes every txt in the name; when
    ''' no control has the resulting name, nothing happens.
    ''' </summary>
    Sub ChamarPesquisasSecundariosDigitacao()
        If TypeOf Me.ActiveControl Is TextBox Then
            Dim buttons As Control() = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)

            If buttons.Count > 0 Then
                ' PerformClick runs the button's Click handler, so F5 and the button share one
                ' path.
                CType(buttons.First(), Button).PerformClick()
            End If
        End If
    End Sub

    Private Function ChamarFormularioPesquisaImpostoRetido() As Integer
        ' frm_Nome is set for the tax search form to read, then frm_PesqImpostos_Retido opens. The
        ' callers read SelecionouRegistroPesquisa and Codigo_Pesquisado as soon as this returns.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqImpostos_Retido, "", False, False)
    End Function

    Private Sub txtCodigoImpostoRetidoIrrf_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoImpostoRetidoIrrf.Validating
        Try
            ' Leaving the box runs the lookup unless the text equals txt_DescCampo; the variation
            ' box is then filled from the row found.
            If txt_DescCampo = txtCodigoImpostoRetidoIrrf.Text Then Exit Sub
            PesquisaSecundariaImpostosRetidos(txtCodigoImpostoRetidoIrrf.Text, txtVariacaoIrrf, txtCodigoImpostoRetidoIrrf)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCodigoImpostoRetidoIrrf_Click(sender As Object, e As EventArgs) Handles btnCodigoImpostoRetidoIrrf.Click
        Try
            PesquisarImpostoRetidoIrrf()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub PesquisarImpostoRetidoIrrf()
        ChamarFormularioPesquisaImpostoRetido()
        ' Only when the search reports a selection is Codigo_Pesquisado, converted to text, used
        ' as the IRRF code and looked up to fill its variation.
        If SelecionouRegistroPesquisa Then
            PesquisaSecundariaImpostosRetidos(CStr(Codigo_Pesquisado), txtVariacaoIrrf, txtCodigoImpostoRetidoIrrf)
        End If
    End Sub

    Private Sub PesquisarImpostoRetidoPis()
        ChamarFormularioPesquisaImpostoRetido()
        ' Same search flow, filling the PIS code and variation boxes.
        If SelecionouRegistroPesquisa Then
            PesquisaSecundariaImpostosRetidos(CStr(Codigo_Pesquisado), txtVariacaoPis, txtCodigoImpostoRetidoPis)
        End If
    End Sub

    Private Sub PesquisarImpostoRetidoCsll()
        ChamarFormularioPesquisaImpostoRetido()
        ' Same search flow, filling the CSLL code and variation boxes.
        If SelecionouRegistroPesquisa Then
            PesquisaSecundariaImpostosRetidos(CStr(Codigo_Pesquisado), txtVariacaoCsll, txtCodigoImpostoRetidoCsll)
        End If
    End Sub

    Private Sub PesquisarImpostoRetidoCofins()
        ChamarFormularioPesquisaImpostoRetido()
        ' Same search flow, filling the COFINS code and variation boxes.
        If SelecionouRegistroPesquisa Then
            PesquisaSecundariaImpostosRetidos(CStr(Codigo_Pesquisado), txtVariacaoCofins, txtCodigoImpostoRetidoCofins)
        End If
    End Sub

    Private Sub txtCodigoImpostoRetidoPis_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoImpostoRetidoPis.Validating
        Try
            ' Typed PIS codes are looked up on leaving the box, with the same txt_DescCampo skip
            ' as IRRF.
            If txt_DescCampo = txtCodigoImpostoRetidoPis.Text Then Exit Sub
            PesquisaSecundariaImpostosRetidos(txtCodigoImpostoRetidoPis.Text, txtVariacaoPis, txtCodigoImpostoRetidoPis)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCodigoImpostoRetidoPis_Click(sender As Object, e As EventArgs) Handles btnCodigoImpostoRetidoPis.Click
        Try
            PesquisarImpostoRetidoPis()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCodigoImpostoRetidoCofins_Click(sender As Object, e As EventArgs) Handles btnCodigoImpostoRetidoCofins.Click
        Try
            PesquisarImpostoRetidoCofins()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCodigoImpostoRetidoCofins_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoImpostoRetidoCofins.Validating
        Try
            ' Typed COFINS codes are looked up on leaving the box, with the same txt_DescCampo
            ' skip.
            If txt_DescCampo = txtCodigoImpostoRetidoCofins.Text Then Exit Sub
            PesquisaSecundariaImpostosRetidos(txtCodigoImpostoRetidoCofins.Text, txtVariacaoCofins, txtCodigoImpostoRetidoCofins)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCodigoImpostoRetidoCsll_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoImpostoRetidoCsll.Validating
        Try
            ' Typed CSLL codes are looked up on leaving the box, with the same txt_DescCampo skip.
            If txt_DescCampo = txtCodigoImpostoRetidoCsll.Text Then Exit Sub
            PesquisaSecundariaImpostosRetidos(txtCodigoImpostoRetidoCsll.Text, txtVariacaoCsll, txtCodigoImpostoRetidoCsll)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCodigoImpostoRetidoCsll_Click(sender As Object, e As EventArgs) Handles btnCodigoImpostoRetidoCsll.Click
        Try
            PesquisarImpostoRetidoCsll()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnRegraCsll_Click(sender As Object, e As EventArgs) Handles btnRegraCsll.Click
        ' frm_Chamou carries this form's name plus a per-tax suffix, here
        ' frm_CME_Impostos_Retidos_RegraCSLL. That tag is the only difference among the six rule
        ' buttons, and frm_Regra then opens without being maximised.
        frm_Chamou = Name & "_RegraCSLL"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraINSS_Click(sender As Object, e As EventArgs) Handles btnRegraINSS.Click
        ' Same as the CSLL rule button, with the _RegraINSS suffix.
        frm_Chamou = Name & "_RegraINSS"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraISS_Click(sender As Object, e As EventArgs) Handles btnRegraISS.Click
        ' Same as the CSLL rule button, with the _RegraISS suffix.
        frm_Chamou = Name & "_RegraISS"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraIRRF_Click(sender As Object, e As EventArgs) Handles btnRegraIRRF.Click
        ' Same as the CSLL rule button, with the _RegraIRRF suffix.
        frm_Chamou = Name & "_RegraIRRF"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraPIS_Click(sender As Object, e As EventArgs) Handles btnRegraPIS.Click
        ' Same as the CSLL rule button, with the _RegraPIS suffix.
        frm_Chamou = Name & "_RegraPIS"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraCofins_Click(sender As Object, e As EventArgs) Handles btnRegraCofins.Click
        ' Same as the CSLL rule button, with the _RegraCofins suffix.
        frm_Chamou = Name & "_RegraCofins"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
End Class
