' Procedures that check and post raw-material stock for a service order, append a row to a
' product's sale-price history, flag an entity code edited on a loaded record, and convert a unit
' price by the latest currency quotation. Each routine writes a progress message to the main
' form's status bar and calls DoEvents so the message is drawn before the database work. All
' queries run on the shared connection CnBanco. Exceptions are passed to Trata_Erros with the
' method name and are not rethrown, so callers see only the return value or the ByRef result.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports nMivorio.Feed
Imports System.Net.Mail
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.SqlClient
Imports System.Reflection

Partial Public Module Procedures
    ''' <summary>
    ''' Returns True unless the stock check finds a shortage. The check runs only when the order is
    ''' not being cancelled and validation is requested, and a failed check stops all posting.
    ''' Otherwise every raw-material line of the order is posted to stock; when cancelling, the
    ''' order's kardex rows are also deleted.
    ''' </summary>
    Public Function Calcula_Estoque_OS(ByVal Cod_Ordem As Long, _
      ByVal Formulario As Form, _
      ByVal X_Cancelar As Boolean, _
      ByVal X_Valida_Estoque_Materia_Prima As Boolean) As Boolean
        ' Starts True, so only the shortage branch below can make the function report failure.
        Calcula_Estoque_OS = True
        Dim Tabela As New ADODB.Recordset
        Dim Tabela_Estoque_Materia_Prima As ADODB.Recordset = Nothing
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Matéria Prima."
            Application.DoEvents()
            Dim SQL As String = ""
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = _
                  "SELECT DBO.TBL_ORDEM_SERVICO.CD_ORDEM, DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA.CD_ID, DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA.CD_ALMOXARIFADO, DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA.CD_LOTE, DBO.TBL_ORDEM_SERVICO.DT_EMISSAO, DBO.TBL_ORDEM_SERVICO.DT_ENTREGA, DBO.TBL_ORDEM_SERVICO.CD_FILIAL, DBO.TBL_ORDEM_SERVICO.CD_EMPRESA, DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA.CD_MATERIAL FROM DBO.TBL_ORDEM_SERVICO INNER JOIN DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA ON DBO.TBL_ORDEM_SERVICO.CD_ORDEM = DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA.CD_ORDEM WHERE(DBO.TBL_ORDEM_SERVICO.CD_ORDEM = " & Cod_Ordem & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Tabela, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    'Verifica Estoque da matéria prima para início do Serviço.
                    If X_Cancelar = False Then
                        If X_Valida_Estoque_Materia_Prima = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Matéria Prima."
                            Application.DoEvents()
                            Tabela_Estoque_Materia_Prima = New ADODB.Recordset
                            With Tabela_Estoque_Materia_Prima
                                .ActiveConnection = CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                ' Grouping by material sums all lines of the same material, so
                                ' each material is checked once against its total. For example,
                                ' two lines of one material asking for 3 and 4 are compared to
                                ' stock as 7.
                                SQL = "SELECT CD_MATERIAL, " & _
                                        "DS_MATERIAL, " & _
                                        "SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, " & _
                                        "SUM(NR_QUANTIDADE_CONVERTIDA) AS NR_QUANTIDADE_CONVERTIDA " & _
                                        "FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                                        "WHERE(CD_ORDEM = " & Cod_Ordem & ") " & _
                                        "GROUP BY CD_MATERIAL, " & _
                                        "DS_MATERIAL"
                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Tabela_Estoque_Materia_Prima, SQL)
                                SQL = String.Empty
                                If .RecordCount > 0 Then
                                    Dim Ds_Estoque As New DataSet()
                                    Dim X_Quantidade_Calcular As String = ""
                                    'Faz Laço para Calcular Materia Prima.
                                    Do While .EOF = False
                                        ' The branch is read from the current row of the order
                                        ' recordset, which is still on its first row here; the
                                        ' value comes from the order header, so it is the same on
                                        ' every row.
                                        Ds_Estoque = Get_Estoque_Produto(.Fields("CD_MATERIAL").Value,
                                                                        Tabela.Fields("CD_FILIAL").Value,
                                                                        "")
                                        ' Prefers the converted quantity when it is positive. For
                                        ' example, a raw quantity of 2 with a converted quantity
                                        ' of 2000 is checked as 2000, and a converted quantity of
                                        ' 0 falls back to 2.
                                        If .Fields("NR_QUANTIDADE_CONVERTIDA").Value > 0 Then
                                            X_Quantidade_Calcular = .Fields("NR_QUANTIDADE_CONVERTIDA").Value
                                        Else
                                            X_Quantidade_Calcular = .Fields("NR_QUANTIDADE").Value
                                        End If
                                        ' The test is strictly greater than, so a request equal to
                                        ' the available stock passes: 7 against 7 passes, 8
                                        ' against 7 fails.
                                        If CDbl(X_Quantidade_Calcular) > CDbl(Ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) Then
                                            Calcula_Estoque_OS = False
                                            MsgBox("ESTOQUE MATÉRIA PRIMA NÃO DISPONÍVEL!" & vbNewLine & vbNewLine &
                                              "Matéria Prima: " & .Fields("CD_MATERIAL").Value & " - " &
                                                .Fields("DS_MATERIAL").Value & vbNewLine &
                                              "Quantidade Disponível: " & Format(CDbl(Ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()), "Standard") & vbNewLine &
                                              "Quantidade Solicitada: " & Format(CDbl(X_Quantidade_Calcular), "Standard"),
                                              MsgBoxStyle.Exclamation,
                                              My.Application.Info.Title)
                                            ' Stops at the first shortage, so the message names
                                            ' only one material even if others are also short.
                                            Exit Do
                                        End If
                                        .MoveNext()
                                    Loop
                                End If
                                .Close()
                            End With
                            Tabela_Estoque_Materia_Prima = Nothing
                        End If
                    End If
                    ' Reached with True when cancelling, when validation was not requested, or
                    ' when every material passed.
                    If Calcula_Estoque_OS = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Matéria Prima."
                        Application.DoEvents()
                        ' Atualiza Estoque Matéria Prima.
                        Do While .EOF = False
                            ' Read again for every line, using the logged-in company and branch
                            ' rather than the order's. The stored text "True" dates stock
                            ' movements by the delivery date; any other value dates them by the
                            ' emission date.
                            Dim X_Campo_Calcular_Estoque As String =
                                If(Busca_Campo_Tabela("", "",
                                        "X_CALCULAR_ESTOQUE_DATA_ENTREGA",
                                        "TBL_CONFIGURACOES_ORDEM_SERVICO",
                                        String.Format("CD_EMPRESA = {0} AND CD_FILIAL = {1}",
                                                      Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial),
                                        "", "") = "True",
                                        "DT_ENTREGA",
                                        "DT_EMISSAO")
                            If X_Cancelar = True Then
                                ' The movement date is sent as six characters: a two-digit year,
                                ' then month, then day.
                                CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 48," &
                                                .Fields("CD_ORDEM").Value & ", " &
                                                .Fields("CD_ID").Value & ", '" &
                                                Format(.Fields(X_Campo_Calcular_Estoque).Value, "yyMMdd") & "', " &
                                                .Fields("CD_FILIAL").Value & ", " &
                                                .Fields("CD_MATERIAL").Value,
                                                , -1)
                                ' Excluir Registros de Kardex Materiais.
                                CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                                                " " & vbTab & vbTab & "WHERE (CD_ORIGEM = 48) AND (CD_LANCAMENTO = " & Cod_Ordem & ")",
                                                , -1)
                                CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                                " " & vbTab & vbTab & "WHERE (CD_ORIGEM = 48) AND (CD_LANCAMENTO = " & Cod_Ordem & ")",
                                                , -1)
                                CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES" &
                                                " WHERE (CD_ORIGEM = 48) AND (CD_LANCAMENTO = " & Cod_Ordem & ")",
                                                , -1)
                                CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO" &
                                                " WHERE (CD_ORIGEM = 48) AND (CD_LANCAMENTO = " & Cod_Ordem & ")",
                                                , -1)
                                ' Calcula Estoque Lote.
                                If IsNumeric(.Fields("CD_LOTE").Value) Then
                                    CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value,
                                                , -1)
                                End If
                                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                                    CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value,
                                                , -1)
                                End If
                            Else
                                ' The normal path posts the line and then recalculates lot and
                                ' warehouse stock, without deleting any kardex rows.
                                CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 48," &
                                                .Fields("CD_ORDEM").Value & ", " &
                                                .Fields("CD_ID").Value & ", '" &
                                                Format(.Fields(X_Campo_Calcular_Estoque).Value, "yyMMdd") & "', " &
                                                .Fields("CD_FILIAL").Value & ", " &
                                                .Fields("CD_MATERIAL").Value,
                                                , -1)
                                If IsNumeric(.Fields("CD_LOTE").Value) Then
                                    CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value,
                                                , -1)
                                End If
                                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                                    CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value,
                                                , -1)
                                End If
                            End If
                            .MoveNext()
                        Loop
                    End If
                End If
                .Close()
            End With
            Tabela = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine _
              & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Runs on both success and error, so both recordsets are handed to Fechar_Recordset
            ' even when an exception left them open.
            Fechar_Recordset(Tabela_Estoque_Materia_Prima)
            Fechar_Recordset(Tabela)
        End Try
    End Function
    ''' <summary>
    ''' Appends one history row holding the previous and new sale price of a product, stamped with
    ''' the current user and the server time.
    ''' </summary>
    Public Sub Grava_Historico_Alteracao_Valor_Venda_Material(ByVal Cod_Produto As String, _
      ByVal Vl_Venda_Atualizado As String, _
      Optional ByVal Vl_Venda_Anterior As String = "0", _
      Optional ByVal Ds_Motivo As String = "")
        Dim Tb_Historico_Markup As New ADODB.RecordsetClass()
        Try
            Dim X_Vl_Venda_Anterior As String = "0"
            frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Valor de Venda do Produto."
            Application.DoEvents()
            With Tb_Historico_Markup
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The CD_ID = 1 filter only provides an updatable recordset with the table's
                ' columns for AddNew; the code never edits the row it matches, if there is one.
                Dim SQL As String = ("SELECT CD_ORIGEM, " & _
                  "CD_MATERIAL, " & _
                  "CD_USUARIO, " & _
                  "NR_DOCUMENTO, " & _
                  "DS_ENTIDADE, " & _
                  "VL_ANTERIOR, " & _
                  "VL_ATUALIZADO, " & _
                  "DT_ATUALIZACAO, " & _
                  "DS_MOTIVO " & _
                  "FROM DBO.TBL_MATERIAIS_HISTORICO_MARKUP " & _
                  "WHERE (CD_ID = 1)")
                ' Opened directly with a dynamic cursor and optimistic locking, because AddNew and
                ' Update need an updatable recordset.
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                SQL = String.Empty
                .AddNew()
                .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                .Fields("CD_ORIGEM").Value = 1
                .Fields("CD_MATERIAL").Value = Cod_Produto
                .Fields("NR_DOCUMENTO").Value = 0
                .Fields("DS_ENTIDADE").Value = ""
                With Tb_Historico_Markup
                    ' A previous value of "0", whether left as the default or passed explicitly,
                    ' triggers a lookup of the current VL_VENDA. Callers that omit it must
                    ' therefore call this before writing the new price to TBL_MATERIAIS, or the
                    ' lookup returns the new price.
                    If Vl_Venda_Anterior = "0" Then
                        Dim Cd_Material As Long
                        ' The product code is parsed first and formatted with the invariant
                        ' culture, so the filter gets plain digits. For example, "0123" becomes
                        ' 123, and a non-numeric code records a previous value of 0.
                        If Long.TryParse(Cod_Produto, Cd_Material) Then
                            X_Vl_Venda_Anterior = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "",
                                                    "VL_VENDA",
                                                    "TBL_MATERIAIS",
                                                    "CD_MATERIAL = " & Cd_Material.ToString(System.Globalization.CultureInfo.InvariantCulture),
                                                    "", "")
                        Else
                            X_Vl_Venda_Anterior = "0"
                        End If
                    Else
                        X_Vl_Venda_Anterior = Vl_Venda_Anterior
                    End If
                    ' Any non-numeric previous value is stored as 0, so the CDbl on the next line
                    ' cannot fail for it.
                    If IsNumeric(X_Vl_Venda_Anterior) = False Then
                        X_Vl_Venda_Anterior = "0"
                    End If
                    .Fields("VL_ANTERIOR").Value = CDbl(X_Vl_Venda_Anterior)
                    .Fields("DS_MOTIVO").Value = Ds_Motivo
                    ' The new value is not checked. If it is not numeric, CDbl throws, the error
                    ' is reported, and the Finally block cancels the pending AddNew.
                    .Fields("VL_ATUALIZADO").Value = CDbl(Vl_Venda_Atualizado)
                    .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                    .Update()
                End With
            End With
            Tb_Historico_Markup.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine _
            & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' If an exception left the added record in edit mode, the pending row is discarded
            ' before the recordset is closed.
            If Tb_Historico_Markup.State <> ADODB.ObjectStateEnum.adStateClosed AndAlso Tb_Historico_Markup.EditMode <> ADODB.EditModeEnum.adEditNone Then Tb_Historico_Markup.CancelUpdate()
            Fechar_Recordset(Tb_Historico_Markup)
        End Try
    End Sub
    ''' <summary>
    ''' Puts an error indicator on the field when the entity code typed there differs from the value
    ''' loaded in the recordset. It does nothing when the configuration allows the entity to be
    ''' changed.
    ''' </summary>
    Public Sub Verifica_Entidade_Lancamento(ByVal Tabela As ADODB.Recordset, _
                                            ByVal Ds_Campo_Recordset As String, _
                                            ByVal Campo As Control, _
                                            ByVal Formulario As Form)
        Try
            If Variaveis.X_Permitir_Alterar_Entidade_Saidas = True Then
                Exit Sub
            End If
            If Tabela Is Nothing Then Exit Sub
            If Tabela.State = ADODB.ObjectStateEnum.adStateClosed Then Exit Sub
            ' A RecordCount of -1 means the provider cannot report a count, so the check is
            ' skipped in that case.
            If Tabela.RecordCount < 0 Then Exit Sub
            ' Only numeric text is compared, so an empty or non-numeric field never raises the
            ' indicator. For example, a loaded 15 against a typed "16" shows the error.
            If IsNumeric(Campo.Text) AndAlso Tabela.Fields(Ds_Campo_Recordset).Value <> Campo.Text Then
                Provider_Erro(frm_Principal.ErrorProvider, Campo,
                    "Código do Cliente/Entidade não pode ser Alterado." & vbNewLine & "Verifique as Configurações Padrões do Sistema.",
                    ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine _
            & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Multiplies the unit price, in place, by the newest positive quotation for the currency.
    ''' Dt_Emissao is only checked to be a date; the query does not use it.
    ''' </summary>
    Public Sub Get_Cotacao_Moeda_Tabela_Preco(
            ByVal Cod_Moeda As String,
            ByVal Dt_Emissao As String,
            ByRef Vl_Unitario As String)
        Try
            ' Either guard leaves Vl_Unitario unchanged and also leaves the status bar as it was.
            If IsNumeric(Cod_Moeda) = False Then Exit Sub
            If IsDate(Dt_Emissao) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim SQL As String = ""

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' TOP 1 with a descending sort on DT_COTACAO takes the most recent quotation, and
                ' the VL_COTACAO > 0 filter skips zero rows so the price can never be zeroed.
                SQL = "SELECT TOP 1 VL_COTACAO " &
                "FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO " &
                "WHERE VL_COTACAO > 0 AND " &
                    "CD_MOEDA = " & Cod_Moeda & " " &
                "ORDER BY DT_COTACAO DESC"


                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Tabela, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    ' The product is written back into the ByRef string. For example, 10.5 with a
                    ' quotation of 5.2 becomes 54.6. When no quotation exists, the price is left
                    ' as it was.
                    Vl_Unitario = CDbl(Vl_Unitario) * .Fields("VL_COTACAO").Value
                End If

                .Close()
            End With

            Tabela = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine _
            & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

End Module
