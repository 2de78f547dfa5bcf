' Copies the unit costs of a document's items into the TBL_MATERIAIS_FICHA_TECNICA rows that list
' those items as components, and records each change in TBL_MATERIAIS_HISTORICO_FICHA_TECNICA.
' Atualiza_Ficha_Tecnica chooses a source query by Cod_Origem and reads the document's materials.
' For each material it opens the sheet rows that reference it, and each row's CD_TIPO_CUSTO
' decides where the new cost comes from. It then writes one history row per processed sheet row,
' some of them through Executa_Historico_Documento, which binds the document number as a
' parameter. All statements go through the shared connection cnBanco. Some origins take the entity
' text and document number from controls on open forms, so whatever those forms currently show is
' what gets logged.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Financeiro
Imports Mivorio.Empresarial.Bibliotecas.MDFe
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Utilitarios
Imports System.Management
Imports System.IO.Directory
Imports System.Xml.Serialization
Imports Mivorio.Empresarial.IntegracaoBigData
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.Repositorio
Imports System.Net.Http
Imports Newtonsoft.Json
Imports MRG.Controls.UI.LoadingCircle
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports jalneMex.Funcoes_Arquivos


Partial Module Procedures

    ''' <summary>
    ''' Cod_Origem picks the source table and the history origin: 1 nota fiscal entrada, 2 contagem
    ''' de estoque, 3 fracionamento, 4 nota fiscal serviço, 5 venda, 6 requisição. Desc_Fornecedor
    ''' and Nr_Documento are read only by origins 4 and 5 (Nr_Documento only by 4), because the
    ''' other origins read these values from form controls.
    ''' </summary>
    Public Sub Atualiza_Ficha_Tecnica(Cod_Origem As Int64, Cod_Lancamento As [String], Optional Desc_Fornecedor As [String] = "",
                                      Optional Nr_Documento As [String] = "")
        Dim Rst_Produtos_NotaFiscal As ADODB.Recordset = New ADODB.Recordset
        Dim Rst_Atualiza_Custo As ADODB.Recordset = New ADODB.Recordset
        Try

            ' Cod_Lancamento is concatenated straight into the source query, so a non-numeric
            ' value such as "" or "abc" ends the call before anything is queried or shown.
            If Not IsNumeric(Cod_Lancamento) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos da Nota Fiscal."
            Application.DoEvents()

            Dim strSql As [String] = ""

            ' Both recordsets use client-side cursors, so RecordCount is filled in and the rows
            ' stay readable while UPDATEs run on the same connection.
            Rst_Atualiza_Custo.ActiveConnection = cnBanco
            Rst_Atualiza_Custo.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

            ' Rst_Produtos_NotaFiscaln is a second reference to the same Recordset object, not a
            ' copy, so opening Rst_Produtos_NotaFiscal at the Abrir_RecordSet call fills it too.
            Dim Rst_Produtos_NotaFiscaln = Rst_Produtos_NotaFiscal
            Rst_Produtos_NotaFiscaln.ActiveConnection = cnBanco
            Rst_Produtos_NotaFiscaln.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

            Select Case Cod_Origem

                Case 1
                    ' Every branch aliases its cost column as VL_UNITARIO, so the loop reads one
                    ' field name whatever the origin. The converted price wins when it is
                    ' positive, e.g. converted 0 and unit 8.40 gives 8.40.
                    strSql = "SELECT CD_MATERIAL, CASE WHEN VL_UNITARIO_CONVERTIDO > 0 THEN VL_UNITARIO_CONVERTIDO ELSE VL_UNITARIO END AS VL_UNITARIO, VL_CUSTO_OPERACAO " &
                             "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                             "WHERE CD_ENTRADA = " & Cod_Lancamento

                Case 2
                    ' Only counted items with a non-negative stock quantity are taken. VL_CUSTO
                    ' fills both aliases.
                    strSql = "SELECT CD_MATERIAL, VL_CUSTO AS VL_UNITARIO, VL_CUSTO AS VL_CUSTO_OPERACAO " &
                             "FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS " &
                             "WHERE CD_LANCAMENTO = " & Cod_Lancamento & " " &
                             "AND NR_QUANTIDADE_ESTOQUE >= 0"

                Case 3
                    strSql = "SELECT CD_MATERIAL, VL_CUSTO_UNITARIO AS VL_UNITARIO, VL_CUSTO_UNITARIO AS VL_CUSTO_OPERACAO " &
                             "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA  " &
                             "WHERE CD_FRACIONAMENTO = " & Cod_Lancamento

                Case 4
                    strSql = "SELECT CD_MATERIAL, CASE WHEN VL_UNITARIO_CONVERTIDO > 0 THEN VL_UNITARIO_CONVERTIDO ELSE VL_UNITARIO END AS VL_UNITARIO, VL_CUSTO_OPERACAO " &
                             "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                             "WHERE CD_ENTRADA = " & Cod_Lancamento


                Case 5
                    strSql = $"SELECT CD_MATERIAL, CASE WHEN VL_UNITARIO_CONVERTIDO > 0 THEN VL_UNITARIO_CONVERTIDO ELSE VL_UNITARIO END AS VL_UNITARIO, VL_CUSTO_OPERACAO " &
                             $"FROM DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                             $"WHERE CD_NOTA = {Cod_Lancamento}"


                Case 6
                    ' Origin 6 selects no VL_CUSTO_OPERACAO column. The cost types that read
                    ' VL_UNITARIO (1, 4 and 5) skip the UPDATE when Cod_Origem is 6.
                    strSql = $"SELECT CD_MATERIAL, CASE WHEN VL_UNITARIO_CONVERTIDO > 0 THEN VL_UNITARIO_CONVERTIDO ELSE VL_UNITARIO END AS VL_UNITARIO " &
                             $"FROM DBO.TBL_REQUISICAO_ITENS " &
                             $"WHERE CD_REQUISICAO = {Cod_Lancamento}"
            End Select

            ' A fixed one-second wait before the document's items are read.
            Threading.Thread.Sleep(1000)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Produtos_NotaFiscal, strSql)
            strSql = String.Empty

            ' When the document has no rows, nothing is updated and no message box appears. The
            ' code goes straight to closing the recordsets.
            If Rst_Produtos_NotaFiscaln.RecordCount > 0 Then

                Dim Tp_Custo = ""

                ' nVL_Custo_Ficha is a String declared outside both loops. It starts at "0" and
                ' keeps the last assigned cost until a later row assigns a new one.
                Dim nVL_Custo_Ficha = "0"
                Dim nTotalRegPendentes As Int64 = 0


                ' The wait is capped. A setting of 10 sleeps 10000 ms, 0 does not wait, and
                ' anything above 15 (say 20) sleeps only 3000 ms.
                If Nr_Segundos_Servidor_Aplicacao > 15 Then
                    Threading.Thread.Sleep(3000)
                Else
                    Threading.Thread.Sleep(1000 * Nr_Segundos_Servidor_Aplicacao)
                End If

                While Not Rst_Produtos_NotaFiscaln.EOF

                    ' Rst_Produtos_Ficha_Tecnican and Rst_Atualiza_Custo are the same object. The
                    ' UPDATE and INSERT code below uses either name to read the current sheet row.
                    Dim Rst_Produtos_Ficha_Tecnican = Rst_Atualiza_Custo

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos Ficha Técnica."
                    Application.DoEvents()

                    ' An ADODB recordset must be closed before it is reopened with a new query,
                    ' and this one is reused for every document item.
                    If Rst_Produtos_Ficha_Tecnican.State = ADODB.ObjectStateEnum.adStateOpen Then Rst_Produtos_Ficha_Tecnican.Close()

                    ' Selects the sheet rows where the current document material appears as
                    ' CD_MATERIAL_FICHA_TECNICA. Each row's CD_MATERIAL is the item whose sheet
                    ' entry gets the new cost.
                    strSql = "SELECT CD_MATERIAL, CD_MATERIAL_FICHA_TECNICA, VL_CUSTO, CD_TIPO_CUSTO " &
                             "FROM DBO.TBL_MATERIAIS_FICHA_TECNICA " &
                             "WHERE CD_MATERIAL_FICHA_TECNICA = " & Rst_Produtos_NotaFiscaln.Fields("CD_MATERIAL").Value
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Atualiza_Custo, strSql)
                    strSql = String.Empty

                    If Rst_Produtos_Ficha_Tecnican.RecordCount > 0 Then

                        While Not Rst_Produtos_Ficha_Tecnican.EOF

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Atualização do Custo Ficha Técnica."
                            Application.DoEvents()

                            ' A Null CD_TIPO_CUSTO or a non-numeric text fails IsNumeric, so that
                            ' sheet row gets neither an update nor a history entry.
                            Tp_Custo = Rst_Produtos_Ficha_Tecnican.Fields("CD_TIPO_CUSTO").Value

                            If IsNumeric(Tp_Custo) Then

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Ficha Técnica."
                                Application.DoEvents()

                                Select Case Tp_Custo

                                    ' Types 1 and 4 both take VL_UNITARIO from the current
                                    ' document row. Type 5 reads VL_CUSTO_FINAL from TBL_MATERIAIS
                                    ' instead.
                                    Case "1"
                                        '' TIPO CUSTO, ULTIMA COMPRA

                                        If Cod_Origem <> 6 Then

                                            nVL_Custo_Ficha = Rst_Produtos_NotaFiscaln.Fields("VL_UNITARIO").Value

                                            ' CDbl turns the value into a Double, and converting
                                            ' it back to text follows the current culture.
                                            ' Replacing the comma gives a SQL literal, e.g. 12,5
                                            ' becomes 12.5.
                                            cnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = " & Replace(CDbl(nVL_Custo_Ficha), ",", ".") &
                                                      " WHERE CD_MATERIAL = " & Rst_Produtos_Ficha_Tecnican.Fields("CD_MATERIAL").Value &
                                                      " AND CD_MATERIAL_FICHA_TECNICA = " & Rst_Produtos_Ficha_Tecnican.Fields("CD_MATERIAL_FICHA_TECNICA").Value)
                                        End If

                                    ' Type 2 assigns nothing here. Its history row still runs
                                    ' below, using whatever nVL_Custo_Ficha already holds.
                                    Case "2"
                                        '' TIPO CUSTO, ULTIMO ESTOQUE

                                    Case "3"
                                        ''  TIPO CUSTO, CUSTO MEDIO 

                                        nTotalRegPendentes = 0

                                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Pendente Produto. Material:" & Rst_Produtos_NotaFiscaln.Fields("CD_MATERIAL").Value &
                                                                       " -  Material Ficha: " & Rst_Produtos_Ficha_Tecnican.Fields("CD_MATERIAL").Value
                                        Application.DoEvents()

                                        ' Waits while Get_Custo_Pendente reports the material as
                                        ' pending, for at most five one-second sleeps. If it stays
                                        ' pending, the counter goes 0→5 across five sleeps, the
                                        ' sixth check exits the loop, and the average cost is read
                                        ' anyway.
                                        Do While Funcoes.Get_Custo_Pendente(Rst_Produtos_NotaFiscaln.Fields("CD_MATERIAL").Value)

                                            If nTotalRegPendentes = 5 Then Exit Do

                                            Threading.Thread.Sleep(1000)

                                            nTotalRegPendentes += 1
                                        Loop

                                        ' Unlike types 1, 4 and 5, the average-cost branch has no
                                        ' origin 6 guard, so requisitions also update the cost for
                                        ' this type. Codigo_Filial limits the lookup to the
                                        ' current branch.
                                        nVL_Custo_Ficha = Funcoes.Busca_CustoMedio(Rst_Produtos_NotaFiscaln.Fields("CD_MATERIAL").Value, Codigo_Filial)
                                        cnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = " & Replace(CDbl(nVL_Custo_Ficha), ",", ".") &
                                                      " WHERE CD_MATERIAL = " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value &
                                                      " AND CD_MATERIAL_FICHA_TECNICA = " & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value)

                                    Case "4"

                                        If Cod_Origem <> 6 Then

                                            nVL_Custo_Ficha = Rst_Produtos_NotaFiscaln.Fields("VL_UNITARIO").Value

                                            cnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = " & Replace(CDbl(nVL_Custo_Ficha), ",", ".") &
                                                      " WHERE CD_MATERIAL = " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value &
                                                      " AND CD_MATERIAL_FICHA_TECNICA = " & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value)
                                        End If

                                    Case "5"

                                        If Cod_Origem <> 6 Then

                                            ' Looks up VL_CUSTO_FINAL of the document material in
                                            ' TBL_MATERIAIS. The WHERE text is built from the
                                            ' material code, and the method name is passed as the
                                            ' first argument.
                                            nVL_Custo_Ficha = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "VL_CUSTO_FINAL", "TBL_MATERIAIS", "CD_MATERIAL = " & Rst_Produtos_NotaFiscaln.Fields("CD_MATERIAL").Value, "", "")

                                            cnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = " & Replace(CDbl(nVL_Custo_Ficha), ",", ".") &
                                                            " WHERE CD_MATERIAL = " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value &
                                                            " AND CD_MATERIAL_FICHA_TECNICA = " & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value)
                                        End If

                                End Select

                                ' The history below is written for every numeric cost type,
                                ' including 2, and for origin 6 even when the cost UPDATE was
                                ' skipped.
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Ficha Técnica."
                                Application.DoEvents()

                                Select Case Cod_Origem

                                    '' NOTA FISCAL ENTRADA
                                    Case 1

                                        ' VL_ANTERIOR comes from VL_CUSTO as fetched into the
                                        ' client-side recordset, before the UPDATE above, so it
                                        ' holds the previous sheet cost. The "?" placeholder
                                        ' receives the document number typed in txt_Documento.
                                        Executa_Historico_Documento("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA" &
                                                        "(CD_ORIGEM, CD_MATERIAL, " &
                                                        " CD_MATERIAL_FICHA_TECNICA, " &
                                                        " CD_USUARIO,	       DT_ATUALIZACAO, NR_DOCUMENTO, " &
                                                        " DS_ENTIDADE, " &
                                                        " VL_ANTERIOR, " &
                                                        " VL_ATUALIZADO)" &
                                                        "VALUES								                  " &
                                                        "(1,    " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value & ", " &
                                                        "" & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                        "" & Codigo_Usuario & ", GETDATE(),  " &
                                                        "?, " &
                                                        "'" & Replace(Mid(frm_NotaFiscal_Entrada.lbl_Fornecedor.Text, 1, 100), "'", "''") & "', " &
                                                        "" & Replace(Rst_Atualiza_Custo.Fields("VL_CUSTO").Value, ",", ".") & ", " &
                                                        "" & Replace(CDbl(nVL_Custo_Ficha), ",", ".") & ")", frm_NotaFiscal_Entrada.txt_Documento.Text)

                                        '' CONTAGEM DE ESTOQUE
                                    Case 2

                                        ' Origins 2 and 3 record document number 0 and take the
                                        ' entity text from the form's branch label. Mid keeps at
                                        ' most 100 characters, and doubled quotes keep the text
                                        ' literal intact.
                                        cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA" &
                                                        "(CD_ORIGEM, CD_MATERIAL, " &
                                                        " CD_MATERIAL_FICHA_TECNICA, " &
                                                        " CD_USUARIO,	       DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, " &
                                                        "  VL_ANTERIOR, " &
                                                        " VL_ATUALIZADO)" &
                                                        "VALUES								                  " &
                                                        "(2,    " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value & ", " &
                                                        "" & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                        "" & Codigo_Usuario & ", GETDATE(),      0,       '" & Replace(Mid(frm_Materiais_Contagem_Estoque.lbl_Filial.Text, 1, 100), "'", "''") & "', " &
                                                        "" & Replace(Rst_Atualiza_Custo.Fields("VL_CUSTO").Value, ",", ".") & ", " &
                                                        "" & Replace(nVL_Custo_Ficha, ",", ".") & ")")

                                        '' FRACIONAMENTO
                                    Case 3
                                        cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA" &
                                                        "(CD_ORIGEM, CD_MATERIAL, " &
                                                        " CD_MATERIAL_FICHA_TECNICA, " &
                                                        " CD_USUARIO,	       DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, " &
                                                        "  VL_ANTERIOR, " &
                                                        " VL_ATUALIZADO)" &
                                                        "VALUES								                  " &
                                                        "(3,    " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value & ", " &
                                                        "" & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                        "" & Codigo_Usuario & ", GETDATE(),      0,       '" & Replace(Mid(frm_Fracionamento.lbl_Filial.Text, 1, 100), "'", "''") & "', " &
                                                        "" & Replace(Rst_Atualiza_Custo.Fields("VL_CUSTO").Value, ",", ".") & ", " &
                                                        "" & Replace(nVL_Custo_Ficha, ",", ".") & ")")

                                        '' NOTA FISCAL SERVIÇO
                                    Case 4

                                        ' Origin 4 logs the caller-supplied Nr_Documento and
                                        ' Desc_Fornecedor, and its CD_ORIGEM value is written as
                                        ' 1.
                                        Executa_Historico_Documento("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA" &
                                                        "(CD_ORIGEM, CD_MATERIAL, " &
                                                        " CD_MATERIAL_FICHA_TECNICA, " &
                                                        " CD_USUARIO,	       DT_ATUALIZACAO, NR_DOCUMENTO," &
                                                        " DS_ENTIDADE, " &
                                                        " VL_ANTERIOR, " &
                                                        " VL_ATUALIZADO)" &
                                                        "VALUES								                  " &
                                                        "(1,    " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value & ", " &
                                                        "" & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                        "" & Codigo_Usuario & ", GETDATE(),  ?, " &
                                                        "'" & Replace(Mid(Desc_Fornecedor, 1, 100), "'", "''") & "', " &
                                                        "" & Replace(Rst_Atualiza_Custo.Fields("VL_CUSTO").Value, ",", ".") & ", " &
                                                        "" & Replace(CDbl(nVL_Custo_Ficha), ",", ".") & ")", Nr_Documento)

                                        '' VENDA
                                    Case 5
                                        ' Origin 5 uses an interpolated string with document
                                        ' number 0 and Desc_Fornecedor as the entity. It goes
                                        ' through cnBanco.Execute without a parameter.
                                        cnBanco.Execute($"INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA(CD_ORIGEM, CD_MATERIAL, CD_MATERIAL_FICHA_TECNICA, CD_USUARIO, DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, VL_ANTERIOR, VL_ATUALIZADO) VALUES
                                                                (5, {Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value}, {Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value}, {Codigo_Usuario}, GETDATE(), 0, '{Replace(Mid(Desc_Fornecedor, 1, 100), "'", "''")}', {Replace(Rst_Atualiza_Custo.Fields("VL_CUSTO").Value, ",", ".")}, {Replace(CDbl(nVL_Custo_Ficha), ",", ".")})")

                                        'REQ
                                    Case 6

                                        ' Requisitions log the customer label and the code shown
                                        ' on frm_Requisicao, and CD_ORIGEM is written as 1.
                                        Executa_Historico_Documento("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA" &
                                                        "(CD_ORIGEM, CD_MATERIAL, " &
                                                        " CD_MATERIAL_FICHA_TECNICA, " &
                                                        " CD_USUARIO,	       DT_ATUALIZACAO, NR_DOCUMENTO, " &
                                                        " DS_ENTIDADE, " &
                                                        " VL_ANTERIOR, " &
                                                        " VL_ATUALIZADO)" &
                                                        "VALUES								                  " &
                                                        "(1,    " & Rst_Atualiza_Custo.Fields("CD_MATERIAL").Value & ", " &
                                                        "" & Rst_Atualiza_Custo.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                        "" & Codigo_Usuario & ", GETDATE(),  ?, " &
                                                        "'" & Replace(Mid(frm_Requisicao.lbl_Cliente.Text, 1, 100), "'", "''") & "', " &
                                                        "" & Replace(Rst_Atualiza_Custo.Fields("VL_CUSTO").Value, ",", ".") & ", " &
                                                        "" & Replace(CDbl(nVL_Custo_Ficha), ",", ".") & ")", frm_Requisicao.lbl_Cod.Text)


                                End Select
                            End If

                            Rst_Produtos_Ficha_Tecnican.MoveNext()
                        End While
                    End If

                    ' Clears only this alias. Rst_Atualiza_Custo still references the recordset,
                    ' which the next iteration closes and reopens.
                    Rst_Produtos_Ficha_Tecnican = Nothing

                    ' Advancing the outer cursor moves to the next document item. Sheet rows that
                    ' matched earlier items have already been updated and logged.
                    Rst_Produtos_NotaFiscaln.MoveNext()
                End While

                ' The label for the completion message, chosen from the same Cod_Origem values as
                ' the queries. Origins 1 and 4 both read "Nota Fiscal".
                Dim Str_Tip_Documento As [String] = String.Empty

                Select Case Cod_Origem

                    Case 1
                        Str_Tip_Documento = "Nota Fiscal"
                    Case 2
                        Str_Tip_Documento = "Contagem de Estoque"
                    Case 3
                        Str_Tip_Documento = "Fracionamento"
                    Case 4
                        Str_Tip_Documento = "Nota Fiscal"
                    Case 5
                        Str_Tip_Documento = "Outras Notas de Entradas"
                    Case 6
                        Str_Tip_Documento = "Requisição Entradas"

                End Select

                ' Shown once per call whenever the document had items, even if no sheet row
                ' referenced them or every CD_TIPO_CUSTO was non-numeric.
                MsgBox($"Foram atualizados os valores de Custo da Ficha Técnica dos produtos referente o(a) {Str_Tip_Documento} atual!", vbInformation, My.Application.Info.Title)
            End If

            ' Closes only recordsets that are open. Rst_Atualiza_Custo stays closed if the loop
            ' never ran.
            If Rst_Atualiza_Custo.State = ADODB.ObjectStateEnum.adStateOpen Then Rst_Atualiza_Custo.Close()
            If Rst_Produtos_NotaFiscal.State = ADODB.ObjectStateEnum.adStateOpen Then Rst_Produtos_NotaFiscal.Close()

            Rst_Atualiza_Custo = Nothing
            Rst_Produtos_NotaFiscal = Nothing
            Rst_Produtos_NotaFiscaln = Nothing
        Catch ex As Exception
            ' Any failure stops processing at the current row and reports the method name. Each
            ' UPDATE and INSERT already executed through cnBanco.Execute stays applied, because no
            ' transaction wraps the loop.
            Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

            Fechar_Recordset(Rst_Atualiza_Custo)
            Fechar_Recordset(Rst_Produtos_NotaFiscal)

        End Try
    End Sub

    ''' <summary>
    ''' Runs strComando with one positional input parameter that fills the single "?" placeholder of
    ''' the history INSERT with the document number.
    ''' </summary>
    Private Sub Executa_Historico_Documento(strComando As [String], Nr_Doc As [String])
        Dim cmd As ADODB.Command = New ADODB.Command
        cmd.ActiveConnection = cnBanco
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.CommandText = strComando
        ' An ADODB variable-length parameter needs a size of at least 1. An empty Nr_Doc has Len
        ' 0, so Math.Max makes the size 1 and an empty string is bound.
        cmd.Parameters.Append(cmd.CreateParameter("NR_DOCUMENTO", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(Nr_Doc), 1), Nr_Doc))
        cmd.Execute()
        cmd = Nothing
    End Sub

End Module
