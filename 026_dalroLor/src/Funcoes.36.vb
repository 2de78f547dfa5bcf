' Works out how much of each technical-sheet component an order consumes, checks stock, and
' answers two lookups, all through ADODB recordsets on ConexaoBd.CnBanco opened by
' Abrir_RecordSet, with errors passed to Trata_Erros. Tem_Estoque_Produto_Consumo walks an order's
' items and their production components. For each component it calls
' Get_Regra_Tabela_Consumo_Ficha_Tecnica or Get_Regra_Consumo_Sem_Tabela to turn a rule text into
' a quantity, then compares that quantity with the branch's available stock. Both rule functions
' replace @-placeholders with material or item values and let the database evaluate the resulting
' arithmetic in a SELECT. The status text on frm_Principal is updated and Application.DoEvents is
' called so the screen repaints during these queries.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.PDV
Partial Public Module Funcoes
    ''' <summary>
    ''' Evaluates Ds_Regra for the material Cod_Material when no consumption table applies, and
    ''' returns the result as text. Nr_Quantidade is never used in the rule; it is only the value
    ''' returned when the evaluation query gives no row or any step throws.
    ''' </summary>
    Public Function Get_Regra_Consumo_Sem_Tabela(Cod_Material As String, Ds_Regra As String, Nr_Quantidade As String) As String
        Dim Nr_Quantidade_Calculo As String = Nr_Quantidade
        Dim rAux As New ADODB.Recordset
        Dim rAux1 As ADODB.Recordset = Nothing
        Try
            ' Every placeholder value starts as "0", so a material with no SEL_MATERIAIS row, or a
            ' table or item placeholder (never filled here), is replaced by 0 in the rule.
            Dim Nr_Largura_Produto As String = CStr(0)
            Dim Nr_Altura_Produto As String = CStr(0)
            Dim Nr_Indice_Calculo_Quantidade_Peso As String = CStr(0)
            Dim Nr_Comprimento_Produto As String = CStr(0)
            Dim Nr_Densidade_Produto As String = CStr(0)
            Dim Nr_Espessura_Produto As String = CStr(0)
            Dim Nr_Indice_Produto As String = CStr(0)
            Dim Nr_Quantidade_Tabela As String = CStr(0)
            Dim Nr_Altura_Item As String = CStr(0)
            Dim Nr_Largura_Item As String = CStr(0)
            Dim Sql As String = String.Empty
            With rAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_LARGURA, NR_ALTURA, " &
                "NR_INDICE_CALCULO_QUANTIDADE_PESO, " &
                "NR_COMPRIMENTO, NR_DENSIDADE, NR_ESPESSURA, NR_INDICE " &
                "FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Material & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rAux, Sql)
                Sql = String.Empty

                ' Only the first row is read; each field is converted to String using the current
                ' culture, so a width of 1.5 can become "1,5".
                If .RecordCount > 0 Then
                    Nr_Largura_Produto = .Fields("NR_LARGURA").Value
                    Nr_Altura_Produto = .Fields("NR_ALTURA").Value
                    Nr_Indice_Calculo_Quantidade_Peso = .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                    Nr_Comprimento_Produto = .Fields("NR_COMPRIMENTO").Value
                    Nr_Densidade_Produto = .Fields("NR_DENSIDADE").Value
                    Nr_Espessura_Produto = .Fields("NR_ESPESSURA").Value
                    Nr_Indice_Produto = .Fields("NR_INDICE").Value
                End If
                .Close()
                rAux = Nothing
            End With
            ' The table quantity and item height/width placeholders have no source in this
            ' function and always become "0".
            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", Nr_Quantidade_Tabela)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM", Nr_Altura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM", Nr_Largura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO", Nr_Largura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO", Nr_Altura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO", Nr_Indice_Calculo_Quantidade_Peso)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO", Nr_Comprimento_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO", Nr_Densidade_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO", Nr_Espessura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO", Nr_Indice_Produto)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            Application.DoEvents()
            rAux1 = New ADODB.Recordset
            With rAux1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Commas become points so culture-formatted decimals are valid SQL literals; the
                ' database, not VB, evaluates the expression. Example: "@NR_LARGURA_PRODUTO *
                ' @NR_ALTURA_PRODUTO" with width "1,5" and height "2" runs SELECT 1.5 * 2 AS
                ' NR_CALCULO and returns 3.
                Sql = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rAux1, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Nr_Quantidade_Calculo = .Fields("NR_CALCULO").Value
                End If
                .Close()
                rAux1 = Nothing
            End With
            Return Nr_Quantidade_Calculo
        Catch Ex As Exception
            Fechar_Recordset(rAux)
            Fechar_Recordset(rAux1)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Nr_Quantidade_Calculo
        End Try
    End Function
    ''' <summary>
    ''' Like Get_Regra_Consumo_Sem_Tabela, but the rule is only evaluated when the consumption table
    ''' Cod_Tabela has an item matching the given height or width. The table quantity and the item
    ''' height/width also feed the rule.
    ''' </summary>
    Public Function Get_Regra_Tabela_Consumo_Ficha_Tecnica(Cod_Tabela As String, Ds_Regra As String,
                                                           Nr_Altura As String, Nr_Largura As String, Nr_Quantidade As String,
                                                           Cod_Material As String) As String
        ' Fallback result: it comes back unchanged when no table item matches or when anything
        ' throws, including CDbl on a non-numeric height, width or material code.
        Dim Nr_Quantidade_Calculo As String = Nr_Quantidade
        Try
            Dim Ds_Regra_Formula As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tabela Consumo Ficha Técnica."
            Application.DoEvents()

            Dim rAux As New ADODB.Recordset
            Dim Sql As String = ""

            Dim Nr_Largura_Produto As String = CStr(0)
            Dim Nr_Altura_Produto As String = CStr(0)
            Dim Nr_Indice_Calculo_Quantidade_Peso As String = CStr(0)
            Dim Nr_Comprimento_Produto As String = CStr(0)
            Dim Nr_Densidade_Produto As String = CStr(0)
            Dim Nr_Espessura_Produto As String = CStr(0)
            Dim Nr_Indice_Produto As String = CStr(0)

            Dim rAux1 As New ADODB.Recordset

            With rAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The height and width go through CDbl and back to text and then get a point
                ' decimal separator. A row matches when either dimension equals, not both.
                Sql = "SELECT NR_QUANTIDADE, NR_ALTURA, NR_LARGURA " & "FROM DBO.TBL_MATERIAIS_TABELA_CONSUMO_ITENS " & "WHERE (CD_TABELA = " & Cod_Tabela & ") AND " & "(NR_ALTURA = " & Replace(CStr(CDbl(Nr_Altura)), ",", ".") & " OR NR_LARGURA = " & Replace(CStr(CDbl(Nr_Largura)), ",", ".") & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rAux, Sql)
                Sql = String.Empty

                ' Only the first matching row is used; with several matches, whichever the query
                ' returns first supplies @NR_QUANTIDADE_TABELA.
                If .RecordCount > 0 Then
                    ' A material code of 0 or less skips the material lookup, so every product
                    ' placeholder stays "0".
                    If CDbl(Cod_Material) > 0 Then
                        With rAux1
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            If .State = 1 Then .Close()
                            Sql = "SELECT NR_LARGURA, " & "NR_ALTURA, " & "NR_INDICE_CALCULO_QUANTIDADE_PESO, " & " NR_COMPRIMENTO, NR_DENSIDADE, NR_ESPESSURA, NR_INDICE " & " FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Material & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rAux1, Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then
                                Nr_Largura_Produto = .Fields("NR_LARGURA").Value
                                Nr_Altura_Produto = .Fields("NR_ALTURA").Value
                                Nr_Indice_Calculo_Quantidade_Peso = .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                                Nr_Comprimento_Produto = .Fields("NR_COMPRIMENTO").Value
                                Nr_Densidade_Produto = .Fields("NR_DENSIDADE").Value
                                Nr_Espessura_Produto = .Fields("NR_ESPESSURA").Value
                                Nr_Indice_Produto = .Fields("NR_INDICE").Value
                            End If
                            .Close()
                        End With
                    End If

                    Ds_Regra_Formula = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", CStr(.Fields("NR_QUANTIDADE").Value))
                    ' The item height and width are inserted exactly as passed, not normalised;
                    ' the comma replacement before the query runs is what turns a decimal comma
                    ' into a point.
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_ALTURA_ITEM", Nr_Altura)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_LARGURA_ITEM", Nr_Largura)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_LARGURA_PRODUTO", Nr_Largura_Produto)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_ALTURA_PRODUTO", Nr_Altura_Produto)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_INDICE_PESO_PRODUTO", Nr_Indice_Calculo_Quantidade_Peso)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_COMPRIMENTO_PRODUTO", Nr_Comprimento_Produto)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_DENSIDADE_PRODUTO", Nr_Densidade_Produto)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_ESPESSURA_PRODUTO", Nr_Espessura_Produto)
                    Ds_Regra_Formula = Replace(Ds_Regra_Formula, "@NR_INDICE_PRODUTO", Nr_Indice_Produto)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
                    Application.DoEvents()

                    rAux1 = New ADODB.Recordset
                    With rAux1
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The FROM clause yields the same constant expression once per row of the
                        ' table, and only the current (first) row's NR_CALCULO is read.
                        Sql = "SELECT " & Replace(Ds_Regra_Formula, ",", ".") & " AS NR_CALCULO " & "FROM DBO.TBL_MATERIAIS_TABELA_CONSUMO_ITENS"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rAux1, Sql)
                        Sql = String.Empty
                        Nr_Quantidade_Calculo = .Fields("NR_CALCULO").Value
                        .Close()
                    End With
                    rAux1 = Nothing
                End If
                .Close()
            End With
            rAux = Nothing
            Return Nr_Quantidade_Calculo
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Nr_Quantidade_Calculo
        End Try
    End Function
    ''' <summary>
    ''' Returns True unless some production component of any item of order Cd_Codigo needs more than
    ''' the branch's available stock. Each component is checked on its own; quantities are not
    ''' summed across items. An order with no items, or items with no components, gives True.
    ''' </summary>
    Public Function Tem_Estoque_Produto_Consumo(Cd_Codigo As String) As Boolean
        Dim Tem_Estoque As Boolean = True
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando estoque de Produtos de Consumo."
            Application.DoEvents()

            Dim rAux As New ADODB.Recordset
            Dim Sql As String = String.Empty

            With rAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cd_Codigo & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rAux, Sql)

                ' Outer loop over the order's items; each item opens its own component recordset,
                ' which is closed before moving on.
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        Dim Nr_Quantidade_Calculo As String = ""

                        Dim rProduto_Consumo As New ADODB.Recordset
                        With rProduto_Consumo
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' Only technical-sheet rows flagged X_USADO_PRODUCAO = 1 for this
                            ' item's material count as consumed components.
                            Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & rAux.Fields("CD_MATERIAL").Value
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rProduto_Consumo, Sql)
                            Sql = String.Empty
                            If .RecordCount > 0 Then
                                .MoveFirst()
                                Do While Not .EOF
                                    ' The base quantity is the sheet's NR_QUANTIDADE, or 1 when it
                                    ' is not numeric (for example DBNull). It is also the fallback
                                    ' if a rule fails.
                                    Nr_Quantidade_Calculo = IIf(IsNumeric(.Fields("NR_QUANTIDADE").Value), .Fields("NR_QUANTIDADE").Value, 1)
                                    ' A numeric table code sends the rule through the table lookup
                                    ' with the item's height and width. Otherwise the rule is
                                    ' evaluated against the component material alone. With no rule
                                    ' text the base quantity stands.
                                    If IsNumeric(.Fields("CD_TABELA").Value) Then
                                        If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                            Nr_Quantidade_Calculo = Get_Regra_Tabela_Consumo_Ficha_Tecnica(.Fields("CD_TABELA").Value, .Fields("DS_REGRA_TABELA").Value, rAux.Fields("NR_ALTURA_ITEM").Value,
                                                                                                           rAux.Fields("NR_LARGURA_ITEM").Value, Nr_Quantidade_Calculo, .Fields("CD_MATERIAL_FICHA_TECNICA").Value)
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                            Nr_Quantidade_Calculo = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, Nr_Quantidade_Calculo)
                                        End If
                                    End If
                                    ' Compares the needed quantity with NR_ESTOQUE_DISPONIVEL for
                                    ' this branch and component. Example: needed 3 against 2
                                    ' available fails the check, while needed 2 against 2 passes.
                                    If CDbl(Nr_Quantidade_Calculo) > CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_ESTOQUE_DISPONIVEL", "TBL_MATERIAIS_ESTOQUE", "CD_FILIAL = " & Codigo_Filial & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value, "", "")) Then
                                        Tem_Estoque = False
                                        MsgBox("Atenção! Existe Produto de Consumo sem estoque." & vbNewLine & "Ordem de Produção não foi gerada. ", vbExclamation, My.Application.Info.Title)
                                        ' Exit Do leaves only the inner component loop; the
                                        ' recordset is still closed below.
                                        Exit Do
                                    End If
                                    .MoveNext()
                                Loop
                            End If
                            .Close()
                            rProduto_Consumo = Nothing
                        End With
                        ' Propagates the stop to the outer item loop so no further items are
                        ' checked after the first shortage.
                        If Not Tem_Estoque Then Exit Do
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            rAux = Nothing
        Catch Ex As Exception
            ' Any error counts as no stock, so the caller treats a failed check like a shortage;
            ' no shortage message is shown in that case.
            Tem_Estoque = False
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
        Return Tem_Estoque
    End Function
    ''' <summary>
    ''' Returns a DataSet filled by Set_Data_Pesquisa under the table name SEL_MATERIAIS_CME_EMPRESA
    ''' with the rows for one company and one service material.
    ''' </summary>
    Public Function Get_Natureza_Servico_Detalhamento_Empresas(CodEmpresa As Integer, CodServico As Integer) As DataSet
        Dim DsSel_Natureza_Servico_Empresas As New DataSet
        Dim Sql As String
        Dim rAux As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Detalhamento de Natureza por Empresa do Serviço."
            Application.DoEvents()
            Sql = "SELECT * " &
                  "FROM DBO.SEL_MATERIAIS_CME_EMPRESA " &
                  "WHERE CD_EMPRESA = " & CodEmpresa & " AND CD_MATERIAL = " & CodServico & "  ORDER BY CD_EMPRESA"
            Set_Data_Pesquisa(Sql, DsSel_Natureza_Servico_Empresas, "SEL_MATERIAIS_CME_EMPRESA", 0)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
        ' The DataSet is returned even after an error, possibly without rows. The status text is
        ' reset to "Pronto." only on success.
        Return DsSel_Natureza_Servico_Empresas
    End Function
    ''' <summary>
    ''' Returns the X_IMPRIMIU_DAV_NAO_FISCAL flag for the document Codigo, looking in the table
    ''' that matches the calling form's name. When X_Mensagem is True and the flag is set, it shows
    ''' the legal notice. None of the ByRef arguments is changed.
    ''' </summary>
    Public Function Verifica_Documento_ImpressoECF_NaoFiscal(ByRef Formulario As String, ByRef Codigo As String, ByRef X_Mensagem As Boolean) As Boolean
        Try
            Dim Tem_Google_Tablet As Boolean = False
            Dim Mensagem As String = String.Empty

            ' For branches whose status-bar UF reads "SC", having no registered printers ends the
            ' check early with False before any document is read.
            If frm_Principal.st_UF.Text = "SC" Then
                Dim repositorio As New PdvRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                If repositorio.BuscarQuantidadeImpressoras(CType(Codigo_Filial, Integer)) <= 0 Then
                    Return False
                End If
            End If

            ' A form name outside both lists leaves the flag False and the message empty, so the
            ' result is False and nothing is shown.
            Select Case Formulario
                Case "frm_Ordem_Servico", "frm_Ordem_Servico_Simplificado", "frm_Ordem_Servico_Agrupamento", "frm_Busca_Ordem_Servico_Pendentes", "frm_Importar_Lancamentos_DAVOS" '========================== Verifica Ordem de Serviço
                    Tem_Google_Tablet = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_IMPRIMIU_DAV_NAO_FISCAL", "TBL_ORDEM_SERVICO", "CD_ORDEM = " & Codigo, "", ""))
                    Mensagem = "Conforme a Legislação do PAF-ECF, Requisito VI, Item 8," & vbNewLine &
                        "Não é Permitido Alteração, Cancelamento ou Re-Impressão" & vbNewLine &
                        "Após o DAV-OS Impresso em Impressora Não Fiscal."
                Case "frm_Orcamentos", "frm_Orcamentos_Balcao", "frm_Busca_Orcamentos_Pendentes", "frm_Importar_Lancamentos_DAV", "frm_Importar_Lancamentos_Pedidos", "frm_Importar_Lancamentos_OutrasNF" '=========================== Verifica Orçamento
                    Tem_Google_Tablet = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_IMPRIMIU_DAV_NAO_FISCAL", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo, "", ""))
                    Mensagem = "Conforme a Legislação do PAF-ECF, Requisito VI, Item 8," & vbNewLine &
                        "Não é Permitido Alteração, Cancelamento ou Re-Impressão" & vbNewLine &
                        "Após o DAV Impresso em Impressora Não Fiscal."
            End Select
            If X_Mensagem Then
                If Tem_Google_Tablet Then
                    MsgBox(Mensagem, vbExclamation, My.Application.Info.Title)
                End If
            End If
            ' Assigning the function name sets the return value. If an exception skips this line,
            ' the function returns Boolean's default, False.
            Verifica_Documento_ImpressoECF_NaoFiscal = Tem_Google_Tablet
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function
End Module
