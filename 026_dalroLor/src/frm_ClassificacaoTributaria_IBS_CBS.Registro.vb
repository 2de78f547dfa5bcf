' Reads and writes one row of TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS through a single list that
' pairs each column with a control. Localizar reads the row whose CD_ID is in Codigo_Pesquisado
' and converts each value by the control's kind. Gravar checks two required fields and opens the
' shared TabelaClassificacaoTributaria recordset, either for a new row or for the row in
' txtCodigo. It copies the controls back with the reverse conversions and puts the saved CD_ID
' into Codigo_Pesquisado. It then calls Localizar, so the screen is reloaded from what was stored.
Imports System.Reflection

Partial Public Class frm_ClassificacaoTributaria_IBS_CBS

    ''' <summary>
    ''' The columns of TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS and the controls that show them: the
    ''' CST and classification columns as the table's other readers name them, the others after the
    ''' screen's fields in the table's pattern (PR_ percentages, DT_ dates, X_ flags as the combo's
    ''' index, Não 0 / Sim 1).
    ''' </summary>
    Private Function Campos_Tabela() As List(Of KeyValuePair(Of String, Control))
        ' A new list is built on every call, and both Localizar and Gravar loop over it, so a pair
        ' added here is both loaded and saved. Each value is converted by the control type and the
        ' key prefix: a ComboBox is a 0/1 flag and PR_ is a number. On loading, dates are found by
        ' the value's type. On saving, they are found by the DT_ prefix, so any date column needs
        ' a DT_ name to be written back as a date.
        Return New List(Of KeyValuePair(Of String, Control)) From {
            New KeyValuePair(Of String, Control)("CD_CST_IBS_CBS", txtCST),
            New KeyValuePair(Of String, Control)("DS_CST_IBS_CBS", txtDescricao),
            New KeyValuePair(Of String, Control)("CD_CLASSIFICACAO_TRIBUTARIA", txtCodigoCST),
            New KeyValuePair(Of String, Control)("DS_CLASSIFICACAO_TRIBUTARIA", txtDescricaoClassTrib),
            New KeyValuePair(Of String, Control)("DS_LEI_COMPLEMENTAR", txtLeiComplementar),
            New KeyValuePair(Of String, Control)("DS_LEI_COMPLEMENTAR_REDACAO", txtLeiComplementarRedacao),
            New KeyValuePair(Of String, Control)("CD_CST_REGULAR", txtCSTRegular),
            New KeyValuePair(Of String, Control)("CD_CLASSIFICACAO_TRIBUTARIA_REGULAR", txtClassificacaoTributariaRegular),
            New KeyValuePair(Of String, Control)("PR_REDUCAO_CBS", txtPercentualReducaoCBS),
            New KeyValuePair(Of String, Control)("PR_REDUCAO_IBS_ESTADUAL", txtPercentualReducaoIBSEstadual),
            New KeyValuePair(Of String, Control)("PR_REDUCAO_IBS_MUNICIPAL", txtPercentualReducaoIBSMunicipal),
            New KeyValuePair(Of String, Control)("PR_DIFERIMENTO_IBS", txtPercentualDiferimentoIBS),
            New KeyValuePair(Of String, Control)("PR_DIFERIMENTO_CBS", txtPercentualDiferimentoCBS),
            New KeyValuePair(Of String, Control)("DT_INICIO_VIGENCIA", txtDataInicioVigencia),
            New KeyValuePair(Of String, Control)("DT_FIM_VIGENCIA", txtDataFimVigencia),
            New KeyValuePair(Of String, Control)("X_REDUTOR_BASE_CALCULO", cmbRedutorBaseDeCalculo),
            New KeyValuePair(Of String, Control)("X_TRIBUTO_REGULAR", cmbTributoRegular),
            New KeyValuePair(Of String, Control)("X_CREDITO_PRESUMIDO_IBS_CBS", cmbCreditoPresumido),
            New KeyValuePair(Of String, Control)("X_MONOFASICO", cmbMonofasico),
            New KeyValuePair(Of String, Control)("X_MONOFASICO_RETENCAO", cmbMonofasicoRetencao),
            New KeyValuePair(Of String, Control)("X_MONOFASICO_RETIDO", cmbMonofasicoRetido),
            New KeyValuePair(Of String, Control)("X_BIO_DIFERENCA", cmbBioDiferenca),
            New KeyValuePair(Of String, Control)("X_INDICADOR_TRIBUTACAO", cmbIndicadorTributacao),
            New KeyValuePair(Of String, Control)("X_TRANSFERENCIA_CREDITO", cmbTransferenciaCredito),
            New KeyValuePair(Of String, Control)("X_DIFERIMENTO", cmbDiferimento),
            New KeyValuePair(Of String, Control)("X_CREDITO_PRESUMIDO_IBS_ZFM", cmbCreditoPresumidoIBSZFM),
            New KeyValuePair(Of String, Control)("X_AJUSTE_COMPETENCIA", cmbAjusteCompetencia),
            New KeyValuePair(Of String, Control)("X_ESTORNO_CREDITO", cmbEstornoCredito)}
    End Function

    ''' <summary>Loads the classification whose CD_ID is in Codigo_Pesquisado.</summary>
    Private Sub Localizar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Localizando Registro."
            Application.DoEvents()

            ' The code is passed as a parameter. A non-numeric Codigo_Pesquisado makes CLng throw,
            ' and the Catch below reports it.
            Dim Tabela As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO.TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS WHERE CD_ID = ?", CLng(Codigo_Pesquisado))
            ' When no row matches, the controls and buttons keep whatever they showed before. Only
            ' the status text is reset.
            If Tabela.EOF Then
                Tabela.Close()
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            ' Filling txtCodigo with a number is what later makes Gravar update this row instead
            ' of inserting a new one.
            txtCodigo.Text = Convert.ToString(Tabela.Fields("CD_ID").Value)
            For Each Item In Campos_Tabela()
                Dim Valor As Object = Tabela.Fields(Item.Key).Value
                If TypeOf Item.Value Is ComboBox Then
                    ' A NULL flag shows as index 0 (Não), and any nonzero value shows as index 1
                    ' (Sim). For example, X_MONOFASICO = 1 selects index 1.
                    CType(Item.Value, ComboBox).SelectedIndex = If(IsDBNull(Valor), 0, If(CBool(Valor), 1, 0))
                ElseIf IsDBNull(Valor) Then
                    ' Blank text is written for NULL columns, so no value from the previously
                    ' loaded record stays on screen.
                    Item.Value.Text = ""
                ElseIf TypeOf Valor Is Date Then
                    ' A stored date is shown as day/month/year, for example 05/01/2026.
                    Item.Value.Text = Format(CDate(Valor), "dd/MM/yyyy")
                ElseIf Item.Key.StartsWith("PR_") Then
                    ' The format follows the current culture's separators. For example, 1234.5
                    ' shows as "1.234,50" under pt-BR and as "1,234.50" under en-US.
                    Item.Value.Text = Format(CDbl(Valor), "#,##0.00")
                Else
                    Item.Value.Text = Convert.ToString(Valor)
                End If
            Next
            Tabela.Close()

            ' Both deferral panels follow the one deferral combo and are shown only when it reads
            ' Sim (index 1).
            pnlDiferimentoIbs.Visible = cmbDiferimento.SelectedIndex = 1
            pnlDiferimentoCbs.Visible = cmbDiferimento.SelectedIndex = 1
            ' 4 is Botoes.Cancelar, the browsing state after a search or a save.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure in the read is reported with the method name, and the form is left as it
            ' was at that point.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen (a new record when txtCodigo holds no code), with the user and update time,
    ''' then shows the saved record. The CST and the classification code are required.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Nothing is written when the CST is blank. The error mark is placed on the field
            ' instead.
            If Trim(txtCST.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCST, "CST IBS/CBS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txtCodigoCST.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCST, "Classificação Tributária é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Registro."
            Application.DoEvents()

            ' A blank or non-numeric txtCodigo means a new record, for example after the screen
            ' was cleared.
            Dim Novo As Boolean = Not IsNumeric(txtCodigo.Text)
            With TabelaClassificacaoTributaria
                ' State 1 is the open state, so a recordset left open by an earlier call is closed
                ' before it is reopened.
                If .State = 1 Then .Close()
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' For a new record, the CD_ID = 0 query is opened only to get an updatable
                ' recordset with the table's columns for AddNew. An existing record is opened by
                ' its own CD_ID with optimistic locking.
                .Open(If(Novo, "SELECT * FROM DBO.TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS WHERE CD_ID = 0",
                                "SELECT * FROM DBO.TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS WHERE CD_ID = " & CLng(txtCodigo.Text)),
                      , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Novo Then
                    .AddNew()
                    ' The creating user and the creation time are set only on insert.
                    .Fields("CD_USUARIO").Value = CLng(Codigo_Usuario)
                    .Fields("DT_CADASTRO").Value = Now
                ' If the existing row is no longer there, the save ends without writing anything
                ' or saying anything.
                ElseIf .EOF Then
                    .Close()
                    Exit Sub
                End If

                For Each Item In Campos_Tabela()
                    If TypeOf Item.Value Is ComboBox Then
                        ' Only index 1 stores 1. Index 0 and an unselected combo (-1) both store
                        ' 0.
                        .Fields(Item.Key).Value = If(CType(Item.Value, ComboBox).SelectedIndex = 1, 1, 0)
                    ElseIf Trim(Item.Value.Text) = "" Then
                        ' Blank text becomes NULL before the DT_ and PR_ branches run, so CDate
                        ' and CDbl never receive an empty string.
                        .Fields(Item.Key).Value = DBNull.Value
                    ElseIf Item.Key.StartsWith("DT_") Then
                        ' A text that is not a date makes CDate throw. Update is then never
                        ' reached, so nothing is saved.
                        .Fields(Item.Key).Value = CDate(Item.Value.Text)
                    ElseIf Item.Key.StartsWith("PR_") Then
                        .Fields(Item.Key).Value = CDbl(Item.Value.Text)
                    Else
                        .Fields(Item.Key).Value = Trim(Item.Value.Text)
                    End If
                Next
                ' The last-change user and time are set on every save, whether it is an insert or
                ' an update.
                .Fields("CD_USUARIOAT").Value = CLng(Codigo_Usuario)
                .Fields("DT_ATUALIZACAO").Value = Now
                .Update()
                ' Codigo_Pesquisado takes the saved row's CD_ID, so the Localizar call below
                ' reloads exactly this record.
                Codigo_Pesquisado = CLng(.Fields("CD_ID").Value)
                .Close()
            End With

            ' GravarMD5 receives this row's filter and the table name after the recordset is
            ' closed.
            GravarMD5("CD_ID = " & Codigo_Pesquisado, "TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS")
            ' Reloading shows the stored values in their display formats and puts the buttons back
            ' in the browsing state.
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
