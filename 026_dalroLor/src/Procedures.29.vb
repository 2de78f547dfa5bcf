' Generates automatic cost-breakdown rows in DBO.TBL_CUSTOS_DESDOBRADOS for one fiscal document,
' and Comando picks the source. 0 reads a billing note's products, average-cost lines, services
' and withheld taxes; 1 reads an issued note's items; 2 reads an entry note's items or its header.
' Nothing is written unless the branch's NR_REGIME_APURACAO_CUSTOS is 1 or 3. Rst_Desdobramento
' holds the source rows, and Rst_SQL is reopened on an empty filter of the target table to append
' one row per cost entry, each numbered by Item_Custo_Desdobrado, which is seeded from
' Busca_MaxItem. Progress goes to frm_Principal's status label, and on failure pending edits are
' cancelled and the error is passed to Trata_Erros.
#Region " Imports "

Imports Microsoft.VisualBasic
Imports System.Environment
Imports System.IO.StringWriter
Imports System.Management
Imports ADODB
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.ComponentModel.TypeDescriptor
Imports System.Windows.Forms.SystemInformation
Imports System.Security.Cryptography
Imports System.Linq
Imports AutoMapper
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Bibliotecas.AdoExtensions.AdoExtensions
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design.MASTER.PEDIDOS
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Bibliotecas
Imports Ninject

#End Region

Partial Public Module Procedures

    ''' <summary>
    ''' Comando selects the source kind (0, 1 or 2); any other value runs the regime check and
    ''' cleanup but writes no rows. Cod_Lancamento is concatenated into SQL text and, in case 2,
    ''' also passed to CInt, so it must hold a plain number. The three optional codes use 0 for "not
    ''' given"; a positive value replaces the centre, account or obra taken from the items, but only
    ''' in the branches that test it.
    ''' </summary>
    Public Sub Gera_Desdobramento_Custos_Automatico(ByVal Comando As Long, ByVal Cod_Lancamento As String,
                                                    Optional cdContaGerencial As Integer = 0, Optional cdCentroCusto As Integer = 0,
                                                    Optional codigoObra As Integer = 0)
        ' Both recordsets start as Nothing so the Catch block can tell whether they were ever
        ' created before cancelling or closing them.
        Dim Rst_Desdobramento As ADODB.Recordset = Nothing
        Dim Rst_SQL As ADODB.Recordset = Nothing
        Try

            ' A non-numeric key returns at once, before the status label is touched or any query
            ' runs, so the label keeps its previous text and no rows are generated.
            If Not IsNumeric(Cod_Lancamento) Then Exit Sub

            ' The label is updated before each slow step, and Application.DoEvents processes
            ' pending window messages so the new text is painted before the next blocking database
            ' call.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Empresa usa Desdobramento de Custos."
            Application.DoEvents()

            ' Reads the cost regime for the company and branch held in Variaveis. The value comes
            ' back as text and is compared with 1 and 3 below, where VB converts it to a number
            ' for the comparison.
            Dim Regime_Empresa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "",
                                                              "NR_REGIME_APURACAO_CUSTOS",
                                                              "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " &
                                                              Variaveis.Codigo_Empresa, "", "")


            ' Rst_Desdobramento receives each source query in turn and Rst_SQL is the writer for
            ' the target table; both stay alive until the cleanup at the end of the Try block.
            Rst_Desdobramento = New ADODB.Recordset
            Rst_SQL = New ADODB.Recordset

            ' Rst_SQL gets its connection and client-side cursor once here. Later blocks only
            ' close it and reopen it with a new statement, so these settings carry over to every
            ' insert of the call.
            With Rst_SQL
                .ActiveConnection = CnBanco
                .CursorLocation = 3 'CursorLocationEnum.adUseClient 
            End With

            ' Only regimes 1 and 3 enable generation. For any other regime, control goes straight
            ' to the cleanup, and the label ends as "Pronto." with nothing written.
            If Regime_Empresa = 1 Or Regime_Empresa = 3 Then

                'Busca Configuração se Deduz Desconto do Custo.
                frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações de desdobramentos."
                Application.DoEvents()

                ' This flag decides whether billing-note product and service rows store the amount
                ' after discounts (VL_LIQUIDO) or the gross VL_TOTAL. It goes through CBool, so
                ' text such as "1" or "True" reads as true and "0" as false. It is read for every
                ' Comando but consulted only in case 0.
                Dim X_Deduz_Desconto_Custo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA",
                                                                          "TBL_FINANCEIRO_CONFIGURACOES", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

                Dim SQL As String = ""
                ' Running CD_ITEM counter for the rows this call inserts. Each branch seeds it
                ' from Busca_MaxItem for its own CD_ORIGEM and adds one after each written row.
                Dim Item_Custo_Desdobrado As Long

                Select Case Comando

                    ' GERA DESDOBRAMENTO DE CUSTOS - NOTA DE FATURAMENTO
                    Case 0

                        ' Seed for billing notes, filtered on CD_ORIGEM 2. The four blocks below
                        ' share the counter, so numbering continues across them: starting at 5,
                        ' three product rows get 5, 6 and 7, and the first average-cost row then
                        ' gets 8.
                        Item_Custo_Desdobrado = Busca_MaxItem("CD_ITEM", "DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 2")

                        ' Desdobramento Produtos
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Dados para Desdobramento Automático."
                        Application.DoEvents()

                        ' The client cursor makes RecordCount return the real row count. A
                        ' server-side forward cursor can report -1 to ADO, and the > 0 test below
                        ' would then skip the loop.
                        With Rst_Desdobramento
                            .ActiveConnection = CnBanco
                            .CursorLocation = 3 'CursorLocationEnum.adUseClient 
                            ' Guard for an already open recordset, since ADO refuses to reopen one
                            ' that is open.
                            If .State = 1 Then .Close()

                            ' The statement comes from ObterSqlDesdobramentoNotaFaturamento. The
                            ' loop reads CD_ITEM, DT_EMISSAO, VL_LIQUIDO, VL_TOTAL, NR_PERCENTUAL,
                            ' CD_CENTRO_CUSTO_VENDA and CD_CONTA_GERENCIAL_SAIDA from it, so that
                            ' SQL must return these columns.
                            .Open(ObterSqlDesdobramentoNotaFaturamento(Cod_Lancamento), Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                            If .RecordCount > 0 Then

                                ' Server time is read once, so every product row of this block
                                ' shares the same DT_ATUALIZACAO.
                                Dim Data_Atualizacao As String = Busca_DataHora_Servidor(4)

                                Do Until .EOF

                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento de Custo Automático - Produtos."
                                    Application.DoEvents()

                                    With Rst_SQL
                                        If .State = 1 Then .Close()

                                        ' The filter only serves to get an updatable recordset
                                        ' carrying the table's columns for AddNew; the loop never
                                        ' reads the rows it returns.
                                        SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"

                                        .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                        SQL = String.Empty

                                        ' AddNew starts a pending row. If an assignment below
                                        ' fails, the Catch block sees an EditMode other than
                                        ' adEditNone and cancels this row.
                                        .AddNew(Missing.Value, Missing.Value)

                                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                        .Fields("CD_FILIAL").Value = Codigo_Filial
                                        .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                        ' CD_ITEM_NF points back to the note item, while CD_ITEM
                                        ' further down is this table's own sequence taken from the
                                        ' counter.
                                        .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                        .Fields("X_SERVICO").Value = 0
                                        .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                        ' Competence is the emission month as MM/yyyy; for
                                        ' example, an emission on day 15 of month 3 stores 03/
                                        ' followed by that four-digit year. CDate needs DT_EMISSAO
                                        ' to hold a date.
                                        .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                        .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                        ' Origin 2 and the form name tie the row to billing notes;
                                        ' they are the same values used for the Busca_MaxItem seed
                                        ' filter.
                                        .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                        .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                        ' With the flag on, an item with VL_TOTAL 100.00 and
                                        ' VL_LIQUIDO 90.00 stores 90.00; with it off, the same
                                        ' item stores 100.00.
                                        If CBool(X_Deduz_Desconto_Custo) Then
                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_LIQUIDO").Value)
                                        Else
                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value)
                                        End If

                                        ' The "Standard" format rounds to two decimals with group
                                        ' separators, and CDbl parses it back in the same culture,
                                        ' so a source value of 33.3333 is stored as 33.33.
                                        .Fields("NR_PERCENTUAL").Value = CDbl(Format(CDbl(Rst_Desdobramento.Fields("NR_PERCENTUAL").Value), "Standard"))

                                        ' A positive cdCentroCusto replaces the item's sales cost
                                        ' centre on every product row of this block. The
                                        ' average-cost, service and withheld blocks of case 0 do
                                        ' not consult this argument.
                                        If cdCentroCusto > 0 Then
                                            .Fields("CD_CENTRO_CUSTO").Value = cdCentroCusto
                                        Else
                                            .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_VENDA").Value
                                        End If

                                        ' Account precedence is: the cdContaGerencial argument
                                        ' first, then the item's CD_CONTA_GERENCIAL_SAIDA when
                                        ' numeric, else an explicit NULL.
                                        If cdContaGerencial > 0 Then
                                            .Fields("CD_CONTA_GERENCIAL").Value = cdContaGerencial
                                        ElseIf IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then
                                            .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                                        Else
                                            .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                                        End If

                                        ' CD_OBRA is set only for a positive codigoObra and
                                        ' otherwise keeps the new row's default. In case 0, only
                                        ' these product rows receive it.
                                        If (codigoObra > 0) Then Rst_SQL.Fields("CD_OBRA").Value = codigoObra
                                        .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                        ' Update commits the pending row through the client
                                        ' cursor. Any row saved here stays in the table even if a
                                        ' later step raises an error.
                                        .Update(Missing.Value, Missing.Value)
                                    End With
                                    ' One number is used per written row, and the following blocks
                                    ' continue from this value.
                                    Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1

                                    Rst_Desdobramento.MoveNext()

                                Loop
                            End If

                            ' The recordset is closed here because the next block opens a new
                            ' statement on it, which ADO refuses while it is still open.
                            If .State = 1 Then .Close()
                        End With

                        ' Desdobramento Produtos - CUSTO MEDIO
                        SQL = "SELECT CD_ITEM,CD_MATERIAL, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO, " &
                              "CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO, DT_EMISSAO, NR_QUANTIDADE, (VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) AS VL_LIQUIDO " &
                              "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                              "WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ") AND (CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO IS NOT NULL) " &
                              "GROUP BY CD_MATERIAL, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO, CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO, " &
                              "DT_EMISSAO, NR_QUANTIDADE,CD_ITEM, VL_TOTAL, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO"

                        ' Average-cost source: note items whose CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO
                        ' is not null, one row per item because CD_ITEM is in the GROUP BY. The
                        ' loop uses the material, quantity, average-cost centre and the two
                        ' accounts.
                        With Rst_Desdobramento
                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            SQL = String.Empty

                            If .RecordCount > 0 Then
                                ' One timestamp is shared by the average-cost rows of this block.
                                Dim Data_Atualizacao As String = Busca_DataHora_Servidor(4)


                                Dim str_CustoMedio As String = ""

                                Do Until .EOF

                                    ' Busca_CustoMedio is asked for the cost of each material in
                                    ' the current branch. Its text result is validated before any
                                    ' arithmetic.
                                    str_CustoMedio = Busca_CustoMedio(Rst_Desdobramento.Fields("CD_MATERIAL").Value, Variaveis.Codigo_Filial)

                                    ' A non-numeric reply becomes 0, which the next test turns
                                    ' into "no row" instead of a conversion error.
                                    If Not IsNumeric(str_CustoMedio) Then
                                        str_CustoMedio = 0
                                    End If

                                    ' Only a positive average cost produces a row. A zero or
                                    ' negative cost skips the item and leaves the counter
                                    ' unchanged, but the cursor still advances at the bottom of
                                    ' the loop.
                                    If CDbl(str_CustoMedio) > 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento de Custo Automático - Produtos."
                                        Application.DoEvents()

                                        With Rst_SQL
                                            If .State = 1 Then .Close()

                                            SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"

                                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                            SQL = String.Empty

                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 0
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            ' The cost is stored as a negative value: an average
                                            ' cost of 12.50 times quantity 4 gives -50.00. The
                                            ' percentage for these rows is fixed at 100.
                                            .Fields("VL_CUSTO").Value = CDbl(str_CustoMedio) * Rst_Desdobramento.Fields("NR_QUANTIDADE").Value * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            ' The centre comes from the average-cost centre, which
                                            ' the query filter keeps non-null.
                                            .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO").Value

                                            ' Account precedence here is the dedicated
                                            ' average-cost sales account, then
                                            ' CD_CONTA_GERENCIAL_SAIDA, else NULL. The
                                            ' cdContaGerencial argument is not consulted, and no
                                            ' obra is set.
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO").Value
                                            ElseIf IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                                            Else
                                                .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)
                                        End With

                                        ' The counter is raised only inside the positive-cost
                                        ' branch, so skipped materials leave no gap in CD_ITEM.
                                        Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                    End If
                                    Rst_Desdobramento.MoveNext()
                                Loop
                            End If

                            ' The recordset is closed before the services statement reuses it.
                            If .State = 1 Then .Close()
                        End With

                        ' Desdobramento Servicos
                        SQL = "SELECT CD_ITEM,CD_CONTA_GERENCIAL_SAIDA_SUBGRUPO, CD_CENTRO_CUSTO_SAIDA_SUBGRUPO, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL, CD_CENTRO_CUSTO," &
                            " DT_EMISSAO, (VL_PRODUTOS + VL_SERVICOS) AS VL_TOTAL_NF, SUM(VL_TOTAL) AS VL_TOTAL, (VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) AS VL_LIQUIDO" &
                            " FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS " &
                            "WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                            " GROUP BY CD_CONTA_GERENCIAL_SAIDA_SUBGRUPO, CD_CENTRO_CUSTO_SAIDA_SUBGRUPO, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_SAIDA, " &
                            "CD_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DT_EMISSAO, VL_PRODUTOS, VL_SERVICOS,CD_ITEM, VL_TOTAL, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO"
                        ' Service source: one row per service item with its VL_TOTAL, the note
                        ' total VL_PRODUTOS + VL_SERVICOS as VL_TOTAL_NF, and three candidate
                        ' centre/account pairs (subgroup, output and item level).
                        With Rst_Desdobramento
                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            SQL = String.Empty

                            If .RecordCount > 0 Then
                                Do Until .EOF
                                    ' A service row is written only when at least one of the three
                                    ' centre candidates is numeric. Otherwise it is skipped
                                    ' without using a counter number.
                                    If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Or IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO").Value) Or IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_SAIDA_SUBGRUPO").Value) Then
                                        ' Unlike the other blocks, server time is read once per
                                        ' written row here, so DT_ATUALIZACAO can differ between
                                        ' service rows.
                                        Dim Data_Atualizacao As String = Busca_DataHora_Servidor(4)

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento de Custo Automático - Serviços."
                                        Application.DoEvents()

                                        With Rst_SQL
                                            If .State = 1 Then .Close()

                                            SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"

                                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                            SQL = String.Empty

                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            ' Service and withheld rows are written with X_SERVICO
                                            ' 1, while product rows in every branch use 0.
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            'Deduz desconto?
                                            If CBool(X_Deduz_Desconto_Custo) Then
                                                ' Same discount switch as the product block:
                                                ' VL_LIQUIDO is the query's VL_TOTAL minus the item
                                                ' discount and the apportioned discount.
                                                .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_LIQUIDO").Value)
                                            Else
                                                .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value)
                                            End If

                                            ' This is the item's share of the note total: VL_TOTAL
                                            ' 300.00 over VL_TOTAL_NF 1200.00 gives 25.00. Unlike
                                            ' the product block, the percentage is computed here
                                            ' rather than read from the source query.
                                            .Fields("NR_PERCENTUAL").Value = CDbl(Format(CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value / Rst_Desdobramento.Fields("VL_TOTAL_NF").Value) * 100, "Standard"))

                                            ' Later assignments overwrite earlier ones, so the
                                            ' priority is the reverse of reading order:
                                            ' CD_CENTRO_CUSTO beats CD_CENTRO_CUSTO_SAIDA, which
                                            ' beats the subgroup value. For example, subgroup 10,
                                            ' output 20 and an empty item centre give 20.
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_SAIDA_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_SAIDA_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_SAIDA").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO").Value
                                            End If

                                            ' The account uses the same overwrite order: item,
                                            ' then output, then subgroup. If none of them is
                                            ' numeric, the field is never assigned and keeps the
                                            ' row default instead of an explicit NULL.
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA_SUBGRUPO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            ' The counter rises after this insert and the cursor
                                            ' advances whether or not a row was written.
                                            .Update(Missing.Value, Missing.Value)
                                        End With

                                        Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                    End If
                                    Rst_Desdobramento.MoveNext()
                                Loop
                            End If

                            If .State = 1 Then .Close()
                        End With

                        ' Desdobramento Serviço - Retido
                        SQL = "SELECT CD_ITEM, CD_CONTA_GERENCIAL_PIS_RETIDO, CD_CONTA_GERENCIAL_COFINS_RETIDO, CD_CONTA_GERENCIAL_IRRF_RETIDO, " &
                              "CD_CONTA_GERENCIAL_INSS_RETIDO, CD_CONTA_GERENCIAL_CSLL_RETIDO, CD_CONTA_GERENCIAL_ISS_RETIDO, CD_CENTRO_CUSTO_PIS_RETIDO, " &
                              "CD_CENTRO_CUSTO_COFINS_RETIDO, CD_CENTRO_CUSTO_IRRF_RETIDO, CD_CENTRO_CUSTO_INSS_RETIDO, CD_CENTRO_CUSTO_CSLL_RETIDO, " &
                              "CD_CENTRO_CUSTO_ISS_RETIDO, CD_CONTA_GERENCIAL_PIS_RETIDO_SUBGRUPO, CD_CONTA_GERENCIAL_COFINS_RETIDO_SUBGRUPO, " &
                              "CD_CONTA_GERENCIAL_IRRF_RETIDO_SUBGRUPO, CD_CONTA_GERENCIAL_INSS_RETIDO_SUBGRUPO, CD_CONTA_GERENCIAL_CSLL_RETIDO_SUBGRUPO, " &
                              "CD_CONTA_GERENCIAL_ISS_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_PIS_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_COFINS_RETIDO_SUBGRUPO, " &
                              "CD_CENTRO_CUSTO_IRRF_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_INSS_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_CSLL_RETIDO_SUBGRUPO, " &
                              "CD_CENTRO_CUSTO_ISS_RETIDO_SUBGRUPO, DT_EMISSAO, SUM(VL_ISS_RETIDO) AS VL_ISS_RETIDO, SUM(VL_INSS_RETIDO) AS VL_INSS_RETIDO, " &
                              "SUM(VL_CSLL_RETIDO) AS VL_CSLL_RETIDO, SUM(VL_PIS_RETIDO) AS VL_PIS_RETIDO, SUM(VL_COFINS_RETIDO) AS VL_COFINS_RETIDO, " &
                              "SUM(VL_IRRF_RETIDO) AS VL_IRRF_RETIDO, (VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) AS VL_LIQUIDO" &
                              " FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & Cod_Lancamento &
                              " GROUP BY CD_CONTA_GERENCIAL_PIS_RETIDO, CD_CONTA_GERENCIAL_COFINS_RETIDO, CD_CONTA_GERENCIAL_IRRF_RETIDO, " &
                              "CD_CONTA_GERENCIAL_INSS_RETIDO, CD_CONTA_GERENCIAL_CSLL_RETIDO, CD_CONTA_GERENCIAL_ISS_RETIDO, CD_CENTRO_CUSTO_PIS_RETIDO, " &
                              "CD_CENTRO_CUSTO_COFINS_RETIDO, CD_CENTRO_CUSTO_IRRF_RETIDO, CD_CENTRO_CUSTO_INSS_RETIDO, CD_CENTRO_CUSTO_CSLL_RETIDO, " &
                              "CD_CENTRO_CUSTO_ISS_RETIDO, CD_CONTA_GERENCIAL_PIS_RETIDO_SUBGRUPO, CD_CONTA_GERENCIAL_COFINS_RETIDO_SUBGRUPO, " &
                              "CD_CONTA_GERENCIAL_IRRF_RETIDO_SUBGRUPO, CD_CONTA_GERENCIAL_INSS_RETIDO_SUBGRUPO, CD_CONTA_GERENCIAL_CSLL_RETIDO_SUBGRUPO, " &
                              "CD_CONTA_GERENCIAL_ISS_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_PIS_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_COFINS_RETIDO_SUBGRUPO, " &
                              "CD_CENTRO_CUSTO_IRRF_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_INSS_RETIDO_SUBGRUPO, CD_CENTRO_CUSTO_CSLL_RETIDO_SUBGRUPO, " &
                              "CD_CENTRO_CUSTO_ISS_RETIDO_SUBGRUPO, DT_EMISSAO, VL_ISS_RETIDO, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, " &
                              "VL_IRRF_RETIDO,CD_ITEM, VL_TOTAL, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO"
                        ' Withheld-tax source: per service item, the six withheld amounts (PIS,
                        ' COFINS, IRRF, INSS, CSLL and ISS) are summed, each with its own centre
                        ' and account codes in a direct and a subgroup variant.
                        With Rst_Desdobramento
                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            SQL = String.Empty

                            If .RecordCount > 0 Then
                                ' One timestamp is shared by every tax row this block writes.
                                Dim Data_Atualizacao As String = Busca_DataHora_Servidor(4)

                                Do Until .EOF

                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento de Custo Automático - Serviços."
                                    Application.DoEvents()

                                    With Rst_SQL
                                        ' Rst_SQL is reopened once per source row, and the up to
                                        ' six AddNew/Update pairs below for that row all go
                                        ' through this single open recordset.
                                        If .State = 1 Then .Close()

                                        SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"

                                        .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                        SQL = String.Empty

                                        ' Desdobramento PIS Retido
                                        If CDbl(Rst_Desdobramento.Fields("VL_PIS_RETIDO").Value) > 0 AndAlso (IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value) Or
                                                                                                              IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_PIS_RETIDO_SUBGRUPO").Value)) Then

                                            ' PIS gets a row only when its amount is above zero
                                            ' and a direct or subgroup centre is numeric. The
                                            ' direct centre and account overwrite the subgroup
                                            ' ones. The amount is stored as a negative value at
                                            ' 100 percent, so 15.00 withheld becomes -15.00.
                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_PIS_RETIDO").Value) * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_PIS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_PIS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)

                                            ' The counter rises inside the condition, so skipped
                                            ' taxes use no number. For example, with PIS and ISS
                                            ' withheld on one item and the counter at 9, they get
                                            ' 9 and 10.
                                            Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                        End If

                                        ' Desdobramento COFINS Retido
                                        If CDbl(Rst_Desdobramento.Fields("VL_COFINS_RETIDO").Value) > 0 AndAlso (IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value) Or
                                                                                                                 IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO_SUBGRUPO").Value)) Then

                                            ' COFINS follows the PIS pattern with its own amount,
                                            ' centres and accounts; a zero amount or no numeric
                                            ' centre writes nothing.
                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_COFINS_RETIDO").Value) * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)

                                            Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                        End If

                                        ' Desdobramento IRRF Retido
                                        If CDbl(Rst_Desdobramento.Fields("VL_IRRF_RETIDO").Value) > 0 AndAlso (IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value) Or
                                                                                                              IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO_SUBGRUPO").Value)) Then

                                            ' IRRF follows the same pattern: a positive amount
                                            ' plus a numeric direct or subgroup centre gives one
                                            ' negative row, with the direct codes taking priority.
                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_IRRF_RETIDO").Value) * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)

                                            Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                        End If

                                        ' Desdobramento INSS Retido
                                        If CDbl(Rst_Desdobramento.Fields("VL_INSS_RETIDO").Value) > 0 AndAlso (IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value) Or
                                                                                                               IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_INSS_RETIDO_SUBGRUPO").Value)) Then

                                            ' INSS uses the same test and overwrite order, and is
                                            ' stored as a negative amount at 100 percent.
                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_INSS_RETIDO").Value) * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_INSS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_INSS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)

                                            Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                        End If

                                        ' Desdobramento CSLL Retido
                                        If CDbl(Rst_Desdobramento.Fields("VL_CSLL_RETIDO").Value) > 0 AndAlso (IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value) Or
                                                                                                               IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO_SUBGRUPO").Value)) Then

                                            ' CSLL uses the same test and overwrite order, and is
                                            ' stored as a negative amount at 100 percent.
                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_CSLL_RETIDO").Value) * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)

                                            Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                        End If

                                        ' Desdobramento ISS Retido
                                        If CDbl(Rst_Desdobramento.Fields("VL_ISS_RETIDO").Value) > 0 AndAlso (IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value) Or
                                                                                                              IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_ISS_RETIDO_SUBGRUPO").Value)) Then

                                            ' ISS is the last of the six taxes. After it the
                                            ' source cursor advances, and the block ends without
                                            ' closing Rst_Desdobramento; the cleanup after the
                                            ' Select closes it.
                                            .AddNew(Missing.Value, Missing.Value)

                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            .Fields("CD_FILIAL").Value = Codigo_Filial
                                            .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                            .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                            .Fields("X_SERVICO").Value = 1
                                            .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                            .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                            .Fields("CD_ORIGEM").Value = 2 'Nota de Faturamento
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Notas_Faturamento"

                                            .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_ISS_RETIDO").Value) * (-1)
                                            .Fields("NR_PERCENTUAL").Value = 100

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_ISS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_ISS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value) Then
                                                .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value
                                            End If

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO_SUBGRUPO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO_SUBGRUPO").Value
                                            End If
                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                            .Update(Missing.Value, Missing.Value)

                                            Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                        End If
                                    End With

                                    Rst_Desdobramento.MoveNext()
                                Loop

                            End If
                        End With

                    ' GERA DESDOBRAMENTO DE CUSTOS - NOTA EMITIDA
                    Case 1

                        ' Issued notes use CD_ORIGEM 7 both for the counter seed and for the rows
                        ' written.
                        Item_Custo_Desdobrado = Busca_MaxItem("CD_ITEM", "DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 7")

                        ' Desdobramento Produtos

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Dados para Desdobramento Automático."
                        Application.DoEvents()

                        ' These are per-row working values for the issued note. The product centre
                        ' and account are reset at the top of each pass so nothing carries over
                        ' from the previous item.
                        Dim Nota_Emitida_Entidade As Integer, Nota_Emitida_Tipo_Devolucao As ETipoDevolucao,
                            Cd_Centro_Custo_Entidade As Integer, Cd_Conta_Gerencial_Compras_Entidade As Integer, Cd_Centro_Custo_Produto As Integer,
                            Cd_Conta_Gerencial_Produto As Integer

                        With Rst_Desdobramento
                            .ActiveConnection = CnBanco
                            .CursorLocation = 3 'CursorLocationEnum.adUseClient 

                            ' Item query for the issued note, keyed by CD_NOTA, carrying both the
                            ' sales-side and purchase-side centre and account columns so the loop
                            ' can choose by operation and return type. VL_TOTAL_NF is the note's
                            ' products plus services.
                            SQL = "SELECT CD_ITEM, CD_OPERACAO, CD_TIPO_DEVOLUCAO, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_VENDA, " &
                                  "CD_CENTRO_CUSTO_VENDA_DEVOLUCAO, CD_CONTA_GERENCIAL_ENTRADA, CD_CENTRO_CUSTO_COMPRA, " &
                                  "CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO, DT_EMISSAO, (VL_PRODUTOS + VL_SERVICOS) AS VL_TOTAL_NF, SUM(VL_TOTAL) AS VL_TOTAL " &
                                  "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                                  "WHERE CD_NOTA = " & Cod_Lancamento & " GROUP BY CD_OPERACAO, CD_TIPO_DEVOLUCAO, CD_CONTA_GERENCIAL_SAIDA, " &
                                  "CD_CENTRO_CUSTO_VENDA, CD_CENTRO_CUSTO_VENDA_DEVOLUCAO, CD_CONTA_GERENCIAL_ENTRADA, " &
                                  "CD_CENTRO_CUSTO_COMPRA, CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO, DT_EMISSAO, VL_PRODUTOS, VL_SERVICOS , CD_ITEM"
                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            SQL = String.Empty

                            If .RecordCount > 0 Then

                                Dim Data_Atualizacao As String = Busca_DataHora_Servidor(4)
                                ' This is read from the first row before the loop, so that row's
                                ' return type governs every item of the note.
                                Nota_Emitida_Tipo_Devolucao = CType(ExtensoesConversao.ToInt(.Fields("CD_TIPO_DEVOLUCAO").Value), ETipoDevolucao)
                                ' The note's entity, its own centre and its purchase account are
                                ' looked up through the repository. Positive centre and account
                                ' values later replace the item's values on CD_OPERACAO 1 rows.
                                Nota_Emitida_Entidade = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_ENTIDADE FROM SEL_NOTAS_EMITIDAS WHERE CD_NOTA = {Cod_Lancamento}")
                                Cd_Centro_Custo_Entidade = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_CENTRO_CUSTO FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {Nota_Emitida_Entidade}")
                                Cd_Conta_Gerencial_Compras_Entidade = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_CONTA_GERENCIAL_COMPRAS FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {Nota_Emitida_Entidade}")

                                Do Until .EOF
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento de Custo Automático."
                                    Application.DoEvents()

                                    Cd_Centro_Custo_Produto = 0
                                    Cd_Conta_Gerencial_Produto = 0

                                    ' CD_OPERACAO 1 rows take the entry account. For the five
                                    ' sale-return types they also take the sale-return centre;
                                    ' otherwise, or when that centre is not positive, the purchase
                                    ' centre. Positive entity values then replace both.
                                    If Rst_Desdobramento.Fields("CD_OPERACAO").Value = 1 Then
                                        Cd_Conta_Gerencial_Produto = ExtensoesConversao.ToInt(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ENTRADA").Value)

                                        If {ETipoDevolucao.TotalVenda, ETipoDevolucao.ParcialVenda, ETipoDevolucao.CupomFiscal, ETipoDevolucao.TotalVendaOutrasNotas,
                                            ETipoDevolucao.ParcialVendaOutrasNotas}.Contains(Nota_Emitida_Tipo_Devolucao) Then
                                            Cd_Centro_Custo_Produto = ExtensoesConversao.ToInt(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_VENDA_DEVOLUCAO").Value)
                                        End If

                                        If Cd_Centro_Custo_Produto <= 0 Then Cd_Centro_Custo_Produto = ExtensoesConversao.ToInt(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COMPRA").Value)

                                        If Cd_Centro_Custo_Entidade > 0 Then Cd_Centro_Custo_Produto = Cd_Centro_Custo_Entidade

                                        If Cd_Conta_Gerencial_Compras_Entidade > 0 Then Cd_Conta_Gerencial_Produto = Cd_Conta_Gerencial_Compras_Entidade
                                    Else
                                        ' Other operations take the output account. For total or
                                        ' partial purchase returns they take the purchase-return
                                        ' centre, falling back to the sales centre when that is
                                        ' not positive. The entity's values are not applied on
                                        ' this side.
                                        Cd_Conta_Gerencial_Produto = ExtensoesConversao.ToInt(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_SAIDA").Value)

                                        If {ETipoDevolucao.TotalCompra, ETipoDevolucao.ParcialCompra}.Contains(Nota_Emitida_Tipo_Devolucao) Then
                                            Cd_Centro_Custo_Produto = ExtensoesConversao.ToInt(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO").Value)
                                        End If

                                        If Cd_Centro_Custo_Produto <= 0 Then Cd_Centro_Custo_Produto = ExtensoesConversao.ToInt(Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_VENDA").Value)
                                    End If

                                    ' A positive cdCentroCusto argument overrides every centre
                                    ' chosen above, on both operation sides.
                                    If cdCentroCusto > 0 Then Cd_Centro_Custo_Produto = cdCentroCusto

                                    ' Items left without a positive centre are skipped. MoveNext
                                    ' must come before Continue Do, or the loop would revisit the
                                    ' same row forever. Skipped items use no counter number.
                                    If Cd_Centro_Custo_Produto <= 0 Then
                                        Rst_Desdobramento.MoveNext()
                                        Continue Do
                                    End If

                                    With Rst_SQL
                                        If .State = 1 Then .Close()

                                        SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"

                                        .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                        SQL = String.Empty


                                        .AddNew(Missing.Value, Missing.Value)

                                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                        .Fields("CD_FILIAL").Value = Codigo_Filial
                                        .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                        .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                        .Fields("X_SERVICO").Value = 0
                                        .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_EMISSAO").Value
                                        .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_EMISSAO").Value), "MM/yyyy")
                                        .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                        .Fields("CD_ORIGEM").Value = 7 'Nota de Saida Emitida
                                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                        .Fields("DS_NOME_FORMULARIO").Value = "frm_Outras_Notas"

                                        ' The gross VL_TOTAL is stored, with no discount switch
                                        ' here. The percentage is the item's share of VL_PRODUTOS
                                        ' + VL_SERVICOS; for example, 450.00 of 1800.00 gives
                                        ' 25.00.
                                        .Fields("VL_CUSTO").Value = CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value)
                                        .Fields("NR_PERCENTUAL").Value = CDbl(Format(CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value / Rst_Desdobramento.Fields("VL_TOTAL_NF").Value) * 100, "Standard"))
                                        .Fields("CD_CENTRO_CUSTO").Value = Cd_Centro_Custo_Produto

                                        If cdContaGerencial > 0 Then
                                            .Fields("CD_CONTA_GERENCIAL").Value = cdContaGerencial
                                        Else
                                            ' Without the argument, a positive product account is
                                            ' used, otherwise NULL. VB's If operator yields an
                                            ' Object here, so both the integer and DBNull fit the
                                            ' field.
                                            .Fields("CD_CONTA_GERENCIAL").Value = If(Cd_Conta_Gerencial_Produto > 0, Cd_Conta_Gerencial_Produto, DBNull.Value)
                                        End If

                                        If codigoObra > 0 Then Rst_SQL.Fields("CD_OBRA").Value = codigoObra

                                        .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                        .Update(Missing.Value, Missing.Value)
                                    End With

                                    ' The counter and cursor advance together only for rows that
                                    ' reached the insert; skipped rows left through the Continue
                                    ' Do above.
                                    Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                    Rst_Desdobramento.MoveNext()
                                Loop
                            End If
                        End With

                    ' GERA DESDOBRAMENTO DE CUSTOS - NOTA DE ENTRADA
                    Case 2

                        ' Entry notes use CD_ORIGEM 1 for the seed and for the rows written.
                        Item_Custo_Desdobrado = Busca_MaxItem("CD_ITEM",
                                                              "DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 1")

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Dados para Desdobramento Automático."
                        Application.DoEvents()

                        ' The purchase service is built with a database context resolved from the
                        ' IoC kernel. It is used below to look up the withheld items of this
                        ' entry.
                        Dim st = New Mivorio.Empresarial.Repositorio.Compras.BuscarComprasServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

                        With Rst_Desdobramento
                            .ActiveConnection = CnBanco
                            .CursorLocation = 3 'CursorLocationEnum.adUseClient 

                            ' With a cdCentroCusto argument, the whole entry is booked as a single
                            ' row at 100 percent from the note header. Otherwise, item rows with a
                            ' non-null purchase centre are used, each carrying its own taxes,
                            ' freight and discounts.
                            Dim blnPercentualTotal As Boolean = False
                            If cdCentroCusto > 0 Then
                                ' The header query returns only DT_ENTRADA and VL_TOTAL, so later
                                ' steps that would read CD_ITEM or VL_TOTAL_NF are guarded by
                                ' blnPercentualTotal.
                                SQL = $"SELECT DT_ENTRADA, VL_TOTAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {Cod_Lancamento}"
                                blnPercentualTotal = True
                            Else
                                ' Item query: VL_TOTAL_NF is VL_PRODUTOS only, ISNULL turns
                                ' missing charges into 0, and VL_DESCONTO adds the note and item
                                ' discounts, so the sum further down needs no null checks.
                                SQL = $"SELECT CD_ITEM, CD_CONTA_GERENCIAL_ENTRADA, CD_CENTRO_CUSTO_COMPRA, " &
                                      $"DT_ENTRADA, (VL_PRODUTOS) AS VL_TOTAL_NF, SUM(VL_TOTAL) AS VL_TOTAL, " &
                                      "ISNULL(VL_IPI, 0) AS VL_IPI, ISNULL(VL_ICMS_SUBST, 0) AS VL_ICMS_SUBST, ISNULL(VL_ICMS_MONO, 0) AS VL_ICMS_MONO, " &
                                      "ISNULL(VL_FCP_ST, 0) AS VL_FCP_ST, ISNULL(VL_FRETENF, 0) AS VL_FRETENF, ISNULL(VL_SEGURO, 0) AS VL_SEGURO, ISNULL(VL_OUTROS, 0) AS VL_OUTROS, " &
                                      "(ISNULL(VL_DESCONTO, 0) + ISNULL(VL_DESCONTO_ITEM, 0)) AS VL_DESCONTO " &
                                      $"FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {Cod_Lancamento} And CD_CENTRO_CUSTO_COMPRA Is Not NULL" &
                                      " GROUP BY CD_CONTA_GERENCIAL_ENTRADA, CD_CENTRO_CUSTO_COMPRA, " &
                                      "DT_ENTRADA, VL_PRODUTOS, VL_IPI, VL_ICMS_SUBST, VL_ICMS_MONO, VL_FCP_ST, CD_ITEM, VL_FRETENF, VL_SEGURO, VL_OUTROS, VL_DESCONTO, VL_DESCONTO_ITEM"
                            End If

                            ' The withheld items are fetched once before the loop. A non-empty
                            ' list switches every row of this entry to the plain VL_TOTAL value
                            ' below.
                            Dim notasCompraItensRetido = st.ObterNotaCompraItensRetidos(CInt(Cod_Lancamento))

                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            SQL = String.Empty

                            If .RecordCount > 0 Then
                                ' One timestamp is shared by every entry row.
                                Dim Data_Atualizacao As String = Busca_DataHora_Servidor(4)

                                Do Until .EOF
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento de Custo Automático."
                                    Application.DoEvents()

                                    With Rst_SQL
                                        If .State = 1 Then .Close()

                                        SQL = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"

                                        .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                        SQL = String.Empty

                                        .AddNew(Missing.Value, Missing.Value)

                                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                        .Fields("CD_FILIAL").Value = Codigo_Filial
                                        .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                        ' Header mode has no CD_ITEM column, so CD_ITEM_NF is left
                                        ' unset there.
                                        If Not blnPercentualTotal Then .Fields("CD_ITEM_NF").Value = Rst_Desdobramento.Fields("CD_ITEM").Value
                                        .Fields("X_SERVICO").Value = 0
                                        .Fields("DT_LANCAMENTO").Value = Rst_Desdobramento.Fields("DT_ENTRADA").Value
                                        .Fields("DT_COMPETENCIA").Value = Format(CDate(Rst_Desdobramento.Fields("DT_ENTRADA").Value), "MM/yyyy")
                                        .Fields("CD_ITEM").Value = Item_Custo_Desdobrado
                                        .Fields("CD_ORIGEM").Value = 1 'Nota de Entrada
                                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                        .Fields("DS_NOME_FORMULARIO").Value = "frm_NotaFiscal_Entrada"

                                        ' VB's If evaluates only the chosen branch, so header mode
                                        ' never reads the absent VL_TOTAL_NF. In item mode, 250.00
                                        ' of 1000.00 gives 25, stored without the two-decimal
                                        ' formatting used in the other branches.
                                        .Fields("NR_PERCENTUAL").Value = If(blnPercentualTotal, 100, CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value / Rst_Desdobramento.Fields("VL_TOTAL_NF").Value) * 100)

                                        Dim ValorGerencial As Double = 0

                                        If notasCompraItensRetido.Count > 0 Then
                                            ' With retained items the value is just VL_TOTAL.
                                            ' For example 250.00 gives 250.00, with IPI, ICMS ST,
                                            ' freight, insurance, others and discounts left out.
                                            ValorGerencial =
                                                CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value)
                                        ElseIf blnPercentualTotal Then
                                            ' Header mode without withheld items: the expression
                                            ' reduces to VL_TOTAL itself, for example 800.00 ×
                                            ' (800 / 800 × 100) / 100 = 800.00.
                                            ValorGerencial =
                                                (Rst_Desdobramento.Fields("VL_TOTAL").Value * (CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value / Rst_Desdobramento.Fields("VL_TOTAL").Value) * 100) / 100)
                                        Else
                                            ' Item mode without withheld items: the item total
                                            ' plus IPI, ICMS ST, ICMS mono, FCP ST, freight,
                                            ' insurance and others, minus discounts, rounded to
                                            ' two places with Math.Round's default to-even rule.
                                            ' Example: 1000 + 50 + 30 + 0 + 0 + 20 + 0 + 0 − 10 =
                                            ' 1090.00.
                                            ValorGerencial = Math.Round(CDbl(Rst_Desdobramento.Fields("VL_TOTAL").Value) +
                                        CDbl(Rst_Desdobramento.Fields("VL_IPI").Value) + CDbl(Rst_Desdobramento.Fields("VL_ICMS_SUBST").Value) + CDbl(Rst_Desdobramento.Fields("VL_ICMS_MONO").Value) +
                                        CDbl(Rst_Desdobramento.Fields("VL_FCP_ST").Value) + CDbl(Rst_Desdobramento.Fields("VL_FRETENF").Value) + CDbl(Rst_Desdobramento.Fields("VL_SEGURO").Value) +
                                        CDbl(Rst_Desdobramento.Fields("VL_OUTROS").Value) - CDbl(Rst_Desdobramento.Fields("VL_DESCONTO").Value), 2)
                                        End If

                                        .Fields("VL_CUSTO").Value = ValorGerencial

                                        ' Header mode uses the argument centre and sets the
                                        ' account and obra only when their arguments are positive,
                                        ' otherwise leaving them at the row defaults.
                                        If blnPercentualTotal Then
                                            .Fields("CD_CENTRO_CUSTO").Value = cdCentroCusto

                                            If cdContaGerencial > 0 Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = cdContaGerencial
                                            End If

                                            If codigoObra > 0 Then
                                                .Fields("CD_OBRA").Value = codigoObra
                                            End If
                                        Else
                                            ' Item mode takes the item's purchase centre, which
                                            ' the query filter keeps non-null, and its entry
                                            ' account when numeric, else NULL. cdContaGerencial
                                            ' and codigoObra are not applied in this mode.
                                            .Fields("CD_CENTRO_CUSTO").Value = Rst_Desdobramento.Fields("CD_CENTRO_CUSTO_COMPRA").Value

                                            If IsNumeric(Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ENTRADA").Value) Then
                                                .Fields("CD_CONTA_GERENCIAL").Value = Rst_Desdobramento.Fields("CD_CONTA_GERENCIAL_ENTRADA").Value
                                            Else
                                                .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                                            End If
                                        End If

                                        .Fields("DT_ATUALIZACAO").Value = Data_Atualizacao

                                        .Update(Missing.Value, Missing.Value)
                                    End With

                                    ' In header mode the source has a single row, so this is
                                    ' normally the only increment of the branch.
                                    Item_Custo_Desdobrado = Item_Custo_Desdobrado + 1
                                    Rst_Desdobramento.MoveNext()
                                Loop
                            End If
                        End With

                End Select

            End If

            ' This is the normal cleanup for every branch. Case 0's withheld block and cases 1 and
            ' 2 leave Rst_Desdobramento open, so it is closed here.
            If Rst_Desdobramento.State = 1 Then Rst_Desdobramento.Close()
            Rst_Desdobramento = Nothing

            If Rst_SQL.State = 1 Then Rst_SQL.Close()
            Rst_SQL = Nothing

            ' The label is reset only on the success path; the early exit for a non-numeric key
            ' and the Catch path leave it as it was.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' On error, a pending AddNew is cancelled first so no half-filled row stays in edit
            ' mode. Rows already saved by earlier Update calls remain in the table, since no
            ' transaction is opened in this method.
            If Rst_SQL IsNot Nothing AndAlso Rst_SQL.State = 1 AndAlso Rst_SQL.EditMode <> EditModeEnum.adEditNone Then Rst_SQL.CancelUpdate()
            Fechar_Recordset(Rst_SQL)
            Fechar_Recordset(Rst_Desdobramento)
            ' The message carries the method name so the report shows its origin. The sub then
            ' returns normally instead of rethrowing, so callers are not told about the failure
            ' through an exception.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

End Module
