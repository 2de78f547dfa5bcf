' Saves one material's additional data from this form into TBL_MATERIAIS_DADOS_ADICIONAIS through
' the ADODB recordset Tb_DadosAdicionais. Gravar first checks a few fields and may ask the user to
' confirm. It then reopens the recordset on the material's rows with pessimistic locking, and
' either appends a new row or edits the current one. Each control is copied into its column: blank
' optional text becomes NULL, while mandatory numeric boxes go through CDbl and must parse. After
' Update it reloads the screen through Localizar, and any failure goes to a single Catch that
' cancels pending edits and reports through Trata_Erros.
Imports ADODB
Imports dalroLor.Funcoes

Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole save in one pass on the UI thread. The early Exit Sub points at 10, 28, 40
    ''' and 48 all leave before Loading_Inicia and before the recordset is touched, so there is
    ''' nothing to undo when they fire. Every exception after that point is handled by the Catch at
    ''' the end.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            ' Keeps any caller, such as a keyboard shortcut routed here, from saving while the
            ' form has disabled its save button.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab keystroke so focus moves off the control being edited before the values
            ' are read below.
            SendKeys.Send("{TAB}")

            ' The status text and the DoEvents call that follows let the status bar repaint before
            ' the long synchronous database work starts blocking the message loop.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()


            ' Only marks the control through the shared ErrorProvider and does not leave the
            ' method. If the text is not numeric, the CDbl conversion of this box at 83 (and of
            ' the PJ box at 82) throws, the Catch handles it, and nothing is written.
            If Not IsNumeric(txt_LimitePF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_LimitePF, "Valor do Limite PF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


            If Not IsNumeric(txt_LimitePJ.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_LimitePJ, "Valor do Limite PJ é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A material code of zero or less means no material is loaded on the form. The user is
            ' told and the method leaves before any status change, loading call or database
            ' access.
            If lbl_Cod.Text <= 0 Then
                MsgBox("Nenhum Material foi Selecionado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' The blend check runs only when the ANP code box holds exactly this string; any other
            ' code skips straight to the save. If any of the three percentages or the Valor de
            ' Partida is blank, the user may answer Yes to save anyway, and the blank boxes are
            ' stored as NULL further down.
            If txt_Codigo_ANP.Text = "210203001" Then
                If Trim(txtPercentualGLPDerivadoPetroleo.Text) = "" Or
                   Trim(txtPercentualGasNaturalNacional.Text) = "" Or
                   Trim(txtPercentualGasNaturalImportado.Text) = "" Or
                   Trim(txtValorPartida.Text) = "" Then
                    If MsgBox("Os campos '% GLP Derivado do Petróleo', '% Gás Natural Nacional', '% Gás Natural Importado' e 'Valor de Partida' são obrigatórios." & vbCrLf &
                              " Deseja continuar?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    ' Used only when all four boxes are filled. The three percentages must add to
                    ' exactly 100: for example 60 + 30 + 10 passes silently, while 60 + 30 + 5 =
                    ' 95 raises the Yes/No prompt. A non-numeric entry makes CDbl throw, which
                    ' goes to the Catch.
                    If CDbl(txtPercentualGLPDerivadoPetroleo.Text) + CDbl(txtPercentualGasNaturalNacional.Text) + CDbl(txtPercentualGasNaturalImportado.Text) <> 100 Then
                        If MsgBox("A soma dos campos '% GLP Derivado do Petróleo', '% Gás Natural Nacional' e '% Gás Natural Importado' deve ser 100." & vbCrLf &
                              " Deseja continuar?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' A State of 1 is ADO's adStateOpen. An already open recordset, left over from loading
            ' the form, is closed so it can be reopened below with a fresh query and the
            ' pessimistic lock.
            If Tb_DadosAdicionais.State = 1 Then
                Tb_DadosAdicionais.Close()
            End If

            With Tb_DadosAdicionais
                ' After the close above, the recordset is normally closed here (0 is
                ' adStateClosed), so the query always runs again and reflects the current database
                ' contents.
                If .State = 0 Then
                    Dim SQL As String
                    ' Cod_Material is state shared with the rest of the form. When it is not a
                    ' positive number, the query filters on CD_MATERIAL = 0 instead of a real
                    ' material, and the save relies on the insert path at 76.
                    If IsNumeric(Cod_Material) AndAlso Cod_Material > 0 Then
                        SQL = String.Format("SELECT * FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS WHERE (CD_MATERIAL = {0})", Cod_Material)
                    Else
                        SQL = "SELECT * FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS WHERE (CD_MATERIAL = 0)"
                    End If

                    ' The connection argument is omitted, so the ActiveConnection already set on
                    ' Tb_DadosAdicionais is used and must be assigned before Gravar runs. With a
                    ' dynamic cursor and pessimistic locking, edited rows are locked on the server
                    ' until Update at 618 or CancelUpdate in the Catch.
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' Insert or update is decided by the count that Busca_Count returns for this
                ' CD_MATERIAL filter. On zero or less a row is appended; otherwise the assignments
                ' below overwrite the current row the recordset opened on. Cod_Material (used in
                ' the query and the count) and lbl_Cod.Text (written at 81) must name the same
                ' material, or the edited row would get a different key.
                If Busca_Count("TBL_MATERIAIS_DADOS_ADICIONAIS", "CD_MATERIAL = " & Cod_Material) <= 0 Then
                    .AddNew()
                    ' The creating user is stamped only on insert. The updating user at 80 is
                    ' written on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = lbl_Cod.Text
                ' These sales limits, the minimum margin and the ANP mass are mandatory: CDbl
                ' throws on blank or non-numeric text, so one empty box aborts the whole save
                ' through the Catch.
                .Fields("NR_LIMITE_VENDA_PJ").Value = CDbl(txt_LimitePJ.Text)
                .Fields("NR_LIMITE_VENDA_PF").Value = CDbl(txt_LimitePF.Text)
                .Fields("NR_LIMITE_VENDA_PJ_SEM_LICENCA").Value = CDbl(txt_LimitePJ_Sem_Licenca.Text)
                .Fields("NR_LIMITE_VENDA_PF_SEM_LICENCA").Value = CDbl(txt_LimitePF_Sem_Licenca.Text)
                .Fields("NR_LIMITE_VENDA_PJ_EXERCITO").Value = CDbl(txtLimitePJExercito.Text)
                .Fields("NR_LIMITE_VENDA_PF_EXERCITO").Value = CDbl(txtLimitePFExercito.Text)
                .Fields("NR_LIMITE_VENDA_PJ_SEM_LICENCA_EXERCITO").Value = CDbl(txtLimitePJSemLicencaExercito.Text)
                .Fields("NR_LIMITE_VENDA_PF_SEM_LICENCA_EXERCITO").Value = CDbl(txtLimitePFSemLicencaExercito.Text)
                .Fields("VL_MARGEM_MINIMA").Value = CDbl(txt_VlMargem_Minima.Text)
                .Fields("NR_MASSA_ANP").Value = CDbl(txt_NrMassa_Especifica_ANP.Text)
                ' These six values are assigned as the raw text of their boxes, with no trimming
                ' or NULL handling, so a blank box is stored as an empty string.
                .Fields("NR_ABA").Value = txt_NrAba.Text
                .Fields("NR_COSTURA").Value = txt_NrCostura.Text
                .Fields("NR_FOLHA").Value = txt_NrFolha.Text
                .Fields("NR_FAIXA").Value = txt_NrFaixa.Text
                .Fields("NR_SANFONA").Value = txt_NrSanfona.Text
                .Fields("NR_ZIPER").Value = txt_NrZiper.Text

                ' Only the first five characters of the selected text are stored, so each item of
                ' this combo must begin with its code in those positions. An empty selection
                ' writes NULL.
                If Trim(cmb_Material_Informante_ANP.Text) <> "" Then
                    .Fields("CD_MATERIAL_INFORMANTE_ANP").Value = Mid(cmb_Material_Informante_ANP.Text, 1, 5)
                Else
                    .Fields("CD_MATERIAL_INFORMANTE_ANP").Value = DBNull.Value
                End If

                ' Same pattern as the informant combo, but only the first three characters are
                ' stored.
                If Trim(cmb_Material_SEF_ANP.Text) <> "" Then
                    .Fields("DS_MATERIAL_SEF_ANP").Value = Mid(cmb_Material_SEF_ANP.Text, 1, 3)
                Else
                    .Fields("DS_MATERIAL_SEF_ANP").Value = DBNull.Value
                End If

                ' From here on, most optional fields follow one rule: text that is blank after
                ' Trim is stored as DBNull, and anything else is stored as is or through CDbl. For
                ' the CDbl ones, text that is present but not numeric still throws.
                If Trim(txt_Codigo_ANP.Text) <> "" Then
                    .Fields("CD_MATERIAL_ANP").Value = txt_Codigo_ANP.Text
                Else
                    .Fields("CD_MATERIAL_ANP").Value = DBNull.Value
                End If

                If Trim(txtDescricaoANP.Text) <> "" Then
                    .Fields("DS_MATERIAL_ANP").Value = txtDescricaoANP.Text
                Else
                    .Fields("DS_MATERIAL_ANP").Value = DBNull.Value
                End If

                If Trim(txtPercentualGLPDerivadoPetroleo.Text) <> "" Then
                    .Fields("PR_GLP_DERIVADO_PETROLEO").Value = CDbl(txtPercentualGLPDerivadoPetroleo.Text)
                Else
                    .Fields("PR_GLP_DERIVADO_PETROLEO").Value = DBNull.Value
                End If

                If Trim(txtPercentualGasNaturalNacional.Text) <> "" Then
                    .Fields("PR_GAS_NATURAL_NACIONAL").Value = CDbl(txtPercentualGasNaturalNacional.Text)
                Else
                    .Fields("PR_GAS_NATURAL_NACIONAL").Value = DBNull.Value
                End If

                If Trim(txtPercentualGasNaturalImportado.Text) <> "" Then
                    .Fields("PR_GAS_NATURAL_IMPORTADO").Value = CDbl(txtPercentualGasNaturalImportado.Text)
                Else
                    .Fields("PR_GAS_NATURAL_IMPORTADO").Value = DBNull.Value
                End If

                If Trim(txtValorPartida.Text) <> "" Then
                    .Fields("VL_PARTIDA").Value = CDbl(txtValorPartida.Text)
                Else
                    .Fields("VL_PARTIDA").Value = DBNull.Value
                End If

                If Trim(txt_PercentualBiodiesel.Text) <> "" Then
                    .Fields("PR_BIOCOMBUSTIVEL").Value = CDbl(txt_PercentualBiodiesel.Text)
                Else
                    .Fields("PR_BIOCOMBUSTIVEL").Value = DBNull.Value
                End If

                If Trim(txt_PercentualDieselA.Text) <> "" Then
                    .Fields("PR_DIESEL_A").Value = CDbl(txt_PercentualDieselA.Text)
                Else
                    .Fields("PR_DIESEL_A").Value = DBNull.Value
                End If

                If Trim(txt_IndicadorOrigem.Text) <> "" Then
                    ' The origin indicator is kept as optional, but when it is filled it is stored
                    ' as a Double from CDbl, so only numeric text is accepted.
                    .Fields("CD_ORIGEM_COMBUSTIVEL").Value = CDbl(txt_IndicadorOrigem.Text)
                Else
                    .Fields("CD_ORIGEM_COMBUSTIVEL").Value = DBNull.Value
                End If

                ' Only list position 1 counts as True. Position 0 and -1 (nothing selected) both
                ' store False.
                If cmb_IndicadorImportacao.SelectedIndex = 1 Then
                    .Fields("X_INDICADOR_IMPORTACAO").Value = True
                Else
                    .Fields("X_INDICADOR_IMPORTACAO").Value = False
                End If

                ' Each list position from 1 to 27 maps to a fixed numeric code: for example,
                ' position 1 stores 12 and position 27 stores 17. The combo's item order must
                ' therefore stay in step with this table. If the text is not blank but the index
                ' is 0 or -1, for example text typed that is not in the list, no branch matches
                ' and the column keeps its previous value (or its default on insert).
                If Trim(cmb_UfOrigem.Text) <> "" Then
                    If cmb_UfOrigem.SelectedIndex = 1 Then
                        .Fields("NR_UF_ORIGEM").Value = 12
                    ElseIf cmb_UfOrigem.SelectedIndex = 2 Then
                        .Fields("NR_UF_ORIGEM").Value = 27
                    ElseIf cmb_UfOrigem.SelectedIndex = 3 Then
                        .Fields("NR_UF_ORIGEM").Value = 16
                    ElseIf cmb_UfOrigem.SelectedIndex = 4 Then
                        .Fields("NR_UF_ORIGEM").Value = 13
                    ElseIf cmb_UfOrigem.SelectedIndex = 5 Then
                        .Fields("NR_UF_ORIGEM").Value = 29
                    ElseIf cmb_UfOrigem.SelectedIndex = 6 Then
                        .Fields("NR_UF_ORIGEM").Value = 23
                    ElseIf cmb_UfOrigem.SelectedIndex = 7 Then
                        .Fields("NR_UF_ORIGEM").Value = 53
                    ElseIf cmb_UfOrigem.SelectedIndex = 8 Then
                        .Fields("NR_UF_ORIGEM").Value = 32
                    ElseIf cmb_UfOrigem.SelectedIndex = 9 Then
                        .Fields("NR_UF_ORIGEM").Value = 52
                    ElseIf cmb_UfOrigem.SelectedIndex = 10 Then
                        .Fields("NR_UF_ORIGEM").Value = 21
                    ElseIf cmb_UfOrigem.SelectedIndex = 11 Then
                        .Fields("NR_UF_ORIGEM").Value = 51
                    ElseIf cmb_UfOrigem.SelectedIndex = 12 Then
                        .Fields("NR_UF_ORIGEM").Value = 50
                    ElseIf cmb_UfOrigem.SelectedIndex = 13 Then
                        .Fields("NR_UF_ORIGEM").Value = 31
                    ElseIf cmb_UfOrigem.SelectedIndex = 14 Then
                        .Fields("NR_UF_ORIGEM").Value = 15
                    ElseIf cmb_UfOrigem.SelectedIndex = 15 Then
                        .Fields("NR_UF_ORIGEM").Value = 25
                    ElseIf cmb_UfOrigem.SelectedIndex = 16 Then
                        .Fields("NR_UF_ORIGEM").Value = 41
                    ElseIf cmb_UfOrigem.SelectedIndex = 17 Then
                        .Fields("NR_UF_ORIGEM").Value = 26
                    ElseIf cmb_UfOrigem.SelectedIndex = 18 Then
                        .Fields("NR_UF_ORIGEM").Value = 22
                    ElseIf cmb_UfOrigem.SelectedIndex = 19 Then
                        .Fields("NR_UF_ORIGEM").Value = 33
                    ElseIf cmb_UfOrigem.SelectedIndex = 20 Then
                        .Fields("NR_UF_ORIGEM").Value = 24
                    ElseIf cmb_UfOrigem.SelectedIndex = 21 Then
                        .Fields("NR_UF_ORIGEM").Value = 43
                    ElseIf cmb_UfOrigem.SelectedIndex = 22 Then
                        .Fields("NR_UF_ORIGEM").Value = 11
                    ElseIf cmb_UfOrigem.SelectedIndex = 23 Then
                        .Fields("NR_UF_ORIGEM").Value = 14
                    ElseIf cmb_UfOrigem.SelectedIndex = 24 Then
                        .Fields("NR_UF_ORIGEM").Value = 42
                    ElseIf cmb_UfOrigem.SelectedIndex = 25 Then
                        .Fields("NR_UF_ORIGEM").Value = 35
                    ElseIf cmb_UfOrigem.SelectedIndex = 26 Then
                        .Fields("NR_UF_ORIGEM").Value = 28
                    ElseIf cmb_UfOrigem.SelectedIndex = 27 Then
                        .Fields("NR_UF_ORIGEM").Value = 17
                    End If
                Else
                    .Fields("NR_UF_ORIGEM").Value = DBNull.Value
                End If

                ' The same blank-to-NULL, otherwise-CDbl rule covers the originating percentage,
                ' the ICMS values, the transfer values and the deferral percentage that follow.
                If Trim(txt_PercentualOriginarioUF.Text) <> "" Then
                    .Fields("PR_ORIGINARIO_UF").Value = CDbl(txt_PercentualOriginarioUF.Text)
                Else
                    .Fields("PR_ORIGINARIO_UF").Value = DBNull.Value
                End If

                If Trim(txt_ValorIcmsRetidoAnteriormente.Text) <> "" Then
                    .Fields("VL_ICMS_RETIDO_ANTERIORMENTE").Value = CDbl(txt_ValorIcmsRetidoAnteriormente.Text)
                Else
                    .Fields("VL_ICMS_RETIDO_ANTERIORMENTE").Value = DBNull.Value
                End If

                If Trim(txt_ValorICMSSujeitoRetencao.Text) <> "" Then
                    .Fields("VL_ICMS_SUJEITO_RETENCAO").Value = CDbl(txt_ValorICMSSujeitoRetencao.Text)
                Else
                    .Fields("VL_ICMS_SUJEITO_RETENCAO").Value = DBNull.Value
                End If

                If Trim(txt_ValorICMSDiferido.Text) <> "" Then
                    .Fields("VL_ICMS_DIFERIDO").Value = CDbl(txt_ValorICMSDiferido.Text)
                Else
                    .Fields("VL_ICMS_DIFERIDO").Value = DBNull.Value
                End If

                If Trim(txt_ValorICMSProprio.Text) <> "" Then
                    .Fields("VL_ICMS_PROPRIO").Value = CDbl(txt_ValorICMSProprio.Text)
                Else
                    .Fields("VL_ICMS_PROPRIO").Value = DBNull.Value
                End If

                If Trim(txt_ValorTransferenciaMonoDiv.Text) <> "" Then
                    .Fields("VL_TANSFERENCIA_MONO_DIV").Value = CDbl(txt_ValorTransferenciaMonoDiv.Text)
                Else
                    .Fields("VL_TANSFERENCIA_MONO_DIV").Value = DBNull.Value
                End If

                If Trim(txt_ValorTransferenciaMonoMult.Text) <> "" Then
                    .Fields("VL_TANSFERENCIA_MONO_MULT").Value = CDbl(txt_ValorTransferenciaMonoMult.Text)
                Else
                    .Fields("VL_TANSFERENCIA_MONO_MULT").Value = DBNull.Value
                End If

                If Trim(txt_PercentualDiferimento.Text) <> "" Then
                    .Fields("PR_DIFERIMENTO").Value = CDbl(txt_PercentualDiferimento.Text)
                Else
                    .Fields("PR_DIFERIMENTO").Value = DBNull.Value
                End If

                ' The ANP unit, the observation and the model, engine and bucket descriptions are
                ' optional text. Each is stored unchanged when it has non-space content, and as
                ' NULL otherwise.
                If Trim(txt_Unidade_ANP.Text) <> "" Then
                    .Fields("NR_UNIDADE_ANP").Value = txt_Unidade_ANP.Text
                Else
                    .Fields("NR_UNIDADE_ANP").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Modelo.Text) <> "" Then
                    .Fields("DS_MODELO").Value = txt_Modelo.Text
                Else
                    .Fields("DS_MODELO").Value = DBNull.Value
                End If

                If Trim(txt_Motor.Text) <> "" Then
                    .Fields("DS_MOTOR").Value = txt_Motor.Text
                Else
                    .Fields("DS_MOTOR").Value = DBNull.Value
                End If

                If Trim(txt_Cacamba.Text) <> "" Then
                    .Fields("DS_CACAMBA").Value = txt_Cacamba.Text
                Else
                    .Fields("DS_CACAMBA").Value = DBNull.Value
                End If

                ' The raw list position is stored for both web-order flags, so -1 is written when
                ' nothing is selected. Reordering these combos' items changes the meaning of the
                ' stored values.
                .Fields("X_USA_MODELO_PEDIDO_WEB").Value = cmb_Informa_Modelo_Pedido_Web.SelectedIndex
                .Fields("X_USA_COMANDO_PEDIDO_WEB").Value = cmb_Informa_Comando_Pedido_Web.SelectedIndex

                ' The update timestamp comes from the value returned by
                ' Busca_DataHora_Servidor(1), and is refreshed on every save, insert or update.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)
                ' These three writes name Tb_DadosAdicionais explicitly but act on the same
                ' recordset as the With block. They are mandatory CDbl conversions, so a blank box
                ' aborts the save.
                Tb_DadosAdicionais.Fields("NR_REM_IBS").Value = CDbl(txtRemIbs.Text)
                Tb_DadosAdicionais.Fields("NR_REM_CBS").Value = CDbl(txtRemCbs.Text)
                Tb_DadosAdicionais.Fields("NR_IBS_SUJEITO_RETENCAO").Value = CDbl(txtIbsSujeitoRetencao.Text)

                ' The fourteen numbered descriptions are optional text, each stored as NULL when
                ' blank after Trim.
                If Trim(txt_descricao_um.Text) <> "" Then
                    .Fields("DS_DESCRICAO_UM").Value = txt_descricao_um.Text
                Else
                    .Fields("DS_DESCRICAO_UM").Value = DBNull.Value
                End If

                If Trim(txt_descricao_dois.Text) <> "" Then
                    .Fields("DS_DESCRICAO_DOIS").Value = txt_descricao_dois.Text
                Else
                    .Fields("DS_DESCRICAO_DOIS").Value = DBNull.Value
                End If

                If Trim(txt_descricao_tres.Text) <> "" Then
                    .Fields("DS_DESCRICAO_TRES").Value = txt_descricao_tres.Text
                Else
                    .Fields("DS_DESCRICAO_TRES").Value = DBNull.Value
                End If

                If Trim(txt_descricao_quatro.Text) <> "" Then
                    .Fields("DS_DESCRICAO_QUATRO").Value = txt_descricao_quatro.Text
                Else
                    .Fields("DS_DESCRICAO_QUATRO").Value = DBNull.Value
                End If

                If Trim(txt_descricao_cinco.Text) <> "" Then
                    .Fields("DS_DESCRICAO_CINCO").Value = txt_descricao_cinco.Text
                Else
                    .Fields("DS_DESCRICAO_CINCO").Value = DBNull.Value
                End If

                If Trim(txt_descricao_seis.Text) <> "" Then
                    .Fields("DS_DESCRICAO_SEIS").Value = txt_descricao_seis.Text
                Else
                    .Fields("DS_DESCRICAO_SEIS").Value = DBNull.Value
                End If

                If Trim(txt_descricao_sete.Text) <> "" Then
                    .Fields("DS_DESCRICAO_SETE").Value = txt_descricao_sete.Text
                Else
                    .Fields("DS_DESCRICAO_SETE").Value = DBNull.Value
                End If

                If Trim(txt_descricao_oito.Text) <> "" Then
                    .Fields("DS_DESCRICAO_OITO").Value = txt_descricao_oito.Text
                Else
                    .Fields("DS_DESCRICAO_OITO").Value = DBNull.Value
                End If

                If Trim(txt_descricao_nove.Text) <> "" Then
                    .Fields("DS_DESCRICAO_NOVE").Value = txt_descricao_nove.Text
                Else
                    .Fields("DS_DESCRICAO_NOVE").Value = DBNull.Value
                End If

                If Trim(txt_descricao_dez.Text) <> "" Then
                    .Fields("DS_DESCRICAO_DEZ").Value = txt_descricao_dez.Text
                Else
                    .Fields("DS_DESCRICAO_DEZ").Value = DBNull.Value
                End If

                If Trim(txt_descricao_onze.Text) <> "" Then
                    .Fields("DS_DESCRICAO_ONZE").Value = txt_descricao_onze.Text
                Else
                    .Fields("DS_DESCRICAO_ONZE").Value = DBNull.Value
                End If

                If Trim(txt_descricao_doze.Text) <> "" Then
                    .Fields("DS_DESCRICAO_DOZE").Value = txt_descricao_doze.Text
                Else
                    .Fields("DS_DESCRICAO_DOZE").Value = DBNull.Value
                End If

                If Trim(txt_descricao_treze.Text) <> "" Then
                    .Fields("DS_DESCRICAO_TREZE").Value = txt_descricao_treze.Text
                Else
                    .Fields("DS_DESCRICAO_TREZE").Value = DBNull.Value
                End If

                If Trim(txt_descricao_quatorze.Text) <> "" Then
                    .Fields("DS_DESCRICAO_QUATORZE").Value = txt_descricao_quatorze.Text
                Else
                    .Fields("DS_DESCRICAO_QUATORZE").Value = DBNull.Value
                End If

                ' The text is parsed with the current culture, turned back into a string and given
                ' a dot as the decimal separator before assignment. For example, "1,5" under a
                ' comma-decimal culture becomes 1.5 and then "1.5". Each weight and quantity box
                ' is mandatory here: blank or non-numeric text makes CDbl throw.
                .Fields("NR_PESO_UM").Value = Replace(CStr(CDbl(txt_NrPeso_um.Text)), ",", ".")
                .Fields("NR_PESO_DOIS").Value = Replace(CStr(CDbl(txt_NrPeso_Dois.Text)), ",", ".")
                .Fields("NR_PESO_TRES").Value = Replace(CStr(CDbl(txt_NrPeso_Tres.Text)), ",", ".")
                .Fields("NR_PESO_QUATRO").Value = Replace(CStr(CDbl(txt_NrPeso_Quatro.Text)), ",", ".")
                .Fields("NR_PESO_CINCO").Value = Replace(CStr(CDbl(txt_NrPeso_Cinco.Text)), ",", ".")
                .Fields("NR_PESO_SEIS").Value = Replace(CStr(CDbl(txt_NrPeso_Seis.Text)), ",", ".")
                .Fields("NR_PESO_SETE").Value = Replace(CStr(CDbl(txt_NrPeso_Sete.Text)), ",", ".")
                .Fields("NR_PESO_OITO").Value = Replace(CStr(CDbl(txt_NrPeso_Oito.Text)), ",", ".")
                .Fields("NR_PESO_NOVE").Value = Replace(CStr(CDbl(txt_NrPeso_Nove.Text)), ",", ".")
                .Fields("NR_PESO_DEZ").Value = Replace(CStr(CDbl(txt_NrPeso_Dez.Text)), ",", ".")
                .Fields("NR_PESO_ONZE").Value = Replace(CStr(CDbl(txt_NrPeso_Onze.Text)), ",", ".")
                .Fields("NR_PESO_DOZE").Value = Replace(CStr(CDbl(txt_NrPeso_Doze.Text)), ",", ".")
                .Fields("NR_PESO_TREZE").Value = Replace(CStr(CDbl(txt_NrPeso_Treze.Text)), ",", ".")
                .Fields("NR_PESO_QUATORZE").Value = Replace(CStr(CDbl(txt_NrPeso_Quatorze.Text)), ",", ".")

                ' The fourteen quantities use the same parse-format-replace chain as the weights,
                ' with the same mandatory rule.
                .Fields("NR_QUANTIDADE_UM").Value = Replace(CStr(CDbl(txt_NrQuantidade_Um.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_DOIS").Value = Replace(CStr(CDbl(txt_NrQuantidade_Dois.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_TRES").Value = Replace(CStr(CDbl(txt_NrQuantidade_Tres.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_QUATRO").Value = Replace(CStr(CDbl(txt_NrQuantidade_Quatro.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_CINCO").Value = Replace(CStr(CDbl(txt_NrQuantidade_Cinco.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_SEIS").Value = Replace(CStr(CDbl(txt_NrQuantidade_Seis.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_SETE").Value = Replace(CStr(CDbl(txt_NrQuantidade_Sete.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_OITO").Value = Replace(CStr(CDbl(txt_NrQuantidade_Oito.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_NOVE").Value = Replace(CStr(CDbl(txt_NrQuantidade_Nove.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_DEZ").Value = Replace(CStr(CDbl(txt_NrQuantidade_Dez.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_ONZE").Value = Replace(CStr(CDbl(txt_NrQuantidade_Onze.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_DOZE").Value = Replace(CStr(CDbl(txt_NrQuantidade_Doze.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_TREZE").Value = Replace(CStr(CDbl(txt_NrQuantidade_Treze.Text)), ",", ".")
                .Fields("NR_QUANTIDADE_QUATORZE").Value = Replace(CStr(CDbl(txt_NrQuantidade_Quatorze.Text)), ",", ".")

                ' The observation texts for the fourteen weights, and after them the fourteen
                ' quantities, are optional and stored as NULL when blank after Trim.
                If Trim(txt_ObsPeso_Um.Text) <> "" Then
                    .Fields("DS_OBS_PESO_UM").Value = txt_ObsPeso_Um.Text
                Else
                    .Fields("DS_OBS_PESO_UM").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Dois.Text) <> "" Then
                    .Fields("DS_OBS_PESO_DOIS").Value = txt_ObsPeso_Dois.Text
                Else
                    .Fields("DS_OBS_PESO_DOIS").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Tres.Text) <> "" Then
                    .Fields("DS_OBS_PESO_TRES").Value = txt_ObsPeso_Tres.Text
                Else
                    .Fields("DS_OBS_PESO_TRES").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Quatro.Text) <> "" Then
                    .Fields("DS_OBS_PESO_QUATRO").Value = txt_ObsPeso_Quatro.Text
                Else
                    .Fields("DS_OBS_PESO_QUATRO").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Cinco.Text) <> "" Then
                    .Fields("DS_OBS_PESO_CINCO").Value = txt_ObsPeso_Cinco.Text
                Else
                    .Fields("DS_OBS_PESO_CINCO").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Seis.Text) <> "" Then
                    .Fields("DS_OBS_PESO_SEIS").Value = txt_ObsPeso_Seis.Text
                Else
                    .Fields("DS_OBS_PESO_SEIS").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Sete.Text) <> "" Then
                    .Fields("DS_OBS_PESO_SETE").Value = txt_ObsPeso_Sete.Text
                Else
                    .Fields("DS_OBS_PESO_SETE").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Oito.Text) <> "" Then
                    .Fields("DS_OBS_PESO_OITO").Value = txt_ObsPeso_Oito.Text
                Else
                    .Fields("DS_OBS_PESO_OITO").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Nove.Text) <> "" Then
                    .Fields("DS_OBS_PESO_NOVE").Value = txt_ObsPeso_Nove.Text
                Else
                    .Fields("DS_OBS_PESO_NOVE").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Dez.Text) <> "" Then
                    .Fields("DS_OBS_PESO_DEZ").Value = txt_ObsPeso_Dez.Text
                Else
                    .Fields("DS_OBS_PESO_DEZ").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Onze.Text) <> "" Then
                    .Fields("DS_OBS_PESO_ONZE").Value = txt_ObsPeso_Onze.Text
                Else
                    .Fields("DS_OBS_PESO_ONZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Doze.Text) <> "" Then
                    .Fields("DS_OBS_PESO_DOZE").Value = txt_ObsPeso_Doze.Text
                Else
                    .Fields("DS_OBS_PESO_DOZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Treze.Text) <> "" Then
                    .Fields("DS_OBS_PESO_TREZE").Value = txt_ObsPeso_Treze.Text
                Else
                    .Fields("DS_OBS_PESO_TREZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsPeso_Quatorze.Text) <> "" Then
                    .Fields("DS_OBS_PESO_QUATORZE").Value = txt_ObsPeso_Quatorze.Text
                Else
                    .Fields("DS_OBS_PESO_QUATORZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Um.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_UM").Value = txt_ObsQtde_Um.Text
                Else
                    .Fields("DS_OBS_QTDE_UM").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Dois.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_DOIS").Value = txt_ObsQtde_Dois.Text
                Else
                    .Fields("DS_OBS_QTDE_DOIS").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Tres.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_TRES").Value = txt_ObsQtde_Tres.Text
                Else
                    .Fields("DS_OBS_QTDE_TRES").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Quatro.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_QUATRO").Value = txt_ObsQtde_Quatro.Text
                Else
                    .Fields("DS_OBS_QTDE_QUATRO").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Cinco.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_CINCO").Value = txt_ObsQtde_Cinco.Text
                Else
                    .Fields("DS_OBS_QTDE_CINCO").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Seis.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_SEIS").Value = txt_ObsQtde_Seis.Text
                Else
                    .Fields("DS_OBS_QTDE_SEIS").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Sete.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_SETE").Value = txt_ObsQtde_Sete.Text
                Else
                    .Fields("DS_OBS_QTDE_SETE").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Oito.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_OITO").Value = txt_ObsQtde_Oito.Text
                Else
                    .Fields("DS_OBS_QTDE_OITO").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Nove.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_NOVE").Value = txt_ObsQtde_Nove.Text
                Else
                    .Fields("DS_OBS_QTDE_NOVE").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Dez.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_DEZ").Value = txt_ObsQtde_Dez.Text
                Else
                    .Fields("DS_OBS_QTDE_DEZ").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Onze.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_ONZE").Value = txt_ObsQtde_Onze.Text
                Else
                    .Fields("DS_OBS_QTDE_ONZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Doze.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_DOZE").Value = txt_ObsQtde_Doze.Text
                Else
                    .Fields("DS_OBS_QTDE_DOZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Treze.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_TREZE").Value = txt_ObsQtde_Treze.Text
                Else
                    .Fields("DS_OBS_QTDE_TREZE").Value = DBNull.Value
                End If

                If Trim(txt_ObsQtde_Quatorze.Text) <> "" Then
                    .Fields("DS_OBS_QTDE_QUATORZE").Value = txt_ObsQtde_Quatorze.Text
                Else
                    .Fields("DS_OBS_QTDE_QUATORZE").Value = DBNull.Value
                End If

                ' Only text that IsDate accepts is stored, assigned as a string for ADO to convert
                ' to the column type. A blank or invalid date becomes NULL.
                If IsDate(txt_DtValidade.Text) Then
                    .Fields("DT_VALIDADE").Value = txt_DtValidade.Text
                Else
                    .Fields("DT_VALIDADE").Value = DBNull.Value
                End If

                ' Unlike most optional numeric fields, a missing or non-numeric day count is
                ' stored as 0, not NULL.
                If IsNumeric(txt_diasValidade.Text) Then
                    .Fields("NR_DIAS_VALIDADE").Value = txt_diasValidade.Text
                Else
                    .Fields("NR_DIAS_VALIDADE").Value = 0
                End If


                ' The unit conversion value is mandatory, so a blank box aborts the save through
                ' the CDbl exception.
                .Fields("VL_CONVERSAO_UNIDADE_ISIMP").Value = CDbl(txt_Conversao_Unidade_ISIMP.Text)

                ' With no Else branch, a non-numeric entry leaves the column as it was: the
                ' previous value on an update, or the column default on an insert.
                If IsNumeric(txtOperacaoProducao.Text) Then
                    .Fields("CD_OPERACAO_PRODUCAO_ANP").Value = txtOperacaoProducao.Text
                End If

                ' Writes the new or edited row to the database and releases the pessimistic lock
                ' taken when the row was edited.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The saved code is published through the shared Codigo_Pesquisado before Localizar
            ' runs, so the form is refilled from the stored row. The status text shows "Pronto."
            ' only after that reload returns.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Only an open recordset can have a pending AddNew or edit. Cancelling it discards the
            ' partly assigned fields, so the next save does not inherit them. Failures that happen
            ' before the recordset is open skip this step.
            If Tb_DadosAdicionais.State = 1 Then
                Tb_DadosAdicionais.CancelUpdate()
            End If
            ' The error text is passed with the current method's name, obtained through
            ' reflection, and the form's Name, so the report identifies where the save failed.
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
