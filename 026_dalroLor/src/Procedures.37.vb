' Generates settlement rows in TBL_CUSTOS_DESDOBRADOS from the cost allocation of a posting
' installment, writing origin 10 for source origin 14 and origin 11 for source origin 15.
' Desdobra_Centro_Custo_Baixa spreads the settled amount across the installment's existing
' allocation rows by their percentages. The cash-basis variant writes one row carrying the whole
' amount on the cost center and account taken from the input. Both skip writing when settlement
' rows already exist for the same posting, installment and installment item, fold a rounding gap
' into the written row through a direct UPDATE when interest or discount is present, and report
' progress on the main form's status bar.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Entities

Partial Public Module Procedures

    ''' <summary>
    ''' Reads the allocation rows of origin 14 or 15 for the posting and installment into rs. If any
    ''' exist and no matching settlement rows exist yet, it adds one settlement row per allocation
    ''' row through rs1. Dados.VL_JUROS and Dados.VL_DESCONTO can be reset to "0" on the caller's
    ''' object when they are not numeric. Errors go to Trata_Erros and are not rethrown.
    ''' </summary>
    Public Sub Desdobra_Centro_Custo_Baixa(Dados As Centro_Custo_Baixa)
        Dim rs As Recordset = New Recordset
        Dim rs1 As Recordset = New Recordset

        Try

            Dim ST_SQL As String = ""

            ' rs1 gets its connection and client cursor here because, unlike rs, it is later
            ' opened directly with Open rather than through Abrir_RecordSet.
            rs1.ActiveConnection = CnBanco
            rs1.CursorLocation = CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Parcelas Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
            ' DoEvents after each status change lets the status bar repaint while the synchronous
            ' database work runs.
            Application.DoEvents()
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If (.State = 1) Then .Close()
                ' Only origins 14 and 15 build a query; any other value leaves ST_SQL empty.
                Select Case Dados.COD_ORIGEM
                    Case 14
                        ST_SQL = "SELECT CD_CONTA_GERENCIAL, CD_CENTRO_CUSTO, VL_CUSTO, NR_PERCENTUAL, DT_COMPETENCIA, CD_FILIAL " &
                            "FROM DBO.TBL_CUSTOS_DESDOBRADOS " &
                            "WHERE (CD_LANCAMENTO = " & Dados.COD_LANCAMENTO & ") " &
                            "AND (NR_PARCELA = " & Dados.NR_PARCELA & ") " &
                            "AND (CD_ORIGEM = 14)"
                    Case 15
                        ST_SQL = "SELECT CD_CONTA_GERENCIAL, CD_CENTRO_CUSTO, VL_CUSTO, NR_PERCENTUAL, DT_COMPETENCIA, CD_FILIAL " &
                            "FROM DBO.TBL_CUSTOS_DESDOBRADOS " &
                            "WHERE (CD_LANCAMENTO = " & Dados.COD_LANCAMENTO & ") " &
                            "AND (NR_PARCELA = " & Dados.NR_PARCELA & ") " &
                            "AND (CD_ORIGEM = 15)"
                End Select
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rs, ST_SQL)
                ST_SQL = String.Empty
                ' An installment with no allocation rows gets no settlement rows.
                If .RecordCount > 0 Then
                    ' Cont numbers the settlement rows 1, 2, 3… in allocation order and is stored
                    ' in CD_ITEM.
                    Dim Cont As Long = 1
                    Dim VL_BAIXA As String

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Baixa Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
                    Application.DoEvents()
                    With rs1
                        If .State = 1 Then .Close()
                        ' The settlement origin mirrors the allocation origin, 14 to 10 and 15 to
                        ' 11, and CD_ITEM_PARCELA narrows the check to this settlement item.
                        Select Case Dados.COD_ORIGEM
                            Case 14
                                ST_SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS " &
                                    "WHERE (CD_LANCAMENTO = " & Dados.COD_LANCAMENTO & ") " &
                                    "AND (NR_PARCELA = " & Dados.NR_PARCELA & ") AND " &
                                    "(CD_ITEM_PARCELA = " & Dados.CD_ITEM_PARCELA & ") " &
                                    "AND (CD_ORIGEM = 10)"
                            Case 15
                                ST_SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS " &
                                    "WHERE (CD_LANCAMENTO = " & Dados.COD_LANCAMENTO & ") " &
                                    "AND (NR_PARCELA = " & Dados.NR_PARCELA & ") AND " &
                                    "(CD_ITEM_PARCELA = " & Dados.CD_ITEM_PARCELA & ") " &
                                    "AND (CD_ORIGEM = 11)"
                        End Select
                        .Open(ST_SQL, Missing.Value,
                                 CursorTypeEnum.adOpenDynamic,
                                 LockTypeEnum.adLockPessimistic)
                        ST_SQL = String.Empty

                        ' Existing settlement rows mean this item was already generated, so
                        ' nothing is added and repeated calls do not duplicate rows.
                        If .RecordCount <= 0 Then

                            ' VL_TMP_BAIXA accumulates the written amounts, converted with CDbl
                            ' each time, so their total can be compared with Dados.VL_BAIXA after
                            ' the loop.
                            Dim VL_TMP_BAIXA As String = "0"

                            While rs.EOF = False

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Custo Baixa Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
                                Application.DoEvents()

                                ' Each iteration appends one row and commits it with Update before
                                ' advancing rs; the catch block can only cancel the row still
                                ' pending.
                                .AddNew(Missing.Value, Missing.Value)

                                If Not IsNumeric(Dados.VL_JUROS) Then Dados.VL_JUROS = "0"
                                If Not IsNumeric(Dados.VL_DESCONTO) Then Dados.VL_DESCONTO = "0"

                                .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                .Fields("CD_LANCAMENTO").Value = Dados.COD_LANCAMENTO
                                .Fields("DT_LANCAMENTO").Value = Dados.DT_LANCAMENTO
                                ' Competence date, cost center and branch come from the allocation
                                ' row; user and company come from the session, and posting data
                                ' from Dados.
                                .Fields("DT_COMPETENCIA").Value = rs.Fields("DT_COMPETENCIA").Value
                                .Fields("CD_ITEM").Value = Cont
                                .Fields("CD_CENTRO_CUSTO").Value = rs.Fields("CD_CENTRO_CUSTO").Value
                                .Fields("DS_NOME_FORMULARIO").Value = "frm_Financeiro_Baixa_Titulos_Baixa"

                                Select Case Dados.COD_ORIGEM
                                    Case 14
                                        .Fields("CD_ORIGEM").Value = 10
                                    Case 15
                                        .Fields("CD_ORIGEM").Value = 11
                                End Select

                                ' The share is the settled amount times the allocation percentage
                                ' over 100, with dots in the percentage replaced by commas so CDbl
                                ' reads it as a comma-decimal number.
                                VL_BAIXA = CDbl(Dados.VL_BAIXA) * (CDbl(Replace(rs.Fields("NR_PERCENTUAL").Value, ".", ",", 1, , vbBinaryCompare)) / 100)

                                If Not IsNumeric(VL_BAIXA) Then VL_BAIXA = "0"

                                ' Format "Standard" rounds to two decimals: with VL_BAIXA 100 and
                                ' percentages 33.333, 33.333 and 33.334, every share becomes
                                ' 33.33, summing to 99.99.
                                VL_BAIXA = Format(CDbl(VL_BAIXA), "Standard")

                                ' With neither interest nor discount, the row takes the
                                ' allocation's own VL_CUSTO, so a plain settlement reproduces the
                                ' allocated values and the percentage-based share is discarded.
                                If CDbl(Dados.VL_JUROS) <= 0 And CDbl(Dados.VL_DESCONTO) <= 0 Then
                                    VL_BAIXA = CDbl(rs.Fields("VL_CUSTO").Value)
                                End If

                                VL_TMP_BAIXA = CDbl(VL_TMP_BAIXA) + CDbl(VL_BAIXA)

                                .Fields("VL_CUSTO").Value = CDbl(VL_BAIXA)
                                .Fields("NR_PERCENTUAL").Value = CDbl(rs.Fields("NR_PERCENTUAL").Value)

                                ' Non-numeric account codes, including null, are stored as DBNull.
                                If IsNumeric(rs.Fields("CD_CONTA_GERENCIAL").Value) Then
                                    .Fields("CD_CONTA_GERENCIAL").Value = rs.Fields("CD_CONTA_GERENCIAL").Value
                                Else
                                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                                End If

                                .Fields("DT_PAGAMENTO").Value = Dados.DT_LANCAMENTO
                                .Fields("DS_OBS").Value = "Baixa Automática"
                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                .Fields("DT_EMISSAO").Value = Dados.DT_EMISSAO
                                .Fields("DT_VENCIMENTO").Value = Dados.DT_VENCIMENTO
                                .Fields("CD_CONTA_CORRENTE").Value = Dados.CD_CONTA_CORRENTE
                                .Fields("NR_PARCELAS").Value = Dados.NR_PARCELAS
                                .Fields("NR_PARCELA").Value = Dados.NR_PARCELA
                                .Fields("CD_ITEM_PARCELA").Value = Dados.CD_ITEM_PARCELA
                                .Fields("CD_FILIAL").Value = rs.Fields("CD_FILIAL").Value
                                .Update(Missing.Value, Missing.Value)

                                Cont += 1

                                rs.MoveNext()

                            End While

                            ' Only with interest or discount is the rounding gap corrected, and
                            ' only when the shares sum to no more than Dados.VL_BAIXA. In the
                            ' example above, 0.01 is added to bring 99.99 up to 100. A sum above
                            ' the amount is left unchanged.
                            If (CDbl(Dados.VL_JUROS) > 0 Or CDbl(Dados.VL_DESCONTO) > 0) Then

                                If CDbl(VL_TMP_BAIXA) <= CDbl(Dados.VL_BAIXA) Then

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Diferença Custo Baixa Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
                                    Application.DoEvents()

                                    ' The difference has commas turned into dots so it reads as a
                                    ' SQL decimal literal, and it is applied to the row rs1 is
                                    ' left on, which is the last row added.
                                    CnBanco.Execute("UPDATE DBO.TBL_CUSTOS_DESDOBRADOS " &
                                                    "SET VL_CUSTO = VL_CUSTO + " & Replace(CDbl(Dados.VL_BAIXA) - CDbl(VL_TMP_BAIXA), ",", ".", 1, , vbBinaryCompare) & " " &
                                                    "WHERE CD_ID = " & .Fields("CD_ID").Value)

                                End If

                            End If

                        End If

                    End With

                    ' Closes the allocation and settlement recordsets.
                    .Close()
                    rs1.Close()
                    rs1 = Nothing
                End If

            End With

            ' rs is closed through the helper on every path that reaches here, including when no
            ' allocation rows were found.
            Fechar_Recordset(rs)
            rs = Nothing
        Catch eTrata As Exception
            ' A row left pending by AddNew is cancelled so it is not written. Both recordsets are
            ' then closed, and the error is reported with this method's name instead of reaching
            ' the caller.
            If rs1 IsNot Nothing AndAlso rs1.State = 1 AndAlso rs1.EditMode <> EditModeEnum.adEditNone Then rs1.CancelUpdate()
            Fechar_Recordset(rs1)
            Fechar_Recordset(rs)
            Trata_Erros(eTrata.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Cash-basis variant that reads no allocation rows. If the settlement item has no row yet, it
    ''' writes a single row with CD_ITEM 1, NR_PERCENTUAL 100 and the full settled amount, on the
    ''' cost center and management account given in Dados.
    ''' </summary>
    Public Sub Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(Dados As Centro_Custo_Baixa)
        Dim rs As Recordset = New Recordset

        Try

            Dim ST_SQL As String = String.Empty
            Dim VL_BAIXA As String = String.Empty

            rs.ActiveConnection = CnBanco
            rs.CursorLocation = CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Baixa Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
            Application.DoEvents()
            With rs

                If .State = 1 Then .Close()

                Select Case Dados.COD_ORIGEM
                    Case 14
                        ST_SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS " &
                            "WHERE (CD_LANCAMENTO = " & Dados.COD_LANCAMENTO & ") " &
                            "AND (NR_PARCELA = " & Dados.NR_PARCELA & ") " &
                            "AND (CD_ITEM_PARCELA = " & Dados.CD_ITEM_PARCELA & ") " &
                            "AND (CD_ORIGEM = 10)"
                    Case 15
                        ST_SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS " &
                            "WHERE (CD_LANCAMENTO = " & Dados.COD_LANCAMENTO & ") " &
                            "AND (NR_PARCELA = " & Dados.NR_PARCELA & ") " &
                            "AND (CD_ITEM_PARCELA = " & Dados.CD_ITEM_PARCELA & ") " &
                            "AND (CD_ORIGEM = 11)"
                End Select

                .Open(ST_SQL, Missing.Value,
                             CursorTypeEnum.adOpenDynamic,
                             LockTypeEnum.adLockPessimistic)

                ST_SQL = String.Empty

                ' An existing settlement row for this item means it was already generated, so
                ' nothing is added.
                If .RecordCount <= 0 Then

                    Dim VL_TMP_BAIXA As String = "0"

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Custo Baixa Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
                    Application.DoEvents()

                    .AddNew(Missing.Value, Missing.Value)

                    If Not IsNumeric(Dados.VL_JUROS) Then Dados.VL_JUROS = "0"
                    If Not IsNumeric(Dados.VL_DESCONTO) Then Dados.VL_DESCONTO = "0"

                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                    .Fields("CD_LANCAMENTO").Value = Dados.COD_LANCAMENTO
                    .Fields("DT_LANCAMENTO").Value = Dados.DT_LANCAMENTO
                    ' Competence is the emission month as MM/yyyy, so DT_EMISSAO must parse as a
                    ' date; otherwise CDate throws and the catch block cancels the pending row.
                    .Fields("DT_COMPETENCIA").Value = Format(CDate(Dados.DT_EMISSAO), "MM/yyyy")
                    .Fields("CD_ITEM").Value = 1
                    ' Non-numeric cost center or account codes are stored as DBNull.
                    If IsNumeric(Dados.COD_CENTRO_CUSTO) Then
                        .Fields("CD_CENTRO_CUSTO").Value = Dados.COD_CENTRO_CUSTO
                    Else
                        .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                    End If
                    If IsNumeric(Dados.COD_CONTA_GERENCIAL) Then
                        .Fields("CD_CONTA_GERENCIAL").Value = Dados.COD_CONTA_GERENCIAL
                    Else
                        .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                    End If
                    .Fields("DS_NOME_FORMULARIO").Value = "frm_Financeiro_Baixa_Titulos_Baixa"

                    Select Case Dados.COD_ORIGEM
                        Case 14
                            .Fields("CD_ORIGEM").Value = 10
                        Case 15
                            .Fields("CD_ORIGEM").Value = 11
                    End Select

                    VL_BAIXA = CDbl(Dados.VL_BAIXA)

                    If Not IsNumeric(VL_BAIXA) Then VL_BAIXA = "0"

                    ' The whole amount is rounded to two decimals here; without interest or
                    ' discount, the unrounded value is restored just below.
                    VL_BAIXA = Format(CDbl(VL_BAIXA), "Standard")

                    If CDbl(Dados.VL_JUROS) <= 0 And CDbl(Dados.VL_DESCONTO) <= 0 Then
                        VL_BAIXA = CDbl(Dados.VL_BAIXA)
                    End If

                    VL_TMP_BAIXA = CDbl(VL_TMP_BAIXA) + CDbl(VL_BAIXA)

                    .Fields("VL_CUSTO").Value = CDbl(VL_BAIXA)
                    .Fields("NR_PERCENTUAL").Value = 100
                    .Fields("DT_PAGAMENTO").Value = Dados.DT_LANCAMENTO
                    .Fields("DS_OBS").Value = "Baixa Automática"
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Fields("DT_EMISSAO").Value = Dados.DT_EMISSAO
                    .Fields("DT_VENCIMENTO").Value = Dados.DT_VENCIMENTO
                    .Fields("CD_CONTA_CORRENTE").Value = Dados.CD_CONTA_CORRENTE
                    .Fields("NR_PARCELAS").Value = Dados.NR_PARCELAS
                    .Fields("NR_PARCELA").Value = Dados.NR_PARCELA
                    .Fields("CD_ITEM_PARCELA").Value = Dados.CD_ITEM_PARCELA
                    .Update(Missing.Value, Missing.Value)

                    ' With interest or discount, a rounded-down amount leaves a gap that is added
                    ' back to the new row: 150.454 is written as 150.45, and 0.004 is then added.
                    ' A rounded-up amount such as 150.456 becoming 150.46 exceeds the total and is
                    ' left as is.
                    If (CDbl(Dados.VL_JUROS) > 0 Or CDbl(Dados.VL_DESCONTO) > 0) Then

                        If CDbl(VL_TMP_BAIXA) <= CDbl(Dados.VL_BAIXA) Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Diferença Custo Baixa Lançamento - " & Dados.COD_LANCAMENTO & " - Custo Parcela - " & Dados.NR_PARCELA
                            Application.DoEvents()

                            CnBanco.Execute("UPDATE DBO.TBL_CUSTOS_DESDOBRADOS " &
                                            "SET VL_CUSTO = VL_CUSTO + " & Replace(CDbl(Dados.VL_BAIXA) - CDbl(VL_TMP_BAIXA), ",", ".", 1, , vbBinaryCompare) & " " &
                                            "WHERE CD_ID = " & .Fields("CD_ID").Value)

                        End If

                    End If

                End If

            End With

            ' rs is closed through the helper whether or not a row was written.
            Fechar_Recordset(rs)
            rs = Nothing
        Catch eTrata As Exception
            ' A row still pending from AddNew is cancelled before closing, and the error is
            ' reported with this method's name rather than rethrown.
            If rs IsNot Nothing AndAlso rs.State = 1 AndAlso rs.EditMode <> EditModeEnum.adEditNone Then rs.CancelUpdate()
            Fechar_Recordset(rs)
            Trata_Erros(eTrata.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

End Module
