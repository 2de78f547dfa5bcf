' Saves the additional production data for one service-order item. After checking that the save
' button is enabled, that the item ID is numeric and that no validation errors remain, Gravar
' opens the matching row of TBL_ORDEM_SERVICO_ITENS through the form-level Tb_DadosAdicionais
' recordset, unless it is already open, and copies each production stage's controls into its
' columns before calling Update. Blank text, non-numeric operator codes and unparseable dates or
' times are stored as NULL, quadrant and patch counts default to "0", check boxes are stored as
' their Checked state, and measurement boxes go through CDbl. After the write it may call
' OrdemServicosServico to generate a technical sheet, then reloads the item with Localizar, calls
' GravarMD5 for the row, resets the buttons and closes the form. Any exception discards the
' pending recordset edit and is passed to Trata_Erros.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities.Faturamento.Empresarial.OrdemServico
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.FormBase
Imports Mivorio.FormBase.AutoMapper

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits Form

#Region "Diversos"
    ''' <summary>
    ''' Runs as a fixed chain of guards, then one row edit, then the post-save steps. Every early
    ''' Exit Sub leaves the recordset untouched, so nothing is written unless all guards pass.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' A disabled save button ends the method silently, with no message and no status
            ' change.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Sends TAB to move focus off the active control, so its leave and validation events
            ' can fire before any value is read. The DoEvents calls below let that queued
            ' keystroke be processed.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' Lets the status text repaint and pending messages, including the TAB above, be
            ' handled before the checks start.
            Application.DoEvents()

            ' Formata_Campos runs before the ID and error checks, so those checks see the form as
            ' that call leaves it.
            Formata_Campos()

            ' The ID label must hold a number. It becomes the key in the SELECT below and is later
            ' converted with CInt and CLng, so a blank or non-numeric label stops the save here.
            If NOT IsNumeric(lbl_ID.Text) Then

                MsgBox("Serviço não Localizado!", MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub

            End If

            ' When the helper reports true, at least one control still carries an error on the
            ' main form's ErrorProvider, and the save is refused.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Moves focus to a control that has an error so the user can correct it. No
                ' recordset work has started yet.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            ' Tb_DadosAdicionais is a recordset kept on the form, not created here. Every field
            ' assignment below edits its current row.
            With Tb_DadosAdicionais

                Dim Sql As String = ""

                ' The query runs only when the recordset is closed. If it is already open, the row
                ' it is positioned on is edited as it stands.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    ' lbl_ID.Text has already passed IsNumeric, so it is placed straight into the
                    ' filter. For example, "1543" gives WHERE (CD_ID = 1543).
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ID = " & lbl_ID.Text & ")"

                    ' A dynamic cursor with pessimistic locking, so the row can be edited in place
                    ' and committed with Update.
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty

                End If

                ' When no row matches, no field is written and Update is not called. The status,
                ' service, reload and close steps after the With block still run.
                If .RecordCount > 0 Then

                    ' The current user's code is recorded on every save, whichever fields changed.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    ' Text fields follow one rule throughout: trimmed-empty text becomes NULL and
                    ' any other text is stored untrimmed. For example, "   " gives NULL, while "
                    ' A1 " is stored with its spaces.
                    If Not Trim(txt_Identificacao_DOT.Text) = "" Then

                        .Fields("DS_IDENTIFICACAO_DOT").Value = txt_Identificacao_DOT.Text

                    Else

                        .Fields("DS_IDENTIFICACAO_DOT").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Identificacao_FOGO.Text) = "" Then

                        .Fields("DS_IDENTIFICACAO_FOGO").Value = txt_Identificacao_FOGO.Text

                    Else

                        .Fields("DS_IDENTIFICACAO_FOGO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Matricula.Text) = "" Then

                        .Fields("DS_MATRICULA").Value = txt_Matricula.Text

                    Else

                        .Fields("DS_MATRICULA").Value = DBNull.Value

                    End If

                    ' CDbl has no fallback. Empty or non-numeric text raises an exception, which
                    ' jumps to the Catch block and cancels the whole edit. Parsing follows the
                    ' current culture's decimal separator.
                    .Fields("NR_ALTURA").Value = CDbl(txt_NrAltura.Text)
                    .Fields("NR_LARGURA").Value = CDbl(txt_NrLargura.Text)

                    ' Each service-type box is stored as its own Boolean. Nothing here keeps the
                    ' boxes mutually exclusive, so any combination can be saved.
                    .Fields("X_CONSERTO_TIPO_SERVICO").Value = X_Conserto_Tipo_Servico.Checked
                    .Fields("X_REFORMA_TIPO_SERVICO").Value = X_Reforma_Tipo_Servico.Checked
                    .Fields("X_TENTATIVA_HUM_TIPO_SERVICO").Value = X_Tentativa_Hum_Tipo_Servico.Checked
                    .Fields("X_TENTATIVA_DOIS_TIPO_SERVICO").Value = X_Tentativa_Dois_Tipo_Servico.Checked
                    .Fields("X_TENTATIVA_TRES_TIPO_SERVICO").Value = X_Tentativa_Tres_Tipo_Servico.Checked
                    .Fields("X_TENTATIVA_QUATRO_TIPO_SERVICO").Value = X_Tentativa_Quatro_Tipo_Servico.Checked
                    .Fields("X_TENTATIVA_CINCO_TIPO_SERVICO").Value = X_Tentativa_Cinco_Tipo_Servico.Checked

                    ' Limpeza
                    If IsNumeric(txt_Operador_Limpeza.Text) Then

                        ' Operator codes are passed as text and left for the provider to convert.
                        ' The IsNumeric gate means "12" is stored, while "" or "abc" becomes NULL.
                        .Fields("CD_OPERADOR_LIMPEZA").Value = txt_Operador_Limpeza.Text

                    Else

                        .Fields("CD_OPERADOR_LIMPEZA").Value = DBNull.Value

                    End If

                    ' The "saída" (exit) box feeds the unprefixed HR_ column, and the "entrada"
                    ' (entry) box feeds HR_INICIAL_. Every stage below uses the same mapping.
                    If IsDate(txt_HrSaida_Limpeza.Text) Then

                        .Fields("HR_LIMPEZA").Value = txt_HrSaida_Limpeza.Text

                    Else

                        .Fields("HR_LIMPEZA").Value = DBNull.Value

                    End If

                    ' IsDate accepts plain times, so "08:30" is stored, while "" or "25:99"
                    ' becomes NULL instead of raising an error.
                    If IsDate(txt_HrEntrada_Limpeza.Text) Then

                        .Fields("HR_INICIAL_LIMPEZA").Value = txt_HrEntrada_Limpeza.Text

                    Else

                        .Fields("HR_INICIAL_LIMPEZA").Value = DBNull.Value

                    End If

                    ' The stage date is also passed as text, and only a value IsDate accepts
                    ' reaches the column.
                    If IsDate(txt_DtSaida_Limpeza.Text) Then

                        .Fields("DT_LIMPEZA").Value = txt_DtSaida_Limpeza.Text

                    Else

                        .Fields("DT_LIMPEZA").Value = DBNull.Value

                    End If

                    ' Observation text uses the same blank-to-NULL rule as the identification
                    ' fields.
                    If Not Trim(txt_OBS_Limpeza.Text) = "" Then

                        .Fields("DS_OBS_LIMPEZA").Value = txt_OBS_Limpeza.Text

                    Else

                        .Fields("DS_OBS_LIMPEZA").Value = DBNull.Value

                    End If

                    ' Inspeção Inicial
                    If IsNumeric(txt_Operador_Inspecao_Inicial.Text) Then

                        ' Each stage from here on repeats the block used for cleaning: operator
                        ' code, exit time, entry time and date, then stage-specific fields.
                        .Fields("CD_OPERADOR_INSPECAO_INICIAL").Value = txt_Operador_Inspecao_Inicial.Text

                    Else

                        .Fields("CD_OPERADOR_INSPECAO_INICIAL").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Lonas_Inspecao_Inicial.Text) = "" Then

                        .Fields("DS_LONAS_INSPECAO_INICIAL").Value = txt_Lonas_Inspecao_Inicial.Text

                    Else

                        .Fields("DS_LONAS_INSPECAO_INICIAL").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Sulco_Inspecao_Inicial.Text) = "" Then

                        .Fields("DS_SULCO_INSPECAO_INICIAL").Value = txt_Sulco_Inspecao_Inicial.Text

                    Else

                        .Fields("DS_SULCO_INSPECAO_INICIAL").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Laudo_Inspecao_Inicial.Text) = "" Then

                        .Fields("DS_LAUDO_INSPECAO_INICIAL").Value = txt_Laudo_Inspecao_Inicial.Text

                    Else

                        .Fields("DS_LAUDO_INSPECAO_INICIAL").Value = DBNull.Value

                    End If

                    ' The approved, rejected and reprocess flags are written independently,
                    ' exactly as the boxes stand.
                    .Fields("X_APROVADO_INSPECAO_INICIAL").Value = X_Aprovado_Inspecao_Inicial.Checked
                    .Fields("X_REPROVADO_INSPECAO_INICIAL").Value = X_Reprovado_Inspecao_Inicial.Checked
                    .Fields("X_REPROCESSO_INSPECAO_INICIAL").Value = X_Reprocesso_Inspecao_Inicial.Checked

                    'Raspagem
                    If IsNumeric(txt_Operador_Raspagem.Text) Then

                        ' The scraping stage uses the same operator, time and date gates as
                        ' cleaning.
                        .Fields("CD_OPERADOR_RASPAGEM").Value = txt_Operador_Raspagem.Text

                    Else

                        .Fields("CD_OPERADOR_RASPAGEM").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Raspagem.Text) Then

                        .Fields("HR_RASPAGEM").Value = txt_HrSaida_Raspagem.Text

                    Else

                        .Fields("HR_RASPAGEM").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Raspagem.Text) Then

                        .Fields("HR_INICIAL_RASPAGEM").Value = txt_HrEntrada_Raspagem.Text

                    Else

                        .Fields("HR_INICIAL_RASPAGEM").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Raspagem.Text) Then

                        .Fields("DT_RASPAGEM").Value = txt_DtSaida_Raspagem.Text

                    Else

                        .Fields("DT_RASPAGEM").Value = DBNull.Value

                    End If

                    ' The three scraping measurements use CDbl, so each box must hold a number. A
                    ' blank box aborts the save through the Catch block.
                    .Fields("NR_RAIO_RASPAGEM").Value = CDbl(txt_NrRaio_Raspagem.Text)
                    .Fields("NR_LARGURA_RASPAGEM").Value = CDbl(txt_NrLargura_Raspagem.Text)
                    .Fields("NR_COMPRIMENTO_RASPAGEM").Value = CDbl(txt_NrComprimento_Raspagem.Text)

                    ' The two angle flags come straight from their check boxes, with the column
                    ' names used as they stand.
                    .Fields("X_ANGULO_C_RASPAGEM").Value = X_Angulo_C_Raspagem.Checked
                    .Fields("X_ANGULO_R_RASPAGEM").Value = X_Angulo_D_Raspagem.Checked

                    'NDI
                    If IsNumeric(txt_Operador_NDI.Text) Then

                        ' NDI operator, times and date follow the same NULL rules as the earlier
                        ' stages.
                        .Fields("CD_OPERADOR_NDI").Value = txt_Operador_NDI.Text

                    Else

                        .Fields("CD_OPERADOR_NDI").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_NDI.Text) Then

                        .Fields("HR_NDI").Value = txt_HrSaida_NDI.Text

                    Else

                        .Fields("HR_NDI").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_NDI.Text) Then

                        .Fields("HR_INICIAL_NDI").Value = txt_HrEntrada_NDI.Text

                    Else

                        .Fields("HR_INICIAL_NDI").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_NDI.Text) Then

                        .Fields("DT_NDI").Value = txt_DtSaida_NDI.Text

                    Else

                        .Fields("DT_NDI").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_NDI.Text) = "" Then

                        .Fields("DS_OBS_NDI").Value = txt_Obs_NDI.Text

                    Else

                        .Fields("DS_OBS_NDI").Value = DBNull.Value

                    End If

                    ' The two NDI result flags are stored separately, so both, either or neither
                    ' may be true.
                    .Fields("X_APROVADO_NDI").Value = X_Aprovado_NDI.Checked
                    .Fields("X_REPROVADO_NDI").Value = X_Reprovado_NDI.Checked

                    ' Escareamento
                    If IsNumeric(txt_Operador_Escareacao.Text) Then

                        ' The countersinking stage repeats the operator, time and date gates.
                        .Fields("CD_OPERADOR_ESCAREACAO").Value = txt_Operador_Escareacao.Text

                    Else

                        .Fields("CD_OPERADOR_ESCAREACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Escareacao.Text) Then

                        .Fields("HR_ESCAREACAO").Value = txt_HrSaida_Escareacao.Text

                    Else

                        .Fields("HR_ESCAREACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Escareacao.Text) Then

                        .Fields("HR_INICIAL_ESCAREACAO").Value = txt_HrEntrada_Escareacao.Text

                    Else

                        .Fields("HR_INICIAL_ESCAREACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Escareacao.Text) Then

                        .Fields("DT_ESCAREACAO").Value = txt_DtSaida_Escareacao.Text

                    Else

                        .Fields("DT_ESCAREACAO").Value = DBNull.Value

                    End If

                    ' Each countersinking defect flag is its own Boolean column and is written on
                    ' every save, even when unchecked.
                    .Fields("X_BGW_ESCAREACAO").Value = X_BGW_Escareacao.Checked
                    .Fields("X_BSW_ESCAREACAO").Value = X_BSW_Escareacao.Checked
                    .Fields("X_BTW_ESCAREACAO").Value = X_BTW_Escareacao.Checked
                    .Fields("X_EXCESSO_ESCAREACAO").Value = X_Excesso_Escareacao.Checked
                    .Fields("X_RET_CINTA_ESCAREACAO").Value = X_RetCinta_Escareacao.Checked

                    'Cimentação
                    If IsNumeric(txt_Operador_Cimentacao.Text) Then

                        ' The cementing stage has no numeric or flag fields, only operator, times,
                        ' date and observation.
                        .Fields("CD_OPERADOR_CIMENTACAO").Value = txt_Operador_Cimentacao.Text

                    Else

                        .Fields("CD_OPERADOR_CIMENTACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Cimentacao.Text) Then

                        .Fields("HR_CIMENTACAO").Value = txt_HrSaida_Cimentacao.Text

                    Else

                        .Fields("HR_CIMENTACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Cimentacao.Text) Then

                        .Fields("HR_INICIAL_CIMENTACAO").Value = txt_HrEntrada_Cimentacao.Text

                    Else

                        .Fields("HR_INICIAL_CIMENTACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Cimentacao.Text) Then

                        .Fields("DT_CIMENTACAO").Value = txt_DtSaida_Cimentacao.Text

                    Else

                        .Fields("DT_CIMENTACAO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Cimentacao.Text) = "" Then

                        .Fields("DS_OBS_CIMENTACAO").Value = txt_Obs_Cimentacao.Text

                    Else

                        .Fields("DS_OBS_CIMENTACAO").Value = DBNull.Value

                    End If

                    'Conserto
                    If IsNumeric(txt_Operador_Conserto.Text) Then

                        ' The repair stage adds observation, quadrant counts, patch counts and two
                        ' flags to the usual operator, time and date fields.
                        .Fields("CD_OPERADOR_CONSERTO").Value = txt_Operador_Conserto.Text

                    Else

                        .Fields("CD_OPERADOR_CONSERTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Conserto.Text) Then

                        .Fields("HR_CONSERTO").Value = txt_HrSaida_Conserto.Text

                    Else

                        .Fields("HR_CONSERTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Conserto.Text) Then

                        .Fields("HR_INICIAL_CONSERTO").Value = txt_HrEntrada_Conserto.Text

                    Else

                        .Fields("HR_INICIAL_CONSERTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Conserto.Text) Then

                        .Fields("DT_CONSERTO").Value = txt_DtSaida_Conserto.Text

                    Else

                        .Fields("DT_CONSERTO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Conserto.Text) = "" Then

                        .Fields("DS_OBS_CONSERTO").Value = txt_Obs_Conserto.Text

                    Else

                        .Fields("DS_OBS_CONSERTO").Value = DBNull.Value

                    End If

                    ' Unlike most text fields, a blank quadrant becomes "0" rather than NULL. A
                    ' non-blank value is passed unchecked, so "3" is stored as given and a
                    ' non-numeric entry is left to the provider's conversion.
                    If Not Trim(txt_Quadrante_Hum_Conserto.Text) = "" Then

                        .Fields("NR_QUADRANTE_HUM_CONSERTO").Value = txt_Quadrante_Hum_Conserto.Text

                    Else

                        .Fields("NR_QUADRANTE_HUM_CONSERTO").Value = "0"

                    End If

                    If Not Trim(txt_Quadrante_Dois_Conserto.Text) = "" Then

                        .Fields("NR_QUADRANTE_DOIS_CONSERTO").Value = txt_Quadrante_Dois_Conserto.Text

                    Else

                        .Fields("NR_QUADRANTE_DOIS_CONSERTO").Value = "0"

                    End If

                    If Not Trim(txt_Quadrante_Tres_Conserto.Text) = "" Then

                        .Fields("NR_QUADRANTE_TRES_CONSERTO").Value = txt_Quadrante_Tres_Conserto.Text

                    Else

                        .Fields("NR_QUADRANTE_TRES_CONSERTO").Value = "0"

                    End If

                    If Not Trim(txt_Quadrante_Quatro_Conserto.Text) = "" Then

                        .Fields("NR_QUADRANTE_QUATRO_CONSERTO").Value = txt_Quadrante_Quatro_Conserto.Text

                    Else

                        .Fields("NR_QUADRANTE_QUATRO_CONSERTO").Value = "0"

                    End If

                    ' Patch counts follow the same rule as quadrants: blank gives "0", anything
                    ' else is passed through as typed.
                    If Not Trim(txt_Manchao_Hum_Conserto.Text) = "" Then

                        .Fields("NR_MANCHAO_HUM_CONSERTO").Value = txt_Manchao_Hum_Conserto.Text

                    Else

                        .Fields("NR_MANCHAO_HUM_CONSERTO").Value = "0"

                    End If

                    If Not Trim(txt_Manchao_Dois_Conserto.Text) = "" Then

                        .Fields("NR_MANCHAO_DOIS_CONSERTO").Value = txt_Manchao_Dois_Conserto.Text

                    Else

                        .Fields("NR_MANCHAO_DOIS_CONSERTO").Value = "0"

                    End If

                    If Not Trim(txt_Manchao_Tres_Conserto.Text) = "" Then

                        .Fields("NR_MANCHAO_TRES_CONSERTO").Value = txt_Manchao_Tres_Conserto.Text

                    Else

                        .Fields("NR_MANCHAO_TRES_CONSERTO").Value = "0"

                    End If

                    If Not Trim(txt_Manchao_Quatro_Conserto.Text) = "" Then

                        .Fields("NR_MANCHAO_QUATRO_CONSERTO").Value = txt_Manchao_Quatro_Conserto.Text

                    Else

                        .Fields("NR_MANCHAO_QUATRO_CONSERTO").Value = "0"

                    End If

                    ' The leak and reinforcement flags close the repair stage.
                    .Fields("X_VAZADO_CONSERTO").Value = X_Vazado_Conserto.Checked
                    .Fields("X_REFORCO_CONSERTO").Value = X_Reforco_Conserto.Checked

                    'Enchimento
                    If IsNumeric(txt_Operador_Enchimento.Text) Then

                        ' The filling stage uses the standard operator, time, date and observation
                        ' pattern.
                        .Fields("CD_OPERADOR_ENCHIMENTO").Value = txt_Operador_Enchimento.Text

                    Else

                        .Fields("CD_OPERADOR_ENCHIMENTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Enchimento.Text) Then

                        .Fields("HR_ENCHIMENTO").Value = txt_HrSaida_Enchimento.Text

                    Else

                        .Fields("HR_ENCHIMENTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Enchimento.Text) Then

                        .Fields("HR_INICIAL_ENCHIMENTO").Value = txt_HrEntrada_Enchimento.Text

                    Else

                        .Fields("HR_INICIAL_ENCHIMENTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Enchimento.Text) Then

                        .Fields("DT_ENCHIMENTO").Value = txt_DtSaida_Enchimento.Text

                    Else

                        .Fields("DT_ENCHIMENTO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Enchimento.Text) = "" Then

                        .Fields("DS_OBS_ENCHIMENTO").Value = txt_Obs_Enchimento.Text

                    Else

                        .Fields("DS_OBS_ENCHIMENTO").Value = DBNull.Value

                    End If

                    'Aplicação de Banda
                    If IsNumeric(txt_Operador_Aplicacao_Banda.Text) Then

                        ' Band application follows the same pattern as filling.
                        .Fields("CD_OPERADOR_APLICACAO_BANDA").Value = txt_Operador_Aplicacao_Banda.Text

                    Else

                        .Fields("CD_OPERADOR_APLICACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Aplicacao_Banda.Text) Then

                        .Fields("HR_APLICACAO_BANDA").Value = txt_HrSaida_Aplicacao_Banda.Text

                    Else

                        .Fields("HR_APLICACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Aplicacao_Banda.Text) Then

                        .Fields("HR_INICIAL_APLICACAO_BANDA").Value = txt_HrEntrada_Aplicacao_Banda.Text

                    Else

                        .Fields("HR_INICIAL_APLICACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Aplicacao_Banda.Text) Then

                        .Fields("DT_APLICACAO_BANDA").Value = txt_DtSaida_Aplicacao_Banda.Text

                    Else

                        .Fields("DT_APLICACAO_BANDA").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Aplicacao_Banda.Text) = "" Then

                        .Fields("DS_OBS_APLICACAO_BANDA").Value = txt_Obs_Aplicacao_Banda.Text

                    Else

                        .Fields("DS_OBS_APLICACAO_BANDA").Value = DBNull.Value

                    End If

                    'Envelopamento
                    If IsNumeric(txt_Operador_Envelopamento.Text) Then

                        ' The wrapping stage adds three number fields after its times and date.
                        .Fields("CD_OPERADOR_ENVELOPAMENTO").Value = txt_Operador_Envelopamento.Text

                    Else

                        .Fields("CD_OPERADOR_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Envelopamento.Text) Then

                        .Fields("HR_ENVELOPAMENTO").Value = txt_HrSaida_Envelopamento.Text

                    Else

                        .Fields("HR_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Envelopamento.Text) Then

                        .Fields("HR_INICIAL_ENVELOPAMENTO").Value = txt_HrEntrada_Envelopamento.Text

                    Else

                        .Fields("HR_INICIAL_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Envelopamento.Text) Then

                        .Fields("DT_ENVELOPAMENTO").Value = txt_DtSaida_Envelopamento.Text

                    Else

                        .Fields("DT_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    ' These wrapping numbers are only checked for blank text, not with IsNumeric,
                    ' so blank gives NULL rather than the "0" used for the repair counts.
                    If Not Trim(txt_NrEnv_Envelopamento.Text) = "" Then

                        .Fields("NR_ENV_ENVELOPAMENTO").Value = txt_NrEnv_Envelopamento.Text

                    Else

                        .Fields("NR_ENV_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_NrAR_Envelopamento.Text) = "" Then

                        .Fields("NR_AR_ENVELOPAMENTO").Value = txt_NrAR_Envelopamento.Text

                    Else

                        .Fields("NR_AR_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_NrProt_Envelopamento.Text) = "" Then

                        .Fields("NR_PROT_ENVELOPAMENTO").Value = txt_NrProt_Envelopamento.Text

                    Else

                        .Fields("NR_PROT_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Envelopamento.Text) = "" Then

                        .Fields("DS_OBS_ENVELOPAMENTO").Value = txt_Obs_Envelopamento.Text

                    Else

                        .Fields("DS_OBS_ENVELOPAMENTO").Value = DBNull.Value

                    End If

                    'Montagem
                    If IsNumeric(txt_Operador_Montagem.Text) Then

                        ' The assembly stage uses the standard operator, time, date and
                        ' observation pattern.
                        .Fields("CD_OPERADOR_MONTAGEM").Value = txt_Operador_Montagem.Text

                    Else

                        .Fields("CD_OPERADOR_MONTAGEM").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Montagem.Text) Then

                        .Fields("HR_MONTAGEM").Value = txt_HrSaida_Montagem.Text

                    Else

                        .Fields("HR_MONTAGEM").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Montagem.Text) Then

                        .Fields("HR_INICIAL_MONTAGEM").Value = txt_HrEntrada_Montagem.Text

                    Else

                        .Fields("HR_INICIAL_MONTAGEM").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Montagem.Text) Then

                        .Fields("DT_MONTAGEM").Value = txt_DtSaida_Montagem.Text

                    Else

                        .Fields("DT_MONTAGEM").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Montagem.Text) = "" Then

                        .Fields("DS_OBS_MONTAGEM").Value = txt_Obs_Montagem.Text

                    Else

                        .Fields("DS_OBS_MONTAGEM").Value = DBNull.Value

                    End If

                    'Vulcanização
                    If IsNumeric(txt_Operador_Vulcanizacao.Text) Then

                        ' The vulcanization stage follows, with two required numeric fields after
                        ' its date.
                        .Fields("CD_OPERADOR_VULCANIZACAO").Value = txt_Operador_Vulcanizacao.Text

                    Else

                        .Fields("CD_OPERADOR_VULCANIZACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Vulcanizacao.Text) Then

                        .Fields("HR_VULCANIZACAO").Value = txt_HrSaida_Vulcanizacao.Text

                    Else

                        .Fields("HR_VULCANIZACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Vulcanizacao.Text) Then

                        .Fields("HR_INICIAL_VULCANIZACAO").Value = txt_HrEntrada_Vulcanizacao.Text

                    Else

                        .Fields("HR_INICIAL_VULCANIZACAO").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Vulcanizacao.Text) Then

                        .Fields("DT_VULCANIZACAO").Value = txt_DtSaida_Vulcanizacao.Text

                    Else

                        .Fields("DT_VULCANIZACAO").Value = DBNull.Value

                    End If

                    ' Nozzle and cycle go through CDbl with no default, so both boxes must hold
                    ' numbers or the save is cancelled.
                    .Fields("NR_BICO_VULCANIZACAO").Value = CDbl(txt_NrBico_Vulcanizacao.Text)
                    .Fields("NR_CICLO_VULCANIZACAO").Value = CDbl(txt_NrCiclo_Vulcanizacao.Text)

                    If Not Trim(txt_Obs_Vulcanizacao.Text) = "" Then

                        .Fields("DS_OBS_VULCANIZACAO").Value = txt_Obs_Vulcanizacao.Text

                    Else

                        .Fields("DS_OBS_VULCANIZACAO").Value = DBNull.Value

                    End If

                    'Inspeção Final
                    If IsNumeric(txt_Operador_Inspecao_Final.Text) Then

                        ' The final inspection stage uses the standard operator, time and date
                        ' gates before its report and flags.
                        .Fields("CD_OPERADOR_INSPECAO_FINAL").Value = txt_Operador_Inspecao_Final.Text

                    Else

                        .Fields("CD_OPERADOR_INSPECAO_FINAL").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Inspecao_Final.Text) Then

                        .Fields("HR_INSPECAO_FINAL").Value = txt_HrSaida_Inspecao_Final.Text

                    Else

                        .Fields("HR_INSPECAO_FINAL").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Inspecao_Final.Text) Then

                        .Fields("HR_INICIAL_INSPECAO_FINAL").Value = txt_HrEntrada_Inspecao_Final.Text

                    Else

                        .Fields("HR_INICIAL_INSPECAO_FINAL").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtSaida_Inspecao_Final.Text) Then

                        .Fields("DT_INSPECAO_FINAL").Value = txt_DtSaida_Inspecao_Final.Text

                    Else

                        .Fields("DT_INSPECAO_FINAL").Value = DBNull.Value

                    End If

                    ' The final report and observation are separate columns, each NULL when blank.
                    If Not Trim(txt_Laudo_Inspecao_Final.Text) = "" Then

                        .Fields("DS_LAUDO_INSPECAO_FINAL").Value = txt_Laudo_Inspecao_Final.Text

                    Else

                        .Fields("DS_LAUDO_INSPECAO_FINAL").Value = DBNull.Value

                    End If

                    If Not Trim(txt_Obs_Inspecao_Final.Text) = "" Then

                        .Fields("DS_OBS_INSPECAO_FINAL").Value = txt_Obs_Inspecao_Final.Text

                    Else

                        .Fields("DS_OBS_INSPECAO_FINAL").Value = DBNull.Value

                    End If

                    ' The vulcanization time column is filled from the final-inspection box, again
                    ' through CDbl with no default.
                    .Fields("NR_TEMPO_VULCANIZACAO").Value = CDbl(txt_Tempo_Vulcanizacao_Inspecao_Final.Text)
                    ' The six final-inspection flags are saved exactly as checked, with no rule
                    ' tying OK, reprocess and refused together.
                    .Fields("X_OK_INSPECAO_FINAL").Value = X_Ok_Inspecao_Final.Checked
                    .Fields("X_REPROCESSAR_INSPECAO_FINAL").Value = X_Reprocessar_Inspecao_Final.Checked
                    .Fields("X_RECUSADO_INSPECAO_FINAL").Value = X_Recusado_Inspecao_Final.Checked
                    .Fields("X_DPC_INSPECAO_FINAL").Value = X_DPC_Inspecao_Final.Checked
                    .Fields("X_PRESSAO_INSPECAO_FINAL").Value = X_Pressao_Inspecao_Final.Checked
                    .Fields("X_TEMPERATURA_INSPECAO_FINAL").Value = X_Temperatura_Inspecao_Final.Checked

                    ' Preparação de Banda
                    If IsNumeric(txt_Operador_Preparacao_Banda.Text) Then

                        ' The band preparation stage is the last block. Its date box is named
                        ' differently from the other stages but uses the same IsDate gate.
                        .Fields("CD_OPERADOR_PREPARACAO_BANDA").Value = txt_Operador_Preparacao_Banda.Text

                    Else

                        .Fields("CD_OPERADOR_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrSaida_Preparacao_Banda.Text) Then

                        .Fields("HR_PREPARACAO_BANDA").Value = txt_HrSaida_Preparacao_Banda.Text

                    Else

                        .Fields("HR_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsDate(txt_HrEntrada_Preparacao_Banda.Text) Then

                        .Fields("HR_INICIAL_PREPARACAO_BANDA").Value = txt_HrEntrada_Preparacao_Banda.Text

                    Else

                        .Fields("HR_INICIAL_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsDate(txt_DtPreparacao_Banda.Text) Then

                        .Fields("DT_PREPARACAO_BANDA").Value = txt_DtPreparacao_Banda.Text

                    Else

                        .Fields("DT_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    If Not Trim(txt_OBS_Preparacao_Banda.Text) = "" Then

                        .Fields("DS_OBS_PREPARACAO_BANDA").Value = txt_OBS_Preparacao_Banda.Text

                    Else

                        .Fields("DS_OBS_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    ' The drawing and cushion codes are stored only when numeric. These same two
                    ' boxes later decide whether the technical sheet is generated.
                    If IsNumeric(txt_Desenho_Preparacao_Banda.Text) Then

                        .Fields("CD_DESENHO_PREPARACAO_BANDA").Value = txt_Desenho_Preparacao_Banda.Text

                    Else

                        .Fields("CD_DESENHO_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    If IsNumeric(txt_Coxim_Preparacao_Banda.Text) Then

                        .Fields("CD_COXIM_PREPARACAO_BANDA").Value = txt_Coxim_Preparacao_Banda.Text

                    Else

                        .Fields("CD_COXIM_PREPARACAO_BANDA").Value = DBNull.Value

                    End If

                    ' The four band measurements use CDbl with no default. Each target column is
                    ' filled from the box paired with it here, whatever their names suggest.
                    .Fields("NR_COMPRIMENTO_PREPARACAO_BANDA").Value = CDbl(txt_NrComprimento_Desenho_Preparacao_Banda.Text)
                    .Fields("NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA").Value = CDbl(txt_NrComprimento_Preparacao_Banda.Text)
                    .Fields("NR_LARGURA_COXIM_PREPARACAO_BANDA").Value = CDbl(txt_NrLargura_Coxim_Preparacao_Banda.Text)
                    .Fields("NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA").Value = CDbl(txt_NrCircunferencia_Preparacao_Banda.Text)

                    ' The form's sheet number is required numeric text. A blank box raises an
                    ' exception and aborts the update.
                    .Fields("NR_FICHA_OS").Value = CDbl(txt_OrdemServico_Ficha.Text)

                    ' The update timestamp comes from Busca_DataHora_Servidor(1) rather than the
                    ' local clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                    ' Update is reached only after every assignment above has succeeded. Any
                    ' conversion failure jumps to Catch first, so the row is never left partly
                    ' written.
                    .Update()

                End If

            End With

            ' This status is set whether or not a row was found.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' VB's Or evaluates both IsNumeric calls, and one numeric code is enough. For example,
            ' drawing "5" with a blank cushion still generates the sheet.
            If IsNumeric(txt_Desenho_Preparacao_Banda.Text) Or IsNumeric(txt_Coxim_Preparacao_Banda.Text) Then

                ' The service is built from the session's user, branch and company codes, each
                ' converted with CInt.
                Dim ordemServicoServico As New OrdemServicosServico(CInt(Codigo_Usuario), CInt(Codigo_Filial), CInt(Codigo_Empresa))

                ' Runs only after Update, so the service works from the saved row. An exception
                ' here still reaches the Catch block, but the row is already committed.
                ordemServicoServico.GerarFichaTecnicaDadosAdicionais(CInt(lbl_ID.Text))

            End If

            ' Codigo_Pesquisado is set to the saved ID immediately before Localizar is called.
            Codigo_Pesquisado = CLng(lbl_ID.Text)

            Localizar()

            ' The filter is built as text. For example, ID 1543 gives "CD_ID = 1543" for table
            ' TBL_ORDEM_SERVICO_ITENS.
            GravarMD5(String.Format("CD_ID = {0}", lbl_ID.Text), "TBL_ORDEM_SERVICO_ITENS", "")

            frm_Principal.st_Status.Text = "Pronto."

            ' Button state 4 is applied just before the form closes.
            Controla_Botoes(4)

            ' The form closes only on the success path. An exception skips this, leaving the form
            ' open with its values intact.
            Close()

        Catch exceptionError As Exception

            ' State 1 is adStateOpen. The BOF and EOF checks ensure there is a current row, since
            ' CancelUpdate needs one to discard the pending field edits.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()

            ' The error text is joined with the current method's name, taken by reflection, so the
            ' report shows where it failed, and the form's Name is passed as well.
            Trata_Erros(exceptionError.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)

        End Try

    End Sub
#End Region

End Class
