' Applies one value or adjustment, typed in txt_Para, to the column picked in cmb_Campos for every
' product the current user marked in DBO.TMP_MATERIAIS_MANUTENCAO with X_ATUALIZAR = 1.
' Update_Material maps the picked label to a TBL_MATERIAIS column and asks INFORMATION_SCHEMA for
' that column's data type. It then branches first on the type and then on the label to build one
' UPDATE per product through CnBanco, reading the column before and after each write. Each
' product's before/after pair becomes a TBL_LOG row on ConexaoBd.CnBanco_Log, and sale-price
' changes also pass through Grava_Historico_Alteracao_Valor_Venda_Material. The method depends on
' shared state (CnBanco, Codigo_Usuario, Codigo_Empresa, X_Motivo_Todos and the form's controls)
' and ends by rerunning the search so the grid shows the new values.
Imports System.Data.SqlClient
Imports ADODB

Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Materiais.Enumeradores

Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a fixed order: load the staged rows, map the label to a column, confirm
    ''' with the user, resolve the column type, then loop once per product (read before, UPDATE,
    ''' read after, log), and finally refresh the grid. An Exit Sub inside the loop leaves products
    ''' already processed with their changes, because nothing in this method rolls them back. The
    ''' Finally block closes the recordset on every exit path, but only the normal path reaches the
    ''' grid refresh.
    ''' </summary>
    Private Sub Update_Material()
        ' Declared before the Try so the Finally block can still reach it. Branches that close it
        ' early also set it to Nothing, and that makes the Finally check skip a second Close.
        Dim xRecordSet As New ADODB.Recordset
        Try
            ' Setting the status text and then calling DoEvents lets the status bar repaint before
            ' the blocking database work starts. The same pair comes before each slow step below,
            ' because the UI thread is busy for the whole run.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
            System.Windows.Forms.Application.DoEvents()

            Dim SQL As String
            ' The four before/after strings start at "0" and are declared outside the loop. A
            ' branch that does not reassign them hands the previous product's values, or the
            ' initial "0", to the log insert at the end of the iteration.
            Dim X_Retorno_Antes As String = "0"
            Dim X_Retorno_Depois As String = "0"
            ' Only the "% LUCRO / VALOR" and "% VALOR / LUCRO" branches fill this pair. In those
            ' branches X_Campo is NR_LUCRO_ESTIMADO, so despite the name the pair holds that
            ' column's before and after values, which go into a second TBL_LOG row.
            Dim X_Retorno_Depois_CustoGerencial As String = "0"
            Dim X_Retorno_Antes_CustoGerencial As String = "0"
            ' A single X_Motivo is passed to every Informar_Motivo call in the loop, so the same
            ' variable serves all products in one run.
            Dim X_Motivo As String = String.Empty

            ' Reset at the start of every run, before any Informar_Motivo call in the loop, so
            ' nothing from an earlier run carries into this one.
            X_Motivo_Todos = False

            With xRecordSet
                ' CursorLocation 3 is adUseClient. A client-side cursor makes RecordCount return
                ' the real row count, and that count is used by the empty check, the confirmation
                ' prompt and every Informar_Motivo call.
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' Filtering on CD_USUARIO keeps each user's staging rows apart, and X_ATUALIZAR = 1
            ' limits the set to the rows marked for update. Every CD_MATERIAL in this result
            ' becomes the target of one loop iteration.
            SQL = "SELECT * FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE X_ATUALIZAR = 1 AND CD_USUARIO = " & Codigo_Usuario
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, xRecordSet, SQL)

            SQL = String.Empty

            ' When nothing is staged, the whole block is skipped with no message. The method then
            ' goes straight to closing the recordset and refreshing the search.
            If xRecordSet.RecordCount > 0 Then

                ' X_Campo starts as the label text itself. Labels the Select does not list, such
                ' as "SIT. TRIBUTÁRIA H020", "DETALHAMENTO CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS" or
                ' "Nenhum", keep that text as X_Campo, and later checks compare X_Campo against
                ' those literal labels.
                Dim X_Campo As String = Me.cmb_Campos.Text
                ' Several labels share one column: three labels map to VL_VENDA, four to
                ' NR_LUCRO_ESTIMADO, and two each to CD_CME_DUF and CD_CME_FUF. This mapping only
                ' picks the target column. A later Select on the same label decides the
                ' arithmetic: replace the value, add an amount, or raise it by a percentage.
                Select Case cmb_Campos.Text
                    Case "NCM"
                        X_Campo = "CD_NCM"
                    Case "CLASSIFICACAO"
                        X_Campo = "CD_CLASSIFICACAO"
                    Case "ORIGEM"
                        X_Campo = "CD_ORIGEM"
                    Case "GÊNERO"
                        X_Campo = "CD_GENERO"
                    Case "MARCA"
                        X_Campo = "CD_MARCA"
                    Case "ATIVO [ S / N]"
                        X_Campo = "X_ATIVO"
                    Case "OBSERVAÇÕES"
                        X_Campo = "DS_OBS"
                    Case "SITUAÇÃO TRIBUTÁRIA PDV"
                        X_Campo = "NR_SITTRIBUTARIA_ECF"
                    Case "ALÍQUOTA ICMS"
                        X_Campo = "AL_ICMS_DENTRO_UF"
                    Case "MARGEM ST - MVA"
                        X_Campo = "NR_MARGEM_SITUACAO_TRIBUTARIA"
                    Case "VALOR DE VENDA EM %"
                        X_Campo = "VL_VENDA"
                    Case "VALOR DE VENDA EM R$"
                        X_Campo = "VL_VENDA"
                    Case "REAJUSTAR VALOR R$"
                        X_Campo = "VL_VENDA"
                    Case "VALOR CUSTO FINAL EM %"
                        X_Campo = "VL_CUSTO_FINAL"
                    Case "VALOR CUSTO FINAL EM R$"
                        X_Campo = "VL_CUSTO_FINAL"
                    Case "SUBGRUPO"
                        X_Campo = "CD_SUBGRUPO"
                    Case "UNIDADE"
                        X_Campo = "CD_UNIDADE"
                    Case "VALOR DE VENDA DOIS EM %"
                        X_Campo = "VL_VENDA_DOIS"
                    Case "VALOR DE VENDA DOIS EM R$"
                        X_Campo = "VL_VENDA_DOIS"
                    Case "VALOR MINIMO DE VENDA EM %"
                        X_Campo = "VL_MINIMO_VENDA"
                    Case "VALOR MINIMO DE VENDA EM R$"
                        X_Campo = "VL_MINIMO_VENDA"
                    Case "VALOR DO CUSTO GERENCIAL"
                        X_Campo = "VL_CUSTO_GERENCIAL"
                    Case "% CUSTO ALOCADO MARKUP"
                        X_Campo = "PR_CUSTO_ALOCADO_MARKUP"
                    Case "% DESPESA ALOCADA MARKUP"
                        X_Campo = "PR_DESPESA_ALOCADA_MARKUP"
                    Case "NATUREZA ESTOQUE FORA UF"
                        X_Campo = "CD_CME_FUF"
                    Case "NATUREZA ESTOQUE DENTRO UF"
                        X_Campo = "CD_CME_DUF"
                    Case "OBSERVAÇÕES NOTA FISCAL"
                        X_Campo = "DS_OBSNF"
                    Case "ALÍQUOTA IPI"
                        X_Campo = "AL_IPI"
                    Case "% LUCRO ESTIMADO"
                        X_Campo = "NR_LUCRO_ESTIMADO"
                    Case "% LUCRO MÍNIMO ESTIMADO"
                        X_Campo = "NR_LUCRO_MINIMO_ESTIMADO"
                    Case "VALOR LUCRO MÍNIMO ESTIMADO"
                        X_Campo = "NR_LUCRO_MINIMO_ESTIMADO"
                    ' No assignment here, so X_Campo keeps the label text. This label is not a
                    ' single column: the type lookup is bypassed and the loop writes VL_VENDA,
                    ' VL_VENDA_DOIS and VL_CUSTO_GERENCIAL explicitly.
                    Case "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]"

                    Case "% RED. ICMS"
                        X_Campo = "NR_PERCENTUAL_RED_ICMS"
                    Case "% COMISSÃO PRODUTO"
                        X_Campo = "NR_PERCENTUAL_COMISSAO"
                    Case "TIPO ITEM"
                        X_Campo = "CD_TIPO_ITEM"
                    Case "ALÍQUOTA PIS DACON - ENTRADA"
                        X_Campo = "AL_PIS_DACON_ENTRADA"
                    Case "ALÍQUOTA COFINS DACON - ENTRADA"
                        X_Campo = "AL_COFINS_DACON_ENTRADA"
                    Case "ALÍQUOTA PIS DACON - SAÍDA"
                        X_Campo = "AL_PIS_DACON"
                    Case "ALÍQUOTA COFINS DACON - SAÍDA"
                        X_Campo = "AL_COFINS_DACON"
                    Case "GRADE TRIBUTÁRIA"
                        X_Campo = "CD_GRADE_TRIBUTARIA"
                    Case "REGRA CUSTO FINAL"
                        X_Campo = "DS_REGRA_CUSTO_FINAL"
                    Case "INTEGRAÇÃO PEDIDOS WEB [ S / N]"
                        X_Campo = "X_INTEGRACAO_PEDIDO_WEB"
                    ' Maps to the same column as "NATUREZA ESTOQUE DENTRO UF". The loop, however,
                    ' writes this label per company into TBL_MATERIAIS_CME_EMPRESA instead of
                    ' TBL_MATERIAIS, and the "FORA UF" pair below works the same way.
                    Case "NATUREZA DENTRO UF- EMPRESA"
                        X_Campo = "CD_CME_DUF"
                    Case "NATUREZA FORA UF- EMPRESA"
                        X_Campo = "CD_CME_FUF"
                    Case "% LUCRO / VALOR"
                        X_Campo = "NR_LUCRO_ESTIMADO"
                    Case "% VALOR / LUCRO"
                        X_Campo = "NR_LUCRO_ESTIMADO"
                    Case "% LUCRO ESTIMADO - INFORMADO"
                        X_Campo = "NR_LUCRO_ESTIMADO"
                    Case "% LUCRO MINIMO ESTIMADO - INFORMADO"
                        X_Campo = "NR_LUCRO_MINIMO_ESTIMADO"

                    Case "ISENTO PIS [ S / N]"
                        X_Campo = "X_ISENTO_PIS"

                    Case "ISENTO COFINS  [ S / N]"
                        X_Campo = "X_ISENTO_COFINS"
                    Case "PIS SAÍDAS NF VENDA"
                        X_Campo = "CD_SITTRIBUTARIA_PIS_MATERIAL"
                    Case "COFINS SAÍDAS NF VENDA"
                        X_Campo = "CD_SITTRIBUTARIA_COFINS_MATERIAL"
                    Case "CEST"
                        X_Campo = "CD_CEST"
                    Case "CONTA CONTÁBIL DESPESA EFD CONT."
                        X_Campo = "CD_PLANO_CONTA_DESPESA_EFD"
                    Case "CONTA CONTÁBIL RECEITA EFD CONT."
                        X_Campo = "CD_PLANO_CONTA_RECEITA_EFD"
                    Case "PESO BRUTO"
                        X_Campo = "NR_PESO_BRUTO"
                    Case "PESO BRUTO EM %"
                        X_Campo = "NR_PESO_BRUTO"
                    Case "PESO LÍQUIDO"
                        X_Campo = "NR_PESO_LIQUIDO"
                    Case "PESO LÍQUIDO EM %"
                        X_Campo = "NR_PESO_LIQUIDO"
                    Case "COMPRIMENTO"
                        X_Campo = "NR_COMPRIMENTO"
                    Case "COMPRIMENTO EM %"
                        X_Campo = "NR_COMPRIMENTO"
                    Case "ÍNDECE/PESO PARA CÁLCULO DE QUANTIDADE"
                        X_Campo = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
                    Case "ÍNDECE/PESO PARA CÁLCULO DE QUANTIDADE EM %"
                        X_Campo = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
                    Case "CONTA CONTÁBIL DÉBITO NF ENTRADA"
                        X_Campo = "CD_CONTA_CONTABIL_DESPESA"
                    Case "LOCALIZAÇÃO LIVRE ESTOQUE"
                        X_Campo = "DS_LOCALIZACAO_ESTOQUE"
                    Case "CÓDIGO LOCALIZAÇÃO DE ESTOQUE"
                        X_Campo = "CD_LOCALIZACAO_ESTOQUE_CADASTRO"
                    Case "ORIGEM MERCADORIA TALROLIX"
                        X_Campo = "NR_ORIGEM_MERCADORIA_TALROLIX"
                    Case "TIPO PRODUTO TALROLIX"
                        X_Campo = "NR_TIPO_PRODUTO_TALROLIX"
                    Case "% ALÍQUOTA IMPOSTO SELETIVO"
                        X_Campo = "NR_PERCENTUAL_IMPOSTO_SELETIVO"
                    Case "ESTOQUE MÍNIMO"
                        X_Campo = "NR_ESTOQUE_MINIMO"
                    Case "ESTOQUE MÁXIMO"
                        X_Campo = "NR_ESTOQUE_MAXIMO"
                    Case "UTILIZA TRIBUTAÇÃO IBS/CBS DO PRODUTO [S/N]"
                        X_Campo = "X_UTILIZA_TRIBUTACAO_IBS_CBS_PRODUTO"

                End Select

                ' "Nenhum" matches no Case, so it reaches this check unchanged. The method stops
                ' here before any confirmation or write, after closing the recordset itself.
                If X_Campo = "Nenhum" Then

                    MsgBox("Nenhum Campo a Atualizar.", MsgBoxStyle.Information, My.Application.Info.Title)

                    xRecordSet.Close()
                    xRecordSet = Nothing

                    dgv_Pesquisa.Focus()

                    Exit Sub
                End If

                ' The prompt shows how many staged rows will be touched. Answering No exits before
                ' anything is written, closing the recordset and returning focus to the grid.
                If MsgBox("CONFIRMA ATUALIZAR DADOS DOS PRODUTOS SELECIONADOS?" & vbNewLine &
                          "QUANTIDADE DE PRODUTOS A ATUALIZAR: " & xRecordSet.RecordCount, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then

                    xRecordSet.Close()
                    xRecordSet = Nothing

                    dgv_Pesquisa.Focus()


                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."
                System.Windows.Forms.Application.DoEvents()

                ' Rewinds to the first staged row so that both the status text and the loop begin
                ' with the first product.
                xRecordSet.MoveFirst()

                Dim X_Tipo_Dado As String = ""

                ' Labels in this list skip the schema lookup and get the type "personalizado".
                ' Inside the loop that type writes nothing, so for these labels each iteration
                ' only runs the logging steps; the actual work is left to
                ' IsAtualizacaoPersonalizadaProcessada before the loop.
                If New String() {
                        "DETALHAMENTO CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS"
                    }.Contains(cmb_Campos.Text) Then
                    X_Tipo_Dado = "personalizado"
                Else
                    ' The composite label names no real column, so a schema lookup for it would
                    ' find nothing; it is forced to "numeric" so the decimal/numeric branch
                    ' handles it.
                    If cmb_Campos.Text <> "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]" Then
                        ' DATA_TYPE from INFORMATION_SCHEMA.COLUMNS holds SQL Server type names
                        ' such as varchar, decimal, numeric, bit or int. Only varchar, decimal,
                        ' numeric, bit and "personalizado" have their own branch. Any other name,
                        ' for example int or nvarchar, falls to the final Case Else, which demands
                        ' numeric input except for the H020 label.
                        X_Tipo_Dado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE",
                                                        "INFORMATION_SCHEMA.COLUMNS",
                                                        "TABLE_NAME = 'TBL_MATERIAIS' AND COLUMN_NAME = '" & X_Campo & "'", "", "")
                    Else
                        X_Tipo_Dado = "numeric"
                    End If
                End If

                ' Called for every label, not only the "personalizado" ones. A False result ends
                ' the method before the loop without a message from this method, and the Finally
                ' block closes the recordset.
                If Not IsAtualizacaoPersonalizadaProcessada() Then Exit Sub
                ' Set once before the loop, so the status bar shows the first product's name for
                ' the whole run.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Produto " & xRecordSet.Fields("DS_MATERIAL").Value & "."
                System.Windows.Forms.Application.DoEvents()

                ' One pass per staged product. Every statement inside targets only the current
                ' row's CD_MATERIAL, and the loop ends when MoveNext passes the last row.
                While Not xRecordSet.EOF

                    ' Dispatch is two-level: the column's SQL type picks how txt_Para is converted
                    ' and quoted, and then the label picks the exact statement.
                    Select Case X_Tipo_Dado
                        Case "personalizado"

                        Case "varchar"

                            ' Text columns take txt_Para as it stands inside single quotes, with
                            ' any embedded single quote doubled. For example, O'Brien is written
                            ' as 'O''Brien'.
                            Select Case Me.cmb_Campos.Text
                                Case "CEST"

                                    ' The CEST code must exist in TBL_MATERIAIS_CEST, checked with
                                    ' the same quote-doubled text. The count does not depend on
                                    ' the current row, so a missing code stops the run on the
                                    ' first product before any write.
                                    Dim Qt_Cest As Int64 = Busca_Count("TBL_MATERIAIS_CEST",
                                                                          "CD_CEST = '" & Replace(Me.txt_Para.Text, "'", "''") & "'")

                                    If Qt_Cest <= 0 Then

                                        MsgBox("Nenhum  Registro CEST Código Informado para a Atualização",
                                                                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                                                                             My.Application.Info.Title)

                                        ' Leaves without closing the recordset or refreshing the
                                        ' grid. The Finally block does the closing.
                                        Exit Sub
                                    End If

                                    ' The before/write/after pattern used throughout: values are
                                    ' read back from TBL_MATERIAIS instead of taken from txt_Para,
                                    ' so the log records what the column holds after the
                                    ' statement, including any conversion the database applied.
                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = '" & Replace(Me.txt_Para.Text, "'", "''") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                ' Every other varchar column is written the same way as CEST, only
                                ' without an existence check.
                                Case Else
                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = '" & Replace(Me.txt_Para.Text, "'", "''") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")
                            End Select

                        Case "decimal", "numeric"

                            ' The composite label is exempt from the numeric check because it
                            ' takes its values from the staged row, not from txt_Para.
                            If Me.cmb_Campos.Text <> "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]" Then
                                ' The check sits inside the loop but does not depend on the row.
                                ' Non-numeric input therefore exits on the first product, before
                                ' any write, after closing the recordset.
                                If Not IsNumeric(Me.txt_Para.Text) Then
                                    MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.",
                                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                    xRecordSet.Close()
                                    xRecordSet = Nothing

                                    dgv_Pesquisa.Focus()

                                    Exit Sub
                                End If
                            End If

                            ' Within numeric columns, the label decides whether txt_Para replaces
                            ' the value, is added to it, or is applied as a percentage of it.
                            Select Case cmb_Campos.Text

                                Case "ALÍQUOTA IPI"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' IPI is replaced, not adjusted. Format "Standard" rounds the
                                    ' input to two decimals and the comma is then swapped for a
                                    ' period for SQL. For example, with a comma decimal separator
                                    ' "7,5" becomes "7,50" and then 7.50.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "VALOR DE VENDA EM %"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' A percentage raise computed in SQL: X = X + X * (p /
                                    ' 100.00). With VL_VENDA 200 and input "10", the new value is
                                    ' 200 + 200 × 0.10 = 220. X_VL_VENDA_EDITADO_MARKUP = 1 is set
                                    ' only by the labels that change VL_VENDA from txt_Para.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + (" & X_Campo & " * (" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & "/100.00)), X_VL_VENDA_EDITADO_MARKUP = 1, CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The sale-price history gets (material, after, before,
                                    ' reason), in that order, after the read-back. Informar_Motivo
                                    ' receives the shared X_Motivo and the staged row count on
                                    ' every product.
                                    Grava_Historico_Alteracao_Valor_Venda_Material(xRecordSet.Fields("CD_MATERIAL").Value, X_Retorno_Depois, X_Retorno_Antes,
                                                                                   Informar_Motivo(X_Motivo, xRecordSet.RecordCount))

                                Case "VALOR DE VENDA EM R$"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Adds a currency amount. CStr(CDbl(...)) keeps every decimal
                                    ' the user typed, unlike the percentage branches, which round
                                    ' to two. For example, VL_VENDA 200 plus "15,5" gives 215.5.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", X_VL_VENDA_EDITADO_MARKUP = 1, CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    Grava_Historico_Alteracao_Valor_Venda_Material(xRecordSet.Fields("CD_MATERIAL").Value, X_Retorno_Depois, X_Retorno_Antes,
                                                                                   Informar_Motivo(X_Motivo, xRecordSet.RecordCount))

                                Case "REAJUSTAR VALOR R$"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Unlike the R$ branch above, this sets VL_VENDA to the typed
                                    ' value instead of adding it. String.Format builds the
                                    ' statement with the same number normalisation.
                                    CnBanco.Execute(
                                                                String.Format("UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), {0} = {1}, X_VL_VENDA_EDITADO_MARKUP = 1, CD_USUARIOAT = {2} WHERE CD_MATERIAL = {3}",
                                                                              X_Campo, Replace(CStr(CDbl(Me.txt_Para.Text)), ",", "."), Codigo_Usuario, xRecordSet.Fields("CD_MATERIAL").Value))

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    Grava_Historico_Alteracao_Valor_Venda_Material(xRecordSet.Fields("CD_MATERIAL").Value, X_Retorno_Depois, X_Retorno_Antes,
                                                                                   Informar_Motivo(X_Motivo, xRecordSet.RecordCount))

                                Case "VALOR CUSTO FINAL EM %"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The same percentage formula as for the sale price, applied
                                    ' to VL_CUSTO_FINAL. There is no markup flag and no sale-price
                                    ' history for cost.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + (" & X_Campo & " * (" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & "/100.00)), CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "VALOR CUSTO FINAL EM R$"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Adds the amount to VL_CUSTO_FINAL. For example, 80 plus "5"
                                    ' gives 85.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "VALOR DE VENDA DOIS EM %"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' VL_VENDA_DOIS uses the same percentage formula as VL_VENDA.
                                    ' This branch and its R$ sibling below set no markup flag and
                                    ' record no sale-price history.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + (" & X_Campo & " * (" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & "/100.00)), CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "VALOR DE VENDA DOIS EM R$"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Adds the typed amount to VL_VENDA_DOIS. For example, 150
                                    ' plus "10" gives 160.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "VALOR MINIMO DE VENDA EM %"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Percentage raise on VL_MINIMO_VENDA. For example, 50 with
                                    ' "10" becomes 55.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + (" & X_Campo & " * (" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & "/100.00)), CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "VALOR MINIMO DE VENDA EM R$"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The R$ minimum-sale label replaces the value with the typed
                                    ' amount, while its percentage sibling above raises it
                                    ' relative to the current value.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                ' All three values come from the staged temp row, not from
                                ' txt_Para, so whatever the grid staged is copied into
                                ' TBL_MATERIAIS. Each field goes through CDbl, so a null there
                                ' raises an exception and ends the run through the Catch block.
                                Case "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The history is written before the UPDATE. The staged
                                    ' VL_VENDA goes in the position other calls use for the new
                                    ' value, with "0" as the previous value and an empty reason,
                                    ' so this label never asks Informar_Motivo for a reason.
                                    Grava_Historico_Alteracao_Valor_Venda_Material(xRecordSet.Fields("CD_MATERIAL").Value, xRecordSet.Fields("VL_VENDA").Value, "0", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), VL_VENDA = " & Replace(CStr(CDbl(xRecordSet.Fields("VL_VENDA").Value)), ",", ".") &
                                                                ", VL_VENDA_DOIS = " & Replace(CStr(CDbl(xRecordSet.Fields("VL_VENDA_DOIS").Value)), ",", ".") &
                                                                ", VL_CUSTO_GERENCIAL = " & Replace(CStr(CDbl(xRecordSet.Fields("VL_CUSTO_GERENCIAL").Value)), ",", ".") &
                                                                ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    ' The real before value was captured above, so the TBL_LOG row
                                    ' still shows the stored price before and after, even though
                                    ' the history call used "0".
                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "% LUCRO ESTIMADO"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Adds percentage points rather than applying a percentage.
                                    ' For example, NR_LUCRO_ESTIMADO 30 plus "5" gives 35.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "% LUCRO MÍNIMO ESTIMADO"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' Same additive rule for the minimum estimated profit. For
                                    ' example, 12 plus "3" gives 15.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Campo & " + " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "ALÍQUOTA PIS DACON - ENTRADA"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The four PIS/COFINS DACON rate labels (entry and exit) each
                                    ' replace the value with the input rounded to two decimals
                                    ' through Format "Standard".
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "ALÍQUOTA COFINS DACON - ENTRADA"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "ALÍQUOTA PIS DACON - SAÍDA"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "ALÍQUOTA COFINS DACON - SAÍDA"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                ' Before the write, the current NR_LUCRO_ESTIMADO (held in
                                ' X_Campo) and VL_VENDA are both captured, because this statement
                                ' changes both columns.
                                Case "% LUCRO / VALOR"

                                    X_Retorno_Antes_CustoGerencial =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The sale price is rebuilt from final cost and the profit
                                    ' column is set to the typed percentage; the old VL_VENDA
                                    ' plays no part. For example, VL_CUSTO_FINAL 50 with "40"
                                    ' gives VL_VENDA 50 + 50 × 0.40 = 70 and NR_LUCRO_ESTIMADO
                                    ' 40.00.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(),  VL_VENDA =  VL_CUSTO_FINAL + (VL_CUSTO_FINAL * (" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") &
                                                                "/100.00)), X_VL_VENDA_EDITADO_MARKUP = 1, NR_LUCRO_ESTIMADO = (" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") &
                                                                "), CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The profit value after the write is kept for the second log
                                    ' row written near the end of the iteration.
                                    X_Retorno_Depois_CustoGerencial =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The sale-price history uses the VL_VENDA pair, not the
                                    ' profit pair.
                                    Grava_Historico_Alteracao_Valor_Venda_Material(xRecordSet.Fields("CD_MATERIAL").Value, X_Retorno_Depois, X_Retorno_Antes,
                                                                                   Informar_Motivo(X_Motivo, xRecordSet.RecordCount))

                                ' The sale price is raised by the typed percentage and the profit
                                ' margin over final cost is recomputed in the same statement.
                                Case "% VALOR / LUCRO"

                                    X_Retorno_Antes_CustoGerencial =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' SQL Server evaluates every SET expression against the row as
                                    ' it was before the update, so the profit expression repeats
                                    ' the VL_VENDA raise instead of reading the new price. For
                                    ' example, VL_VENDA 100, VL_CUSTO_FINAL 80 and "20" give 120,
                                    ' and profit (120 / 80 − 1) × 100 = 50. A zero VL_CUSTO_FINAL
                                    ' raises a divide-by-zero error that ends the run through the
                                    ' Catch block.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), VL_VENDA = (VL_VENDA + ((VL_VENDA * " & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") &
                                                                ")/100)), NR_LUCRO_ESTIMADO = (((VL_VENDA + ((VL_VENDA *" & Replace(Format(CDbl(Me.txt_Para.Text), "Standard"), ",", ".") &
                                                                ")/100))/VL_CUSTO_FINAL) -1) *100  , X_VL_VENDA_EDITADO_MARKUP = 1, CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, "VL_VENDA",
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    X_Retorno_Depois_CustoGerencial =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' As with the other sale-price labels, a history row is
                                    ' recorded from the re-read VL_VENDA values.
                                    Grava_Historico_Alteracao_Valor_Venda_Material(xRecordSet.Fields("CD_MATERIAL").Value, X_Retorno_Depois, X_Retorno_Antes,
                                                                                   Informar_Motivo(X_Motivo, xRecordSet.RecordCount))

                                Case "% LUCRO ESTIMADO - INFORMADO"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    ' The "INFORMADO" labels replace the profit percentage with
                                    ' the typed number, while "% LUCRO ESTIMADO" above adds to it.
                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "% LUCRO MINIMO ESTIMADO - INFORMADO"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                ' These four labels compute the new value on the client from the
                                ' value read before the write, not in SQL. For example, weight 2,5
                                ' with "10" gives 2.5 + 2.5 × 0.10 = 2.75, sent as "2.75". The
                                ' before value must convert with CDbl, or the Catch block ends the
                                ' run.
                                Case "PESO BRUTO EM %",
                                     "PESO LÍQUIDO EM %",
                                     "COMPRIMENTO EM %",
                                     "ÍNDECE/PESO PARA CÁLCULO DE QUANTIDADE EM %"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " &
                                                                Replace(CStr(CDbl(X_Retorno_Antes) + CDbl(X_Retorno_Antes) * (CDbl(Me.txt_Para.Text) / 100)), ",", ".") &
                                                                ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "ESTOQUE MÍNIMO",
                                     "ESTOQUE MÁXIMO"

                                    ' Minimum and maximum stock are replaced with the typed
                                    ' number, with all its decimals kept and the separator
                                    ' normalised to a period.
                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                ' Any other decimal or numeric column is replaced with the typed
                                ' number, with the same separator normalisation.
                                Case Else

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                            End Select

                        ' A bit column accepts only "S" (written as 1) or "N" (written as 0). Any
                        ' other text shows the message and exits on the first product, before any
                        ' write.
                        Case "bit"
                            Select Case Me.txt_Para.Text
                                Case "S"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                  "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = 1, CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                  xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case "N"

                                    X_Retorno_Antes =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                    CnBanco.Execute(
                                                                  "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = 0, CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                                                  xRecordSet.Fields("CD_MATERIAL").Value)

                                    X_Retorno_Depois =
                                    Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                                            "TBL_MATERIAIS",
                                                                            "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                Case Else
                                    MsgBox("Valor Informado Inválido!" & vbNewLine &
                                          "Para Ativar Informe: S" & vbNewLine &
                                          "Para Desativar Informe: N", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    ' Leaves without refreshing the grid; the Finally block closes
                                    ' the recordset.
                                    Exit Sub
                            End Select

                        Case Else
                            ' Every other column type (int and the like, the unmapped labels and
                            ' "personalizado") needs numeric input. Anything else ends the method
                            ' silently, except for the H020 label, which takes no number.
                            If IsNumeric(Me.txt_Para.Text) = False And Me.cmb_Campos.Text <> "SIT. TRIBUTÁRIA H020" Then Exit Sub

                            ' Normalised once per product through CDbl and CStr: "3" stays 3 and
                            ' "2,5" becomes 2.5. For non-numeric H020 text it stays empty and is
                            ' never used in SQL.
                            Dim X_Para_Numerico As String = String.Empty
                            If IsNumeric(Me.txt_Para.Text) Then
                                X_Para_Numerico = Replace(CStr(CDbl(Me.txt_Para.Text)), ",", ".")
                            End If

                            ' Existence checks for code columns: each code must be found in its
                            ' lookup table before any write. The inputs do not depend on the row,
                            ' so a failing code stops the run on the first product with a message.
                            Select Case Me.cmb_Campos.Text
                                Case "GÊNERO"
                                    If Busca_Count("TBL_MATERIAIS_GENERO",
                                                                      "CD_GENERO = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhum Gênero Localizado com o Código Informado para Atualização.",
                                                MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                                My.Application.Info.Title)
                                        Exit Sub
                                    End If
                                Case "ORIGEM"
                                    ' Origin codes above 8 are rejected before the write.
                                    If CInt(Me.txt_Para.Text) > 8 Then
                                        MsgBox("Código de Origem Inválido Para Atualização.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "SUBGRUPO"
                                    If Busca_Count("TBL_MATERIAIS_SUBGRUPO",
                                                                      "CD_SUBGRUPO = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhum SubGrupo Localizado com o Código Informado para Atualização.",
                                                 MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                                 My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "NATUREZA ESTOQUE FORA UF"
                                    If Busca_Count("TBL_CME",
                                                                      "CD_CME = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Natureza de Estoque Localizado com o Código Informado para Atualização.",
                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                             My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "NATUREZA ESTOQUE DENTRO UF"
                                    If Busca_Count("TBL_CME",
                                                                      "CD_CME = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Natureza de Estoque Localizado com o Código Informado para Atualização.",
                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                             My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "NATUREZA DENTRO UF- EMPRESA"
                                    If Busca_Count("TBL_CME",
                                                                      "CD_CME = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Natureza de Estoque Localizado com o Código Informado para Atualização.",
                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                             My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "NATUREZA FORA UF- EMPRESA"
                                    If Busca_Count("TBL_CME",
                                                                      "CD_CME = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Natureza de Estoque Localizado com o Código Informado para Atualização.",
                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                             My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "MARCA"

                                    If Busca_Count("TBL_MATERIAIS_MARCA",
                                                                      "CD_MARCA = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Marca Localizada com o Código Informado para Atualização.",
                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                             My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "GRADE TRIBUTÁRIA"

                                    If Busca_Count("TBL_GRADE_TRIBUTARIA",
                                                                      "CD_GRADE = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Grade Tributária Localizada com o Código Informado para Atualização.",
                                             MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                             My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "PIS / COFINS SAÍDAS NF-VENDA"

                                    If Busca_Count("TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS",
                                                  "CD_SITTRIBUTARIA_PIS_COFINS = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Situação Encontrada com o Código Informado para a Atualização",
                                               MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "CÓDIGO LOCALIZAÇÃO DE ESTOQUE"

                                    If Busca_Count("TBL_MATERIAIS_LOCALIZACAO_ESTOQUE",
                                                  "CD_LOCALIZACAO = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma localização de estoque identificada, para o código informado para atualização!.",
                                               MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                ' This check only confirms that at least one material in
                                ' TBL_MATERIAIS already holds the typed origin value.
                                Case "ORIGEM MERCADORIA TALROLIX"

                                    If Busca_Count("TBL_MATERIAIS",
                                                  "NR_ORIGEM_MERCADORIA_TALROLIX = " & X_Para_Numerico) <= 0 Then
                                        MsgBox("Nenhuma Origem de Mercadoria TalroLix Localizada com o Valor Informado para Atualização.",
                                               MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                Case "TIPO PRODUTO TALROLIX"

                                    Dim X_Valor As Integer
                                    ' The enum check applies only when the text parses as an
                                    ' Int32; this label's accepted values come from the
                                    ' OrigemMercadoriaTalroLix enumeration.
                                    If Int32.TryParse(Me.txt_Para.Text, X_Valor) Then
                                        If Not [Enum].IsDefined(GetType(OrigemMercadoriaTalroLix), X_Valor) Then
                                            MsgBox("Nenhum Tipo Produto TalroLix Localizado com o Valor Informado para Atualização.",
                                               MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            Exit Sub
                                        End If
                                    End If
                                ' For H020 the per-product write is handed to
                                ' GravarCstNaturezaMaterial with the current CD_MATERIAL. The Case
                                ' Else below then skips the TBL_MATERIAIS update because X_Campo
                                ' still equals this label.
                                Case "SIT. TRIBUTÁRIA H020"
                                    GravarCstNaturezaMaterial(xRecordSet.Fields("CD_MATERIAL").Value)
                            End Select

                            ' Validation is finished at this point; this second Select performs
                            ' the write.
                            Select Case Me.cmb_Campos.Text

                                Case "NATUREZA DENTRO UF- EMPRESA"

                                    ' Per-company natures are an upsert. The code counts the rows
                                    ' for this company and material, inserts one with CD_ITEM 1
                                    ' and both user columns set to the current user when none
                                    ' exists, and otherwise updates only that company/material
                                    ' pair. The before and after strings are not refreshed here.
                                    Dim Qt_Outro_Registro_Tabela As Int64 =
                                        Busca_Count("TBL_MATERIAIS_CME_EMPRESA",
                                        "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                        "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value)

                                    If Qt_Outro_Registro_Tabela <= 0 Then

                                        CnBanco.Execute(
                                            "INSERT INTO dbo.TBL_MATERIAIS_CME_EMPRESA" &
                                            "(CD_ITEM, " & X_Campo & ",    CD_EMPRESA,             CD_MATERIAL,                            CD_USUARIO,         CD_USUARIOAT,          DT_ATUALIZACAO) VALUES " &
                                            "                      (      1, " & X_Para_Numerico & ", " & Codigo_Empresa & "," & xRecordSet.Fields("CD_MATERIAL").Value & " , " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE())")
                                    Else

                                        CnBanco.Execute(
                                            "UPDATE DBO.TBL_MATERIAIS_CME_EMPRESA SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Para_Numerico & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                            xRecordSet.Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Codigo_Empresa)

                                    End If

                                Case "NATUREZA FORA UF- EMPRESA"

                                    ' Same upsert as the "DENTRO UF" label, writing CD_CME_FUF
                                    ' instead of CD_CME_DUF.
                                    Dim Qt_Outro_Registro_Tabela As Int64 =
                                        Busca_Count("TBL_MATERIAIS_CME_EMPRESA",
                                        "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                        "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value)

                                    If Qt_Outro_Registro_Tabela <= 0 Then

                                        CnBanco.Execute(
                                            "INSERT INTO dbo.TBL_MATERIAIS_CME_EMPRESA" &
                                            "(CD_ITEM, " & X_Campo & ",    CD_EMPRESA,             CD_MATERIAL,                            CD_USUARIO,         CD_USUARIOAT,          DT_ATUALIZACAO) VALUES " &
                                            "                      (      1, " & X_Para_Numerico & ", " & Codigo_Empresa & "," & xRecordSet.Fields("CD_MATERIAL").Value & " , " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE())")
                                    Else
                                        CnBanco.Execute(
                                            "UPDATE DBO.TBL_MATERIAIS_CME_EMPRESA SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Para_Numerico & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                            xRecordSet.Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Codigo_Empresa)


                                    End If

                                Case Else

                                    ' The H020 label is excluded because GravarCstNaturezaMaterial
                                    ' has already done that product's write.
                                    If X_Campo <> "SIT. TRIBUTÁRIA H020" Then
                                        X_Retorno_Antes =
                                        Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                               "TBL_MATERIAIS",
                                                               "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")

                                        If X_Campo <> "SIT. TRIBUTÁRIA H020" Then

                                            ' The normalised number goes in unquoted, since every
                                            ' column reaching this point has a non-text type.
                                            CnBanco.Execute(
                                           "UPDATE DBO.TBL_MATERIAIS SET DT_ATUALIZACAO = GETDATE(), " & X_Campo & " = " & X_Para_Numerico & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " &
                                           xRecordSet.Fields("CD_MATERIAL").Value)
                                        End If

                                        X_Retorno_Depois =
                                        Busca_Campo_Tabela("Update_Material", Me.Name, X_Campo,
                                                               "TBL_MATERIAIS",
                                                               "CD_MATERIAL = " & xRecordSet.Fields("CD_MATERIAL").Value, "", "")
                                    End If


                            End Select

                            ' GravarMD5 runs for the current material only in this type branch,
                            ' after each product's write. That includes the H020 and per-company
                            ' labels, but not the varchar, decimal/numeric or bit branches.
                            GravarMD5(String.Format("CD_MATERIAL = {0}", xRecordSet.Fields("CD_MATERIAL").Value), "TBL_MATERIAIS", "")
                    End Select

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                    System.Windows.Forms.Application.DoEvents()

                    ' Fetched again on every iteration. The log rows are attributed to the
                    ' frm_Materiais form code, with this form's caption stored in DS_FORMULARIO. A
                    ' non-numeric result skips all logging for the product.
                    Dim X_Form As String =
                        Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMULARIO",
                                                                        "TBL_FORMULARIOS",
                                                                        "DS_NOMEFORM = 'frm_Materiais'", "", "")

                    ' Composite labels are logged under VL_VENDA. The change to X_Campo carries
                    ' into the next iteration, but the profit labels reset it to NR_LUCRO_ESTIMADO
                    ' below and the composite branch never reads X_Campo, so every product sees
                    ' the same column as the first.
                    Select Case Me.cmb_Campos.Text
                        Case "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]"
                            X_Campo = "VL_VENDA"
                        Case "% LUCRO / VALOR"
                            X_Campo = "VL_VENDA"
                        Case "% VALOR / LUCRO"
                            X_Campo = "VL_VENDA"
                    End Select

                    If IsNumeric(X_Form) Then

                        ' State 1 is adStateOpen. When the log connection is not open, the product
                        ' is still updated, but no TBL_LOG row is written and no message is shown.
                        If ConexaoBd.CnBanco_Log.State = 1 Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                            System.Windows.Forms.Application.DoEvents()

                            ' One TBL_LOG row per product. DS_CAMPO is the column name prefixed
                            ' with an underscore, DS_DADOS_ATUAIS gets the after value and
                            ' DS_DADOS_ANTERIORES the before value, both with quotes doubled. The
                            ' database name comes from the main connection and the login text from
                            ' the main form's status bar.
                            ConexaoBd.CnBanco_Log.Execute(
                                "INSERT INTO DBO.TBL_LOG" &
                                " (    CD_USUARIO,              CD_CHAVE_TABELA,                     " &
                                "CD_FORMULARIO,       DS_FORMULARIO,        DS_NOMEFORM,       DS_DATABASE_LOG,              " &
                                "DT_LOG,          DS_CAMPO,                DS_DADOS_ATUAIS,           DS_DADOS_ANTERIORES,     " &
                                "DS_TABELA,           DS_LOGIN)" &
                                "VALUES" &
                                "                  (" & Codigo_Usuario & ", " & xRecordSet.Fields("CD_MATERIAL").Value & ", " & X_Form &
                                ", 'frm_Materiais',  '" & Me.Text & "', '" &
                                ConexaoBd.CnBanco.DefaultDatabase & "', GETDATE(), '_" & X_Campo & "', '" & Replace(X_Retorno_Depois, "'", "''") & "', '" & Replace(X_Retorno_Antes, "'", "''") &
                                "',  'TBL_MATERIAIS', '" & frm_Principal.st_Usuario.Text & "')")
                        End If
                    End If
                    ' The two profit labels change a second column, so they add another TBL_LOG
                    ' row, this time for NR_LUCRO_ESTIMADO, using the pair captured in their
                    ' update branches.
                    Select Case Me.cmb_Campos.Text
                        Case "% LUCRO / VALOR"

                            ' Restoring NR_LUCRO_ESTIMADO here also gives the next iteration the
                            ' column its update branch expects to read.
                            X_Campo = "NR_LUCRO_ESTIMADO"

                            If IsNumeric(X_Form) Then

                                If ConexaoBd.CnBanco_Log.State = 1 Then

                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                                    System.Windows.Forms.Application.DoEvents()

                                    ConexaoBd.CnBanco_Log.Execute(
                                        "INSERT INTO DBO.TBL_LOG" &
                                        " (    CD_USUARIO,              CD_CHAVE_TABELA,                     " &
                                        "CD_FORMULARIO,       DS_FORMULARIO,        DS_NOMEFORM,       DS_DATABASE_LOG,              " &
                                        "DT_LOG,          DS_CAMPO,                DS_DADOS_ATUAIS,           DS_DADOS_ANTERIORES,     " &
                                        "DS_TABELA,           DS_LOGIN)" &
                                        "VALUES" &
                                        "                  (" & Codigo_Usuario & ", " & xRecordSet.Fields("CD_MATERIAL").Value & ", " & X_Form &
                                        ", 'frm_Materiais',  '" & Me.Text & "', '" &
                                        ConexaoBd.CnBanco.DefaultDatabase & "', GETDATE(), '_" & X_Campo & "', '" & X_Retorno_Depois_CustoGerencial & "', '" & X_Retorno_Antes_CustoGerencial &
                                        "',  'TBL_MATERIAIS', '" & frm_Principal.st_Usuario.Text & "')")
                                End If
                            End If

                        Case "% VALOR / LUCRO"
                            X_Campo = "NR_LUCRO_ESTIMADO"

                            If IsNumeric(X_Form) Then

                                If ConexaoBd.CnBanco_Log.State = 1 Then

                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                                    System.Windows.Forms.Application.DoEvents()

                                    ConexaoBd.CnBanco_Log.Execute(
                                        "INSERT INTO DBO.TBL_LOG" &
                                        " (    CD_USUARIO,              CD_CHAVE_TABELA,                     " &
                                        "CD_FORMULARIO,       DS_FORMULARIO,        DS_NOMEFORM,       DS_DATABASE_LOG,              " &
                                        "DT_LOG,          DS_CAMPO,                DS_DADOS_ATUAIS,           DS_DADOS_ANTERIORES,     " &
                                        "DS_TABELA,           DS_LOGIN)" &
                                        "VALUES" &
                                        "                  (" & Codigo_Usuario & ", " & xRecordSet.Fields("CD_MATERIAL").Value & ", " & X_Form &
                                        ", 'frm_Materiais',  '" & Me.Text & "', '" &
                                        ConexaoBd.CnBanco.DefaultDatabase & "', GETDATE(), '_" & X_Campo & "', '" & X_Retorno_Depois_CustoGerencial & "', '" & X_Retorno_Antes_CustoGerencial &
                                        "',  'TBL_MATERIAIS', '" & frm_Principal.st_Usuario.Text & "')")
                                End If
                            End If
                    End Select

                    ' Advances to the next staged product. Without it, EOF is never reached and
                    ' the same product would be updated again and again.
                    xRecordSet.MoveNext()

                End While

                ' Reached only when every staged product went through without an early exit or an
                ' exception.
                MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                dgv_Pesquisa.Focus()

            End If

            ' The normal and the empty-staging paths both close here. Setting Nothing makes the
            ' Finally guard skip its own Close.
            xRecordSet.Close()
            xRecordSet = Nothing

            ' Reruns the search so the grid reflects the new values. This also happens when
            ' nothing was staged, but not after any early exit.
            btn_Pesquisar_Click(btn_sender, New System.ComponentModel.CancelEventArgs)

            dgv_Pesquisa.Focus()

        Catch ex As Exception
            ' Any exception, whether failed SQL, a divide-by-zero or a CDbl on an unconvertible
            ' value, ends the loop here. Products updated before the failure keep their changes.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Covers the exits that leave the recordset open, such as the Exit Sub calls inside
            ' the loop or an exception; State 0 is adStateClosed.
            If xRecordSet IsNot Nothing AndAlso xRecordSet.State <> 0 Then xRecordSet.Close()
        End Try
    End Sub

End Class
