' Loads one record of additional item data from the SEL_ORDEM_SERVICO_ITENS view into this form
' for viewing. Localizar takes its key from the shared Codigo_Pesquisado value, opens the
' Tb_DadosAdicionais ADO recordset on that key, and copies columns of the current row into text
' boxes, checkboxes and labels, section by section (Limpeza, Raspagem, Vulcanizacao and the
' others). Codigo_Pesquisado must be set before Localizar runs, and it is reset to zero as soon as
' the query is opened. After loading, Carrega_Dados_Cabecalho runs and then Controla_Botoes
' receives the Visualizar value. Any exception goes to Trata_Erros.
Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum Tipo_Acao As Byte
        ''' <summary>
        ''' This is the only member declared in this enum. Localizar passes it to Controla_Botoes
        ''' once a lookup has finished.
        ''' </summary>
        Visualizar = 4
    End Enum

    ''' <summary>
    ''' Fills the form from the row whose CD_ID equals Codigo_Pesquisado. It only writes into
    ''' controls and never clears them first, so a control whose column is null or fails its guard
    ''' keeps whatever it held before the call. A zero or stale Codigo_Pesquisado simply queries
    ''' that value.
    ''' </summary>
    Private Sub Localizar()
        ' Any exception anywhere below skips the rest of the loading, Carrega_Dados_Cabecalho,
        ' Controla_Botoes and the "Pronto." status. Controls already filled keep their new values.
        Try
            ' The form itself is passed in before any status text or loading call, so whatever
            ' Type_Cast does to the form happens before the record is read.
            Call Type_Cast(Me)
            ' The main form's status bar shows the search message while the query runs. The bar is
            ' reset to "Pronto." only on the success path at the end.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Pumps pending window messages so the new status text is painted before the blocking
            ' database call starts.
            System.Windows.Forms.Application.DoEvents()
            ' The loading indicator is started with False. The not-found branch ends it with the
            ' same argument before closing the form.
            Call Loading_Inicia(False)
            ' Inside this block the leading-dot calls (State, Close, Open, RecordCount) act on
            ' Tb_DadosAdicionais. The field reads below name the recordset explicitly instead.
            With Tb_DadosAdicionais
                Dim Sql As String = ""
                ' A State of 1 is ADO's open state. Opening an ADO recordset that is already open
                ' raises an error, so a recordset left open by an earlier search is closed first.
                If .State = 1 Then .Close()
                ' The key is concatenated into the filter as-is. For example, Codigo_Pesquisado =
                ' 57 gives "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (CD_ID = 57)".
                Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                ' The connection argument is left empty, so Open relies on a connection already
                ' attached to the recordset. The cursor is dynamic with optimistic locking, and
                ' after Open the recordset sits on the first returned row, which is the row read
                ' below.
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The key is consumed once the query is issued. A later call without assigning a
                ' new key would search for CD_ID = 0.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' Only a positive record count fills the form. Otherwise the not-found branch
                ' warns the user and closes the form.
                If .RecordCount > 0 Then
                    'Exibir buscando informações do produto selecionado.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_IDENTIFICACAO_DOT").Value) Then txt_Identificacao_DOT.Text = Tb_DadosAdicionais.Fields("DS_IDENTIFICACAO_DOT").Value
                    ' Text columns are guarded with IsDBNull, because a DBNull cannot be converted
                    ' to a String for Text. A null leaves the box unchanged.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_IDENTIFICACAO_FOGO").Value) Then txt_Identificacao_FOGO.Text = Tb_DadosAdicionais.Fields("DS_IDENTIFICACAO_FOGO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_MATRICULA").Value) Then txt_Matricula.Text = Tb_DadosAdicionais.Fields("DS_MATRICULA").Value
                    ' IsNumeric returns False for DBNull as well as for non-numeric text, so this
                    ' guard skips nulls too. A stored value such as 22.5 reaches the box through
                    ' VB's implicit conversion to string, using the current culture's decimal
                    ' separator.
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_ALTURA").Value) Then txt_NrAltura.Text = Tb_DadosAdicionais.Fields("NR_ALTURA").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_LARGURA").Value) Then txt_NrLargura.Text = Tb_DadosAdicionais.Fields("NR_LARGURA").Value

                    'Tipo Serviço
                    X_Conserto_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_CONSERTO_TIPO_SERVICO").Value
                    ' These checkbox columns are assigned with no guard. Each value is converted
                    ' to Boolean by VB's implicit conversion, where a non-zero number becomes
                    ' True. A value that cannot be converted raises an exception and jumps to the
                    ' Catch below, leaving every later control unfilled.
                    X_Reforma_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_REFORMA_TIPO_SERVICO").Value
                    X_Tentativa_Hum_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_TENTATIVA_HUM_TIPO_SERVICO").Value
                    X_Tentativa_Dois_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_TENTATIVA_DOIS_TIPO_SERVICO").Value
                    X_Tentativa_Tres_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_TENTATIVA_TRES_TIPO_SERVICO").Value
                    X_Tentativa_Quatro_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_TENTATIVA_QUATRO_TIPO_SERVICO").Value
                    X_Tentativa_Cinco_Tipo_Servico.Checked = Tb_DadosAdicionais.Fields("X_TENTATIVA_CINCO_TIPO_SERVICO").Value

                    'Limpeza
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_LIMPEZA").Value) Then txt_Operador_Limpeza.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_LIMPEZA").Value
                    ' The time and date columns use IsDate, which is False for DBNull and for
                    ' values that are not dates. A valid value is shown through the default
                    ' date-to-string conversion, so a time-only field may also display a date
                    ' part, depending on how the view returns it.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_LIMPEZA").Value) Then txt_HrSaida_Limpeza.Text = Tb_DadosAdicionais.Fields("HR_LIMPEZA").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_LIMPEZA").Value) Then txt_HrEntrada_Limpeza.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_LIMPEZA").Value
                    ' Each stage section follows the same order: operator code, exit time, start
                    ' time, exit date, then notes or measurements. The matching operator names are
                    ' loaded later, in the second block.
                    If IsDate(Tb_DadosAdicionais.Fields("DT_LIMPEZA").Value) Then txt_DtSaida_Limpeza.Text = Tb_DadosAdicionais.Fields("DT_LIMPEZA").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_LIMPEZA").Value) Then txt_OBS_Limpeza.Text = Tb_DadosAdicionais.Fields("DS_OBS_LIMPEZA").Value

                    'Inspecao Inicial
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_INSPECAO_INICIAL").Value) Then txt_Operador_Inspecao_Inicial.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_INSPECAO_INICIAL").Value
                    ' The inspection text fields are checked only for null, so an empty or
                    ' whitespace string is still copied into the box.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_LONAS_INSPECAO_INICIAL").Value) Then txt_Lonas_Inspecao_Inicial.Text = Tb_DadosAdicionais.Fields("DS_LONAS_INSPECAO_INICIAL").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_SULCO_INSPECAO_INICIAL").Value) Then txt_Sulco_Inspecao_Inicial.Text = Tb_DadosAdicionais.Fields("DS_SULCO_INSPECAO_INICIAL").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_LAUDO_INSPECAO_INICIAL").Value) Then txt_Laudo_Inspecao_Inicial.Text = Tb_DadosAdicionais.Fields("DS_LAUDO_INSPECAO_INICIAL").Value
                    ' The three inspection outcome checkboxes are set independently from their own
                    ' columns. Nothing here forces only one of them to be checked.
                    X_Aprovado_Inspecao_Inicial.Checked = Tb_DadosAdicionais.Fields("X_APROVADO_INSPECAO_INICIAL").Value
                    X_Reprovado_Inspecao_Inicial.Checked = Tb_DadosAdicionais.Fields("X_REPROVADO_INSPECAO_INICIAL").Value
                    X_Reprocesso_Inspecao_Inicial.Checked = Tb_DadosAdicionais.Fields("X_REPROCESSO_INSPECAO_INICIAL").Value

                    'Raspagem
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_RASPAGEM").Value) Then txt_Operador_Raspagem.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_RASPAGEM").Value
                    ' Raspagem follows the same guard pattern: IsNumeric for codes and measures,
                    ' IsDate for times and dates.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_RASPAGEM").Value) Then txt_HrSaida_Raspagem.Text = Tb_DadosAdicionais.Fields("HR_RASPAGEM").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_RASPAGEM").Value) Then txt_HrEntrada_Raspagem.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_RASPAGEM").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_RASPAGEM").Value) Then txt_DtSaida_Raspagem.Text = Tb_DadosAdicionais.Fields("DT_RASPAGEM").Value
                    ' The radius, width and length measures are shown only when numeric. A null or
                    ' text value leaves the previous entry in place.
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_RAIO_RASPAGEM").Value) Then txt_NrRaio_Raspagem.Text = Tb_DadosAdicionais.Fields("NR_RAIO_RASPAGEM").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_LARGURA_RASPAGEM").Value) Then txt_NrLargura_Raspagem.Text = Tb_DadosAdicionais.Fields("NR_LARGURA_RASPAGEM").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_COMPRIMENTO_RASPAGEM").Value) Then txt_NrComprimento_Raspagem.Text = Tb_DadosAdicionais.Fields("NR_COMPRIMENTO_RASPAGEM").Value
                    ' The two angle checkboxes are fed from the C and R columns. The box named D
                    ' takes X_ANGULO_R_RASPAGEM, so that pairing has to be preserved if either
                    ' name changes.
                    X_Angulo_C_Raspagem.Checked = Tb_DadosAdicionais.Fields("X_ANGULO_C_RASPAGEM").Value
                    X_Angulo_D_Raspagem.Checked = Tb_DadosAdicionais.Fields("X_ANGULO_R_RASPAGEM").Value

                    'NDI
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_NDI").Value) Then txt_Operador_NDI.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_NDI").Value
                    ' The NDI stage uses the same time and date guards as the other stages.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_NDI").Value) Then txt_HrSaida_NDI.Text = Tb_DadosAdicionais.Fields("HR_NDI").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_NDI").Value) Then txt_HrEntrada_NDI.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_NDI").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_NDI").Value) Then txt_DtSaida_NDI.Text = Tb_DadosAdicionais.Fields("DT_NDI").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_NDI").Value) Then txt_Obs_NDI.Text = Tb_DadosAdicionais.Fields("DS_OBS_NDI").Value
                    ' The approved and rejected flags are independent direct assignments, with the
                    ' same conversion behaviour as the other checkbox columns.
                    X_Aprovado_NDI.Checked = Tb_DadosAdicionais.Fields("X_APROVADO_NDI").Value
                    X_Reprovado_NDI.Checked = Tb_DadosAdicionais.Fields("X_REPROVADO_NDI").Value

                    'Escareacao
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_ESCAREACAO").Value) Then txt_Operador_Escareacao.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_ESCAREACAO").Value
                    ' Escareacao has no notes column in this list, only times, a date and flags.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_ESCAREACAO").Value) Then txt_HrSaida_Escareacao.Text = Tb_DadosAdicionais.Fields("HR_ESCAREACAO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_ESCAREACAO").Value) Then txt_HrEntrada_Escareacao.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_ESCAREACAO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_ESCAREACAO").Value) Then txt_DtSaida_Escareacao.Text = Tb_DadosAdicionais.Fields("DT_ESCAREACAO").Value
                    ' These five flags are assigned one after another. A conversion failure on one
                    ' of them leaves the flags after it and every later section unloaded.
                    X_BGW_Escareacao.Checked = Tb_DadosAdicionais.Fields("X_BGW_ESCAREACAO").Value
                    X_BSW_Escareacao.Checked = Tb_DadosAdicionais.Fields("X_BSW_ESCAREACAO").Value
                    X_BTW_Escareacao.Checked = Tb_DadosAdicionais.Fields("X_BTW_ESCAREACAO").Value
                    X_Excesso_Escareacao.Checked = Tb_DadosAdicionais.Fields("X_EXCESSO_ESCAREACAO").Value
                    X_RetCinta_Escareacao.Checked = Tb_DadosAdicionais.Fields("X_RET_CINTA_ESCAREACAO").Value

                    'Cimentação
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_CIMENTACAO").Value) Then txt_Operador_Cimentacao.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_CIMENTACAO").Value
                    ' Cimentacao has the same five-field layout as Limpeza: operator, two times,
                    ' date and notes.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_CIMENTACAO").Value) Then txt_HrSaida_Cimentacao.Text = Tb_DadosAdicionais.Fields("HR_CIMENTACAO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_CIMENTACAO").Value) Then txt_HrEntrada_Cimentacao.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_CIMENTACAO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_CIMENTACAO").Value) Then txt_DtSaida_Cimentacao.Text = Tb_DadosAdicionais.Fields("DT_CIMENTACAO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_CIMENTACAO").Value) Then txt_Obs_Cimentacao.Text = Tb_DadosAdicionais.Fields("DS_OBS_CIMENTACAO").Value

                    'Conserto
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_CONSERTO").Value) Then txt_Operador_Conserto.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_CONSERTO").Value
                    ' Conserto first loads the common stage fields, then the quadrant and patch
                    ' numbers, which need a stricter guard.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_CONSERTO").Value) Then txt_HrSaida_Conserto.Text = Tb_DadosAdicionais.Fields("HR_CONSERTO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_CONSERTO").Value) Then txt_HrEntrada_Conserto.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_CONSERTO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_CONSERTO").Value) Then txt_DtSaida_Conserto.Text = Tb_DadosAdicionais.Fields("DT_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_CONSERTO").Value) Then txt_Obs_Conserto.Text = Tb_DadosAdicionais.Fields("DS_OBS_CONSERTO").Value
                    ' AndAlso short-circuits, so Trim is only called on non-null values. A value
                    ' of "  " trims to "" and is skipped, while " 12 " passes and is copied
                    ' untrimmed into the box.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_QUADRANTE_HUM_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_QUADRANTE_HUM_CONSERTO").Value) <> "" Then txt_Quadrante_Hum_Conserto.Text = Tb_DadosAdicionais.Fields("NR_QUADRANTE_HUM_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_QUADRANTE_DOIS_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_QUADRANTE_DOIS_CONSERTO").Value) <> "" Then txt_Quadrante_Dois_Conserto.Text = Tb_DadosAdicionais.Fields("NR_QUADRANTE_DOIS_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_QUADRANTE_TRES_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_QUADRANTE_TRES_CONSERTO").Value) <> "" Then txt_Quadrante_Tres_Conserto.Text = Tb_DadosAdicionais.Fields("NR_QUADRANTE_TRES_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_QUADRANTE_QUATRO_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_QUADRANTE_QUATRO_CONSERTO").Value) <> "" Then txt_Quadrante_Quatro_Conserto.Text = Tb_DadosAdicionais.Fields("NR_QUADRANTE_QUATRO_CONSERTO").Value
                    ' The four patch-number columns use the same null-or-blank guard as the
                    ' quadrant columns.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_MANCHAO_HUM_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_MANCHAO_HUM_CONSERTO").Value) <> "" Then txt_Manchao_Hum_Conserto.Text = Tb_DadosAdicionais.Fields("NR_MANCHAO_HUM_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_MANCHAO_DOIS_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_MANCHAO_DOIS_CONSERTO").Value) <> "" Then txt_Manchao_Dois_Conserto.Text = Tb_DadosAdicionais.Fields("NR_MANCHAO_DOIS_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_MANCHAO_TRES_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_MANCHAO_TRES_CONSERTO").Value) <> "" Then txt_Manchao_Tres_Conserto.Text = Tb_DadosAdicionais.Fields("NR_MANCHAO_TRES_CONSERTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_MANCHAO_QUATRO_CONSERTO").Value) AndAlso Trim(Tb_DadosAdicionais.Fields("NR_MANCHAO_QUATRO_CONSERTO").Value) <> "" Then txt_Manchao_Quatro_Conserto.Text = Tb_DadosAdicionais.Fields("NR_MANCHAO_QUATRO_CONSERTO").Value
                    ' The two repair flags close the Conserto section with direct Boolean
                    ' assignments.
                    X_Vazado_Conserto.Checked = Tb_DadosAdicionais.Fields("X_VAZADO_CONSERTO").Value
                    X_Reforco_Conserto.Checked = Tb_DadosAdicionais.Fields("X_REFORCO_CONSERTO").Value

                    'Enchimento
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_ENCHIMENTO").Value) Then txt_Operador_Enchimento.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_ENCHIMENTO").Value
                    ' Enchimento uses the standard stage pattern, with notes guarded only against
                    ' null.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_ENCHIMENTO").Value) Then txt_HrSaida_Enchimento.Text = Tb_DadosAdicionais.Fields("HR_ENCHIMENTO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_ENCHIMENTO").Value) Then txt_HrEntrada_Enchimento.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_ENCHIMENTO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_ENCHIMENTO").Value) Then txt_DtSaida_Enchimento.Text = Tb_DadosAdicionais.Fields("DT_ENCHIMENTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_ENCHIMENTO").Value) Then txt_Obs_Enchimento.Text = Tb_DadosAdicionais.Fields("DS_OBS_ENCHIMENTO").Value

                    'Aplicação da Banda
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_APLICACAO_BANDA").Value) Then txt_Operador_Aplicacao_Banda.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_APLICACAO_BANDA").Value
                    ' Aplicacao da Banda loads operator, start and exit times, date and notes in
                    ' the same order.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_APLICACAO_BANDA").Value) Then txt_HrSaida_Aplicacao_Banda.Text = Tb_DadosAdicionais.Fields("HR_APLICACAO_BANDA").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_APLICACAO_BANDA").Value) Then txt_HrEntrada_Aplicacao_Banda.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_APLICACAO_BANDA").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_APLICACAO_BANDA").Value) Then txt_DtSaida_Aplicacao_Banda.Text = Tb_DadosAdicionais.Fields("DT_APLICACAO_BANDA").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_APLICACAO_BANDA").Value) Then txt_Obs_Aplicacao_Banda.Text = Tb_DadosAdicionais.Fields("DS_OBS_APLICACAO_BANDA").Value

                    'Envelopamento
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_ENVELOPAMENTO").Value) Then txt_Operador_Envelopamento.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_ENVELOPAMENTO").Value
                    ' Envelopamento loads its times and date like the other stages, then four
                    ' text-guarded fields.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_ENVELOPAMENTO").Value) Then txt_HrSaida_Envelopamento.Text = Tb_DadosAdicionais.Fields("HR_ENVELOPAMENTO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_ENVELOPAMENTO").Value) Then txt_HrEntrada_Envelopamento.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_ENVELOPAMENTO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_ENVELOPAMENTO").Value) Then txt_DtSaida_Envelopamento.Text = Tb_DadosAdicionais.Fields("DT_ENVELOPAMENTO").Value
                    ' The NR_ fields in this section are guarded with IsDBNull, not IsNumeric.
                    ' Non-numeric text stored in them is therefore still displayed.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_ENV_ENVELOPAMENTO").Value) Then txt_NrEnv_Envelopamento.Text = Tb_DadosAdicionais.Fields("NR_ENV_ENVELOPAMENTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_AR_ENVELOPAMENTO").Value) Then txt_NrAR_Envelopamento.Text = Tb_DadosAdicionais.Fields("NR_AR_ENVELOPAMENTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_ENVELOPAMENTO").Value) Then txt_Obs_Envelopamento.Text = Tb_DadosAdicionais.Fields("DS_OBS_ENVELOPAMENTO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("NR_PROT_ENVELOPAMENTO").Value) Then txt_NrProt_Envelopamento.Text = Tb_DadosAdicionais.Fields("NR_PROT_ENVELOPAMENTO").Value

                    'Montagem
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_MONTAGEM").Value) Then txt_Operador_Montagem.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_MONTAGEM").Value
                    ' Montagem uses the standard stage pattern.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_MONTAGEM").Value) Then txt_HrSaida_Montagem.Text = Tb_DadosAdicionais.Fields("HR_MONTAGEM").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_MONTAGEM").Value) Then txt_HrEntrada_Montagem.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_MONTAGEM").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_MONTAGEM").Value) Then txt_DtSaida_Montagem.Text = Tb_DadosAdicionais.Fields("DT_MONTAGEM").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_MONTAGEM").Value) Then txt_Obs_Montagem.Text = Tb_DadosAdicionais.Fields("DS_OBS_MONTAGEM").Value

                    'Vulcanizacao
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_VULCANIZACAO").Value) Then txt_Operador_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_VULCANIZACAO").Value
                    ' Vulcanizacao adds two numeric fields after its times and date.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_VULCANIZACAO").Value) Then txt_HrSaida_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("HR_VULCANIZACAO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_VULCANIZACAO").Value) Then txt_HrEntrada_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_VULCANIZACAO").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_VULCANIZACAO").Value) Then txt_DtSaida_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("DT_VULCANIZACAO").Value
                    ' The nozzle and cycle numbers appear only when numeric.
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_BICO_VULCANIZACAO").Value) Then txt_NrBico_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("NR_BICO_VULCANIZACAO").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_CICLO_VULCANIZACAO").Value) Then txt_NrCiclo_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("NR_CICLO_VULCANIZACAO").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_VULCANIZACAO").Value) Then txt_Obs_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("DS_OBS_VULCANIZACAO").Value

                    'Inspecao Final
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_INSPECAO_FINAL").Value) Then txt_Operador_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_INSPECAO_FINAL").Value
                    ' Inspecao Final loads the common stage fields, then two free-text reports,
                    ' six flags and a time value.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INSPECAO_FINAL").Value) Then txt_HrSaida_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("HR_INSPECAO_FINAL").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_INSPECAO_FINAL").Value) Then txt_HrEntrada_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_INSPECAO_FINAL").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_INSPECAO_FINAL").Value) Then txt_DtSaida_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("DT_INSPECAO_FINAL").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_LAUDO_INSPECAO_FINAL").Value) Then txt_Laudo_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("DS_LAUDO_INSPECAO_FINAL").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_INSPECAO_FINAL").Value) Then txt_Obs_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("DS_OBS_INSPECAO_FINAL").Value
                    ' The six final-inspection flags are direct assignments, in the same order as
                    ' their columns.
                    X_Ok_Inspecao_Final.Checked = Tb_DadosAdicionais.Fields("X_OK_INSPECAO_FINAL").Value
                    X_Reprocessar_Inspecao_Final.Checked = Tb_DadosAdicionais.Fields("X_REPROCESSAR_INSPECAO_FINAL").Value
                    X_Recusado_Inspecao_Final.Checked = Tb_DadosAdicionais.Fields("X_RECUSADO_INSPECAO_FINAL").Value
                    X_DPC_Inspecao_Final.Checked = Tb_DadosAdicionais.Fields("X_DPC_INSPECAO_FINAL").Value
                    X_Pressao_Inspecao_Final.Checked = Tb_DadosAdicionais.Fields("X_PRESSAO_INSPECAO_FINAL").Value
                    X_Temperatura_Inspecao_Final.Checked = Tb_DadosAdicionais.Fields("X_TEMPERATURA_INSPECAO_FINAL").Value
                    ' This vulcanization time value is shown in the final-inspection section, and
                    ' it appears only when numeric.
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_TEMPO_VULCANIZACAO").Value) Then txt_Tempo_Vulcanizacao_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("NR_TEMPO_VULCANIZACAO").Value

                    'Preparação Banda
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_OPERADOR_PREPARACAO_BANDA").Value) Then txt_Operador_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("CD_OPERADOR_PREPARACAO_BANDA").Value
                    ' Preparacao Banda is the last stage loaded in the first pass. Its date goes
                    ' to txt_DtPreparacao_Banda, not a DtSaida box.
                    If IsDate(Tb_DadosAdicionais.Fields("HR_PREPARACAO_BANDA").Value) Then txt_HrSaida_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("HR_PREPARACAO_BANDA").Value
                    If IsDate(Tb_DadosAdicionais.Fields("HR_INICIAL_PREPARACAO_BANDA").Value) Then txt_HrEntrada_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("HR_INICIAL_PREPARACAO_BANDA").Value
                    If IsDate(Tb_DadosAdicionais.Fields("DT_PREPARACAO_BANDA").Value) Then txt_DtPreparacao_Banda.Text = Tb_DadosAdicionais.Fields("DT_PREPARACAO_BANDA").Value
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OBS_PREPARACAO_BANDA").Value) Then txt_OBS_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("DS_OBS_PREPARACAO_BANDA").Value
                    ' The design and cushion codes are numeric-guarded here. Their descriptions
                    ' come from separate DS_ columns in the second block.
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_DESENHO_PREPARACAO_BANDA").Value) Then txt_Desenho_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("CD_DESENHO_PREPARACAO_BANDA").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("CD_COXIM_PREPARACAO_BANDA").Value) Then txt_Coxim_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("CD_COXIM_PREPARACAO_BANDA").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_LARGURA_COXIM_PREPARACAO_BANDA").Value) Then txt_NrLargura_Coxim_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("NR_LARGURA_COXIM_PREPARACAO_BANDA").Value
                    ' The column pairing is crossed relative to the names: the Desenho length box
                    ' takes NR_COMPRIMENTO_PREPARACAO_BANDA, and the plain length box on the next
                    ' line takes the COXIM length column.
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_COMPRIMENTO_PREPARACAO_BANDA").Value) Then txt_NrComprimento_Desenho_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("NR_COMPRIMENTO_PREPARACAO_BANDA").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA").Value) Then txt_NrComprimento_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA").Value
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA").Value) Then txt_NrCircunferencia_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA").Value

                    'Datas de Cadastro de Atualização
                    If IsDate(Tb_DadosAdicionais.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Tb_DadosAdicionais.Fields("DT_CADASTRO").Value
                    ' A null update date fails IsDate and leaves the label's previous text in
                    ' place.
                    If IsDate(Tb_DadosAdicionais.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Tb_DadosAdicionais.Fields("DT_ATUALIZACAO").Value


                    'Ficha de Ordem de Serviço
                    If IsNumeric(Tb_DadosAdicionais.Fields("NR_FICHA_OS").Value) Then txt_OrdemServico_Ficha.Text = Tb_DadosAdicionais.Fields("NR_FICHA_OS").Value

                    ' The status text changes for the second pass, which reads descriptive columns
                    ' from the same row; nothing is queried again. DoEvents then repaints the bar.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    'Exibir Responsabilidades
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = Tb_DadosAdicionais.Fields("DS_LOGIN").Value
                    ' The creator and updater logins fill the two responsibility labels only when
                    ' not null.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = Tb_DadosAdicionais.Fields("DS_LOGINAT").Value

                    'Limpeza
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_LIMPEZA").Value) Then lbl_Operador_Limpeza.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_LIMPEZA").Value

                    'Inspecao Inicial
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_INSPECAO_INICIAL").Value) Then lbl_Operador_Inspecao_Inicial.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_INSPECAO_INICIAL").Value

                    'Raspagem
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_RASPAGEM").Value) Then lbl_Operador_Raspagem.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_RASPAGEM").Value

                    'NDI
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_NDI").Value) Then lbl_Operador_NDI.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_NDI").Value

                    'Escareacao
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_ESCAREACAO").Value) Then lbl_Operador_Escareacao.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_ESCAREACAO").Value

                    'Cimentacao
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_CIMENTACAO").Value) Then lbl_Operador_Cimentacao.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_CIMENTACAO").Value

                    'Conserto
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_CONSERTO").Value) Then lbl_Operador_Conserto.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_CONSERTO").Value

                    'Enchimento
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_ENCHIMENTO").Value) Then lbl_Operador_Enchimento.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_ENCHIMENTO").Value

                    'Aplicação da Banda
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_APLICACAO_BANDA").Value) Then lbl_Operador_Aplicacao_Banda.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_APLICACAO_BANDA").Value

                    'Envelopamento
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_ENVELOPAMENTO").Value) Then lbl_Operador_Envelopamento.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_ENVELOPAMENTO").Value

                    'Montagem
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_MONTAGEM").Value) Then lbl_Operador_Montagem.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_MONTAGEM").Value

                    'Vulcanizacao
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_VULCANIZACAO").Value) Then lbl_Operador_Vulcanizacao.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_VULCANIZACAO").Value


                    'Inspecao Final
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_INSPECAO_FINAL").Value) Then lbl_Operador_Inspecao_Final.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_INSPECAO_FINAL").Value


                    'Preparação Banda
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_DESENHO_PREPARACAO_BANDA").Value) Then lbl_Desenho_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("DS_DESENHO_PREPARACAO_BANDA").Value
                    ' The cushion description label pairs with the numeric cushion code loaded
                    ' earlier.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_COXIM_PREPARACAO_BANDA").Value) Then lbl_Coxim_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("DS_COXIM_PREPARACAO_BANDA").Value
                    ' The last operator name read from the row. After this the With block ends and
                    ' the common tail runs.
                    If Not IsDBNull(Tb_DadosAdicionais.Fields("DS_OPERADOR_PREPARACAO_BANDA").Value) Then lbl_Operador_Preparacao_Banda.Text = Tb_DadosAdicionais.Fields("DS_OPERADOR_PREPARACAO_BANDA").Value

                Else
                    ' 48 + 0 is the exclamation icon with an OK button only, and the application
                    ' title is used as the caption.
                    Call MsgBox("Nenhum Registro Localizado!", 48 + 0, My.Application.Info.Title)
                    ' The loading indicator is ended before the form closes, mirroring the
                    ' Loading_Inicia call above.
                    Call Loading_Fim(False)
                    ' Closing the form does not return from this method, so execution continues
                    ' past End If into the calls below.
                    Me.Close()
                End If
            End With
            ' Runs after either branch, once the item's own fields have been filled.
            Call Carrega_Dados_Cabecalho()
            ' Sets the buttons to the record-shown state, value 4, after the data is on screen.
            Call Controla_Botoes(Tipo_Acao.Visualizar)
            ' Only reached when no exception occurred. On failure the status bar keeps its last
            ' message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The handler receives the exception text plus the current method's name, which
            ' reflection resolves to Localizar, along with the form name and Nothing.
            Call Trata_Erros(ex.Message & vbNewLine _
                             & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
