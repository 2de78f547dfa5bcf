' Turns a user's pending contract rows in TMP_CONTRATOS_GESTAO into service lines of the invoice
' identified by Cod_Lancamento, in two passes over the ADO connection CnBanco. The first pass
' walks fixed-value contracts, reads each contract's grouped services from
' SEL_CONTRATOS_GESTAO_VALORES_FIXOS_GERAR_NF, applies an index adjustment and inserts or merges
' lines in TBL_NOTAS_FATURAMENTO_SERVICOS. The second pass does the same for variable-value
' services from SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS_GERAR_NF, without adjustment. Both passes
' share the item counter, the chosen CME code and one server timestamp. Each line is preceded by
' Get_Aliquota_Impostos and followed by SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS, and
' processed temporary rows are flagged with X_FATURADO = 1 so this method's queries skip them
' later.
#Region "Imports"
Imports ADODB
#End Region

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Nothing is written unless all three codes are numeric, since each is concatenated straight
    ''' into the SQL text below. Nothing here opens a transaction. An Exit Sub or an exception part
    ''' way through leaves the lines already written and the rows already flagged in place.
    ''' </summary>
    Private Sub Gerar_Servicos_Nota(ByVal Cod_Lancamento As String, ByVal Cod_Entidade As String, ByVal Cod_Lista_Servico As String)
        If IsNumeric(Cod_Lancamento) = True Then
            If IsNumeric(Cod_Entidade) = True AndAlso IsNumeric(Cod_Lista_Servico) = True Then
                ' Cod_CME and Ds_CME are declared once for the whole method and never cleared. A
                ' code chosen for one row therefore carries into later rows of both passes
                ' whenever a later row's own column is not numeric.
                Dim Cod_CME As String = ""
                Dim Ds_CME As String = ""
                ' Cod_Estado is the UF shown on the main form. Each service row's DS_UF_ENTIDADE
                ' is compared with it to choose between the _DUF and _FUF CME columns.
                Dim Cod_Estado As String = frm_Principal.st_UF.Text
                Try
                    Dim Sql As String = ""
                    '--------------------[TABELAS GERAIS]-------------------
                    Dim rs_Dados As New ADODB.Recordset
                    '-------------------------------------------------------
                    '--------------------[TABELAS TEMPORÁRIAS]--------------------
                    Dim rs_Servicos As New ADODB.RecordsetClass
                    With rs_Servicos
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim rs_Produtos As New ADODB.Recordset
                    ' rs_Produtos and rs_Produtos_Calculos use client-side cursors, so RecordCount
                    ' gives the real row count that the "> 0" checks below rely on.
                    With rs_Produtos
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim rs_Produtos_Calculos As New ADODB.Recordset
                    With rs_Produtos_Calculos
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    '-------------------------------------------------------------
                    Dim Cont As Long = 1
                    '--------------------[PRIMEIRO GRUPO A SER PROCESSADO - VALORES FIXOS]----------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Hora Atual do Servidor."
                    ' DoEvents after each status text lets the form repaint the label while the
                    ' long database loop blocks the UI thread.
                    Application.DoEvents()
                    ' The server time is fetched once and becomes the DT_ATUALIZACAO of every line
                    ' inserted in both passes.
                    Dim Dt_Hr_Servidor As String = Busca_DataHora_Servidor(4)
                    Dim Cod_Indice As String
                    Dim Vl_Indice As String
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos."
                    Application.DoEvents()
                    With rs_Dados
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        If .State = ObjectStateEnum.adStateOpen Then .Close()
                        ' These are pending fixed contracts: not yet billed, marked to generate,
                        ' with a contract code above zero, and owned by this user. Temporary rows
                        ' with CD_CONTRATO = 0 are excluded here and are flagged only by the
                        ' second pass.
                        Sql = "SELECT CD_CONTRATO, CD_VALOR_FIXO, CD_SERVICO, DS_SERVICO FROM DBO.TMP_CONTRATOS_GESTAO WHERE (X_FATURADO = 0) AND (CD_ENTIDADE = " & Cod_Entidade & ") AND (CD_LISTA_SERVICO = " & Cod_Lista_Servico & ") AND (CD_CONTRATO > 0) AND (X_GERAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_SERVICO"
                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Sql = String.Empty
                        ' The index lookups and the single FIXO entry written to
                        ' TBL_CONTRATOS_GESTAO_NOTAS_SERVICOS_FATURADOS run before the loop. They
                        ' therefore use only the first row's CD_CONTRATO and CD_VALOR_FIXO, and
                        ' the resulting Vl_Indice applies to every contract in the loop. With zero
                        ' rows the whole first pass is skipped and nothing is written for it.
                        If .RecordCount > 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cod. Indíce Contrato."
                            Application.DoEvents()
                            Cod_Indice = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_INDICE", "TBL_CONTRATOS_GESTAO", "CD_CONTRATO = " & .Fields("CD_CONTRATO").Value, "", "")
                            If IsNumeric(Cod_Indice) = False Then
                                ' A contract without a numeric CD_INDICE falls back to "0", which
                                ' still forms a valid WHERE clause for the history lookup below.
                                Cod_Indice = "0"
                            End If
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vl. Indíce Contrato."
                            Application.DoEvents()
                            ' History rows are requested with the newest DT_LANCAMENTO first. A
                            ' missing or non-numeric value becomes "1", which the reajuste test
                            ' below treats as no adjustment.
                            Vl_Indice = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_INDICE", "TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", "CD_INDICE = " & Cod_Indice & " ORDER BY DT_LANCAMENTO DESC", "", "")
                            If IsNumeric(Vl_Indice) = False Then
                                Vl_Indice = "1"
                            End If
                            '--------------------[INSERE VALORES NA NOTA - ONDE OBRIGATÓRIOS NA TELA]-------------------------------
                            CnBanco.Execute("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_NOTAS_SERVICOS_FATURADOS(CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO, DS_MES, DS_ANO, CD_VALOR_FIXO, DS_ORIGEM) VALUES (" & .Fields("CD_CONTRATO").Value & ", " & Cod_Lancamento & " ,  " & DateAndTime.Month(Busca_DataHora_Servidor(1)) & " , " & DateAndTime.Year(Busca_DataHora_Servidor(1)) & ", " & IIf(Not IsDBNull(.Fields("CD_VALOR_FIXO").Value) = True, .Fields("CD_VALOR_FIXO").Value, "NULL") & " , 'FIXO')")
                            '------------------------------------------------------------------------------------------------------
                            While .EOF = False
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços - Fixos."
                                Application.DoEvents()
                                ' ----------------------CLAUSULA - FIXO (VALOR FIXO) - DEVE SER VERIFICADO SE O SERVIÇO JÁ FOI GRAVADO PARA QUE O MESMO NÃO SEJA DUPLICADO------
                                With rs_Produtos
                                    ' The close is needed because this Recordset is reopened for
                                    ' every contract, and an ADO Recordset cannot be opened while
                                    ' it is already open.
                                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                                    ' The CASE columns take the line's own service, CME and
                                    ' description when CD_SERVICO > 0 (or DS_SERVICO is not null),
                                    ' and the contract's otherwise. VL_TOTAL is SUM(quantity)
                                    ' times SUM(unit price) over the group. For example, two
                                    ' grouped rows with quantities 2 and 3 and unit prices 10 and
                                    ' 10 give NR_QUANTIDADE 5, VL_UNITARIO 20 and VL_TOTAL 100.
                                    Sql = "SELECT CD_ENTIDADE, CD_SERVICO_CONTRATO, DS_UF_ENTIDADE, CASE WHEN CD_SERVICO > 0 THEN CD_SERVICO ELSE CD_SERVICO_CONTRATO END AS CD_SERVICO, CASE WHEN CD_SERVICO > 0 THEN CD_CME_DUF ELSE CD_CME_DUF_CONTRATO END AS CD_CME_DUF, CASE WHEN CD_SERVICO > 0 THEN CD_CME_FUF ELSE CD_CME_FUF_CONTRATO END AS CD_CME_FUF, CASE WHEN CD_SERVICO > 0 THEN DS_CME_DUF ELSE DS_CME_DUF_CONTRATO END AS DS_CME_DUF, CASE WHEN CD_SERVICO > 0 THEN DS_CME_FUF ELSE DS_CME_FUF_CONTRATO END AS DS_CME_FUF, CASE WHEN DS_SERVICO IS NOT NULL THEN DS_SERVICO ELSE DS_SERVICO_CONTRATO END AS DS_SERVICO, CD_INDICE, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_UNITARIO) AS VL_UNITARIO, (SUM(NR_QUANTIDADE) * SUM(VL_UNITARIO)) AS VL_TOTAL FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS_GERAR_NF WHERE (CD_VALOR_FIXO =  " & rs_Dados.Fields("CD_VALOR_FIXO").Value & ") AND (CD_LISTA_SERVICO = " & Cod_Lista_Servico & ") AND (CD_CONTRATO = " & rs_Dados.Fields("CD_CONTRATO").Value & ") AND (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_SERVICO, DS_SERVICO, DS_UF_ENTIDADE, CD_SERVICO_CONTRATO, DS_SERVICO_CONTRATO, CD_ENTIDADE, CD_INDICE, CD_CME_DUF, CD_CME_DUF_CONTRATO, CD_CME_FUF, CD_CME_FUF_CONTRATO, DS_CME_DUF, DS_CME_DUF_CONTRATO, DS_CME_FUF, DS_CME_FUF_CONTRATO"
                                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Sql = String.Empty
                                    If .RecordCount > 0 Then
                                        Dim Vl_Unitario As String = ""
                                        Dim Vl_Total As String = ""
                                        While .EOF = False
                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vl. Indíce - Fixos."
                                            Application.DoEvents()
                                            Call IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_INDICE", "TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", "CD_INDICE = " & IIf((IsNumeric(.Fields("CD_INDICE").Value) = True), .Fields("CD_INDICE").Value, Cod_Indice) & " ORDER BY DT_LANCAMENTO DESC", "", ""))
                                            '----------------------------[INÍCIO TRATAMENTO CME]-------------------------------
                                            If IsNumeric(Cod_CME_Nota) = False Then
                                                ' Without a numeric Cod_CME_Nota, the CME comes from
                                                ' the _DUF columns when the entity's UF equals
                                                ' Cod_Estado, and from the _FUF columns otherwise. A
                                                ' non-numeric column leaves the previous Cod_CME
                                                ' untouched. A numeric Cod_CME_Nota overrides both
                                                ' for every row.
                                                If CStr(.Fields("DS_UF_ENTIDADE").Value) = Cod_Estado Then
                                                    If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                                        Cod_CME = .Fields("CD_CME_DUF").Value
                                                        Ds_CME = .Fields("DS_CME_DUF").Value
                                                    End If
                                                Else
                                                    If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                                        Cod_CME = .Fields("CD_CME_FUF").Value
                                                        Ds_CME = .Fields("DS_CME_FUF").Value
                                                    End If
                                                End If
                                            Else
                                                Cod_CME = Cod_CME_Nota
                                                Ds_CME = Ds_CME_Nota
                                            End If
                                            ' This fires only while no numeric CME has been found
                                            ' at all. Exit Sub then skips the tax and flagging
                                            ' steps for this and all remaining rows, but lines
                                            ' already inserted or merged stay in the table.
                                            If IsNumeric(Cod_CME) = False Then
                                                MsgBox("NATUREZA NÃO CONFIGURADA PARA O SERVIÇO [ " & .Fields("CD_SERVICO").Value & " ]." & vbCrLf & "VERIFIQUE AS CONFIGURAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                                Exit Sub
                                            End If
                                            '----------------------------[FIM TRATAMENTO CME]----------------------------------
                                            '--------------------------[INÍCIO - RETORNO ALÍQUOTA DE IMPOSTOS]------------------------------
                                            Call Get_Aliquota_Impostos(Cod_Entidade, .Fields("CD_SERVICO").Value, Cod_CME)
                                            '--------------------------[FIM - RETORNO ALÍQUOTA DE IMPOSTOS]--------------------------------
                                            '-------------------------[REAJUSTE - FIXOS]-------------------------------
                                            If Vl_Indice > 1 Then
                                                ' A Vl_Indice above 1 is applied as a percentage
                                                ' increase to both the unit price and the total. For
                                                ' example, VL_UNITARIO 200 and VL_TOTAL 600 with
                                                ' Vl_Indice 5 become 210 and 630. The fallback 1, or
                                                ' anything lower, keeps the queried values, and the
                                                ' quantity is never adjusted.
                                                Vl_Unitario = .Fields("VL_UNITARIO").Value + (((.Fields("VL_UNITARIO").Value * (Vl_Indice)) / 100))
                                                Vl_Total = .Fields("VL_TOTAL").Value + (((.Fields("VL_TOTAL").Value * (Vl_Indice)) / 100))
                                            Else
                                                Vl_Unitario = .Fields("VL_UNITARIO").Value
                                                Vl_Total = .Fields("VL_TOTAL").Value
                                            End If
                                            '--------------------------[REAJUSTE - FIXOS]------------------------------
                                            frm_Principal.st_Status.Text = "Aguarde... Verificando Serviço: " & .Fields("DS_SERVICO").Value & "] já foi Gravado - Fixo."
                                            Application.DoEvents()
                                            ' A line already on the invoice for this service is
                                            ' merged instead of duplicated; it may come from an
                                            ' earlier contract or an earlier row. The check uses
                                            ' only CD_LANCAMENTO and CD_SERVICO, so different CMEs
                                            ' or prices for one service end up on one line, which
                                            ' keeps its first CD_CME.
                                            If Busca_Count("TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_SERVICO = " & .Fields("CD_SERVICO").Value) > 0 Then
                                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidades - Fixos [Serviço: " & .Fields("CD_SERVICO").Value & "]."
                                                Application.DoEvents()
                                                ' Every right-hand side of the SET reads the row's
                                                ' values from before the update, so the unit price
                                                ' becomes a weighted average. For example, an
                                                ' existing quantity 2 and total 200 plus a new
                                                ' quantity 3 and adjusted total 330 give
                                                ' NR_QUANTIDADE 5, VL_TOTAL 530 and VL_UNITARIO 530
                                                ' / 5 = 106. Replace turns a comma decimal separator
                                                ' in the number's string form into the point SQL
                                                ' expects.
                                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET NR_QUANTIDADE = NR_QUANTIDADE + " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", VL_UNITARIO = (VL_TOTAL + " & Replace(CDbl(Vl_Total), ",", ".") & ") / (NR_QUANTIDADE + " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & "), VL_TOTAL = VL_TOTAL + " & Replace(CDbl(Vl_Total), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_SERVICO = " & .Fields("CD_SERVICO").Value)
                                            Else
                                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços - Fixos."
                                                Application.DoEvents()
                                                ' CD_ITEM takes the running Cont, and both the ISS
                                                ' and INSS bases are set to the adjusted total. The
                                                ' unit is fixed to 'UN', and quotes in the CME and
                                                ' service descriptions are doubled to keep the
                                                ' string literals intact. The server time is sent as
                                                ' yyyy-MM-dd HH:mm:ss through CONVERT with style
                                                ' 102.
                                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (    CD_LANCAMENTO,          CD_ITEM,          CD_VENDEDOR,           CD_SERVICO,                         CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,          NR_QUANTIDADE,                                                   VL_UNITARIO,                                  VL_TOTAL,                                  VL_BASE_ISS,                               AL_ISS,                                  AL_IRRF,                                  AL_INSS,                                  VL_BASE_INSS,                              AL_CSLL,                                    DS_SERVICO,                       DS_UNIDADE,  DT_ATUALIZACAO)VALUES                                         (" & Cod_Lancamento & ", " & Cont & ", " & Cod_Vendedor & ", " & .Fields("CD_SERVICO").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(Vl_Unitario), ",", ".") & ", " & Replace(CDbl(Vl_Total), ",", ".") & ", " & Replace(CDbl(Vl_Total), ",", ".") & ", " & Replace(CDbl(Al_ISS), ",", ".") & ", " & Replace(CDbl(Al_IRRF), ",", ".") & ", " & Replace(CDbl(Al_INSS), ",", ".") & ", " & Replace(CDbl(Vl_Total), ",", ".") & ", " & Replace(CDbl(Al_CSLL), ",", ".") & ", '" & Replace(.Fields("DS_SERVICO").Value & "", "'", "''") & "', 'UN',         CONVERT(DATETIME, '" & Format(CDate(Dt_Hr_Servidor), "yyyy-MM-dd HH:mm:ss") & "', 102))")
                                            End If
                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos - Fixos."
                                            Application.DoEvents()
                                            ' Taxes are recalculated by the stored procedure after
                                            ' the line is inserted or merged, passing the invoice,
                                            ' the item number, the CME and the service.
                                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Cod_Lancamento & ", " & Cont & ", " & Cod_CME & ", " & .Fields("CD_SERVICO").Value)
                                            ' Cont rises on both the insert and the merge paths
                                            ' and is shared with the second pass. Variable lines
                                            ' therefore continue numbering after the fixed ones,
                                            ' and a number is skipped whenever a row was merged.
                                            Cont += 1
                                            .MoveNext()
                                        End While
                                    End If
                                End With
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status Temporário - Fixo."
                                Application.DoEvents()
                                ' After all of a contract's services are written, every temporary
                                ' row of that contract for this user is flagged. This drops those
                                ' rows from the X_FATURADO = 0 filters of later runs and of the
                                ' second pass's subquery below.
                                CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_FATURADO = 1 WHERE (CD_CONTRATO = " & rs_Dados.Fields("CD_CONTRATO").Value & ") AND (CD_USUARIO = " & Codigo_Usuario & ")")
                                .MoveNext()
                            End While
                        End If
                    End With
                    '--------------------[SEGUNDO GRUPO A SER PROCESSADO - VALORES VARIAVEIS]------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços - Variável."
                    Application.DoEvents()
                    With rs_Produtos_Calculos
                        If .State = ObjectStateEnum.adStateOpen Then .Close()
                        ' Variable services are taken for the entity, list and user whose
                        ' CD_VALOR_VARIAVEL appears in the entity's unbilled, to-generate
                        ' temporary rows. Here VL_UNITARIO is a grouping column, so VL_TOTAL is
                        ' SUM(quantity) times that single price. For example, quantities 2 and 3
                        ' at price 10 give NR_QUANTIDADE 5 and VL_TOTAL 50, and a different price
                        ' for the same service forms a separate row.
                        Sql = "SELECT CD_SERVICO, CD_ENTIDADE, DS_SERVICO, DS_UF_ENTIDADE, CD_CME_DUF, CD_VALOR_VARIAVEL, CD_CONTRATO_VINCULADO, DS_CME_DUF, CD_CME_FUF, DS_CME_FUF, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, VL_UNITARIO, (SUM(NR_QUANTIDADE) * VL_UNITARIO) AS VL_TOTAL FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS_GERAR_NF WHERE (CD_ENTIDADE = " & Cod_Entidade & ") AND (CD_LISTA_SERVICO = " & Cod_Lista_Servico & ") AND (CD_USUARIO = " & Codigo_Usuario & ") AND CD_VALOR_VARIAVEL IN (SELECT CD_VALOR_VARIAVEL FROM DBO.TMP_CONTRATOS_GESTAO WHERE (X_FATURADO = 0) AND (CD_ENTIDADE = " & Cod_Entidade & ") AND (X_GERAR = 1) AND (CD_USUARIO = " & Codigo_Usuario & ")) GROUP BY CD_SERVICO, CD_ENTIDADE, DS_SERVICO, DS_UF_ENTIDADE, CD_CME_DUF, DS_CME_DUF, CD_CME_FUF, DS_CME_FUF, VL_UNITARIO, CD_VALOR_VARIAVEL, CD_CONTRATO_VINCULADO"
                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Sql = String.Empty
                        If .RecordCount > 0 Then
                            ' Unlike the first pass, each row writes its own VARIAVEL entry to
                            ' TBL_CONTRATOS_GESTAO_NOTAS_SERVICOS_FATURADOS, keyed by
                            ' CD_CONTRATO_VINCULADO, with the month and year of the server date. A
                            ' null CD_VALOR_VARIAVEL is written as SQL NULL.
                            While .EOF = False
                                '--------------------[INSERE VALORES NA NOTA - ONDE OBRIGATÓRIOS NA TELA]-------------------------------
                                CnBanco.Execute("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_NOTAS_SERVICOS_FATURADOS(CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO, DS_MES, DS_ANO, CD_VALOR_VARIAVEL, DS_ORIGEM) VALUES (" & .Fields("CD_CONTRATO_VINCULADO").Value & ", " & Cod_Lancamento & " ,  " & DateAndTime.Month(Busca_DataHora_Servidor(1)) & " , " & DateAndTime.Year(Busca_DataHora_Servidor(1)) & ", " & IIf(Not IsDBNull(.Fields("CD_VALOR_VARIAVEL").Value) = True, .Fields("CD_VALOR_VARIAVEL").Value, "NULL") & " , 'VARIAVEL')")
                                '------------------------------------------------------------------------------------------------------
                                '----------------------------[INÍCIO TRATAMENTO CME]-------------------------------
                                If IsNumeric(Cod_CME_Nota) = False Then
                                    ' The CME is selected the same way as in the first pass, again
                                    ' reusing the last Cod_CME when this row's column is not
                                    ' numeric.
                                    If CStr(.Fields("DS_UF_ENTIDADE").Value) = Cod_Estado Then
                                        If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                            Cod_CME = .Fields("CD_CME_DUF").Value
                                            Ds_CME = .Fields("DS_CME_DUF").Value
                                        End If
                                    Else
                                        If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                            Cod_CME = .Fields("CD_CME_FUF").Value
                                            Ds_CME = .Fields("DS_CME_FUF").Value
                                        End If
                                    End If
                                Else
                                    Cod_CME = Cod_CME_Nota
                                    Ds_CME = Ds_CME_Nota
                                End If
                                ' An Exit Sub here leaves every line already written in place,
                                ' including all of the first pass.
                                If IsNumeric(Cod_CME) = False Then
                                    MsgBox("NATUREZA NÃO CONFIGURADA PARA O SERVIÇO [ " & .Fields("CD_SERVICO").Value & " ]." & vbCrLf & "VERIFIQUE AS CONFIGURAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                                '----------------------------[FIM TRATAMENTO CME]----------------------------------
                                '--------------------------[INÍCIO - RETORNO ALÍQUOTA DE IMPOSTOS]------------------------------
                                Call Get_Aliquota_Impostos(Cod_Entidade, .Fields("CD_SERVICO").Value, Cod_CME)
                                '--------------------------[FIM - RETORNO ALÍQUOTA DE IMPOSTOS]--------------------------------
                                ' ----------------------CLAUSULA - VARIÁVEL (VALOR VARIÁVEL) - DEVE SER VERIFICADO SE O SERVIÇO JÁ FOI GRAVADO PARA QUE O MESMO NÃO SEJA DUPLICADO------
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Serviço: " & .Fields("DS_SERVICO").Value & "] já foi Gravado - Variável."
                                Application.DoEvents()
                                ' The merge check matches the first pass. Because it runs after
                                ' the fixed lines are written, a variable row for a service
                                ' already billed as fixed adds its quantity and total to that
                                ' line.
                                If Busca_Count("TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_SERVICO = " & .Fields("CD_SERVICO").Value) > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidades - Variável [Serviço: " & .Fields("CD_SERVICO").Value & "]."
                                    Application.DoEvents()
                                    ' The weighted unit price is calculated as in the first pass,
                                    ' but with this row's unadjusted VL_TOTAL, since variable
                                    ' values get no index adjustment.
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET NR_QUANTIDADE = NR_QUANTIDADE + " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", VL_UNITARIO = (VL_TOTAL + " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & ") / (NR_QUANTIDADE + " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & "), VL_TOTAL = VL_TOTAL + " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_SERVICO = " & .Fields("CD_SERVICO").Value)
                                Else
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços - Variável."
                                    Application.DoEvents()
                                    ' The column layout matches the fixed insert, but the queried
                                    ' VL_UNITARIO and VL_TOTAL are used directly, including as
                                    ' both tax bases.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (    CD_LANCAMENTO,          CD_ITEM,          CD_VENDEDOR,           CD_SERVICO,                         CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,          NR_QUANTIDADE,                                                   VL_UNITARIO,                                                   VL_TOTAL,                                                   VL_BASE_ISS,                                                AL_ISS,                                  AL_IRRF,                                  AL_INSS,                                  VL_BASE_INSS,                                               AL_CSLL,                                    DS_SERVICO,                       DS_UNIDADE,  DT_ATUALIZACAO)VALUES                                         (" & Cod_Lancamento & ", " & Cont & ", " & Cod_Vendedor & ", " & .Fields("CD_SERVICO").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & ", " & Replace(CDbl(Al_ISS), ",", ".") & ", " & Replace(CDbl(Al_IRRF), ",", ".") & ", " & Replace(CDbl(Al_INSS), ",", ".") & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & ", " & Replace(CDbl(Al_CSLL), ",", ".") & ", '" & Replace(.Fields("DS_SERVICO").Value & "", "'", "''") & "', 'UN',        CONVERT(DATETIME, '" & Format(CDate(Dt_Hr_Servidor), "yyyy-MM-dd HH:mm:ss") & "', 102))")
                                End If
                                '-----------------------------------------------------------------------------------------------------------------
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status Temporário - Fixo."
                                Application.DoEvents()
                                ' This flags the entity's contract-less temporary rows
                                ' (CD_CONTRATO = 0) for this service and user. The client-side
                                ' recordset was fully read when opened, so flagging here does not
                                ' remove later rows of the same service from this loop.
                                CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_FATURADO = 1 WHERE (CD_CONTRATO = 0) AND (CD_ENTIDADE = " & .Fields("CD_ENTIDADE").Value & ") AND (CD_SERVICO = " & .Fields("CD_SERVICO").Value & ") AND (CD_USUARIO = " & Codigo_Usuario & ")")
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos - Variáveis."
                                Application.DoEvents()
                                ' Unlike the first pass, the tax recalculation runs after the
                                ' temporary rows are flagged. It still receives the current Cont,
                                ' which then advances for the next row.
                                CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Cod_Lancamento & ", " & Cont & ", " & Cod_CME & ", " & .Fields("CD_SERVICO").Value)
                                Cont += 1
                                .MoveNext()
                            End While
                        End If
                    End With
                Catch Exce As Exception
                    ' Any exception in either pass goes to Trata_Erros with the method name. The
                    ' run stops there, and every statement already executed stays applied.
                    Call Trata_Erros(Exce.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

#End Region

End Class
