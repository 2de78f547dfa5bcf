' Turns the technical sheet of the product on a service order into item rows of that order.
' Busca_Natureza first picks a CME code for the product by trying four sources in turn.
' Gerar_Produtos_Ficha_Tecnica_Ordem_Servico then reads that CME's generation flag and, when it is
' 1 or 2, prices each sheet item through the price-table and promotion helpers. It writes each
' item into TBL_ORDEM_SERVICO_ITENS. Both functions read their inputs from the open
' frm_Ordem_Servico and frm_Ordem_Servico_Produtos forms, so those forms must already hold the
' order, product, quantity and client.
Imports Mivorio.MercosMobile
Imports System.Net.Http
Imports Mivorio.Empresarial.Entities.Enumerators
Imports System.Management
Imports Microsoft.Win32
Imports DirectShowLib
Partial Public Module Procedures
    ''' <summary>
    ''' Returns True only when the CME flag is 2; that case also refreshes the items grid and resets
    ''' the product form. With flag 1 the rows are written the same way but the function returns
    ''' False and leaves the form alone. Any other flag writes nothing.
    ''' </summary>
    Public Function Gerar_Produtos_Ficha_Tecnica_Ordem_Servico(ByVal Form As Form) As Boolean
        Dim Strwhere As String = ""
        Dim Retorno As Boolean = False
        Dim rs As ADODB.Recordset = Nothing
        Dim rsItensFT As ADODB.Recordset = Nothing
        Try
            Dim Cod_Natureza As String = String.Empty
            Dim Cod_Ordem As String = String.Empty
            Dim Ds_Uf As String = String.Empty
            Dim Cod_Produto As String = String.Empty
            Dim Qt_Produto As String = String.Empty
            Dim Cod_Fornecedor As String = String.Empty
            Dim Cod_Filial As String = String.Empty
            Dim Cod_Vendedor As String = String.Empty
            Dim Cod_Tipo_Pagto As String = String.Empty
            Dim Dt_Emissao As String = String.Empty
            Dim Cod_Tabela As String = String.Empty
            Dim Cod_Carteira As String = String.Empty
            Dim Cod_Tecnico As String = String.Empty
            Dim DsMaterial As String = String.Empty
            Dim Informou_Vlr_Total As Boolean = False
            Dim Rabat_Total As String = String.Empty
            ' These promotion variables are declared once, before the item loop, so whatever one
            ' item leaves in them is still there when the next item is priced.
            Dim Nr_Rabat_Total As String = "0"
            ' A bare Control serves only to carry the current unit price, through its Text
            ' property, into Get_Produto_Promocao.
            Dim Vl_Unitario As New Control
            Dim nr_gerar_produtos_ficha_tecnica As String = String.Empty
            Dim Promocao As Promocao = Nothing

            Cod_Ordem = frm_Ordem_Servico_Produtos.ed_Ordem.Text

            ' The CME code comes from the product's settings, not from the order header; a
            ' non-numeric product code yields Nothing, which the numeric check below treats as "no
            ' generation".
            Cod_Natureza = Busca_Natureza(frm_Ordem_Servico_Produtos.txt_Produto.Text)
            Cod_Produto = frm_Ordem_Servico_Produtos.txt_Produto.Text
            Qt_Produto = frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text
            Cod_Fornecedor = frm_Ordem_Servico_Produtos.ed_Fornecedor.Text
            Cod_Filial = Codigo_Filial
            Cod_Vendedor = frm_Ordem_Servico.txt_Vendedor.Text
            ' The state is looked up for the supplier code; Val turns empty or non-numeric text
            ' into 0, and the result is passed on only to the tax calculation.
            Ds_Uf = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "DS_UF", "SEL_ENTIDADES", "CD_ENTIDADE = " & Val(Cod_Fornecedor), "", "")
            Cod_Tipo_Pagto = frm_Ordem_Servico.txt_FrPagto.Text
            Dt_Emissao = frm_Ordem_Servico.txt_DtEmissao.Text
            Cod_Tabela = frm_Ordem_Servico.txt_Tabela_Preco.Text
            Cod_Carteira = frm_Ordem_Servico.txt_Carteira.Text

            Cod_Tecnico = frm_Ordem_Servico_Produtos.txt_Tecnico.Text

            ' The string starts as "0" so that a missing or invalid CME leaves the flag at a value
            ' that generates nothing.
            nr_gerar_produtos_ficha_tecnica = 0

            If IsNumeric(Cod_Natureza) AndAlso Cod_Natureza > 0 Then
                nr_gerar_produtos_ficha_tecnica = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "NR_GERAR_PRODUTOS_FICHA_TECNICA", "TBL_CME", "CD_CME = " & Cod_Natureza, "", "")
            End If

            ' A lookup returning empty or null text is forced back to 0, so only the exact values
            ' 1 and 2 pass the next test.
            If Not IsNumeric(nr_gerar_produtos_ficha_tecnica) Then nr_gerar_produtos_ficha_tecnica = 0

            If nr_gerar_produtos_ficha_tecnica = 1 Or nr_gerar_produtos_ficha_tecnica = 2 Then

                If nr_gerar_produtos_ficha_tecnica = 2 Then Retorno = True

                Dim Existe_Nota_Tecnica As Boolean = False
                Dim rsFT As New ADODB.Recordset
                With rsFT
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Strwhere = "SELECT  CASE WHEN COUNT(*) > 0 THEN 1 ELSE 0 END AS X_TEM_NOTA_TECNICA " &
                           "FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & Val(Cod_Produto)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rsFT, Strwhere)
                Strwhere = String.Empty

                ' The query always yields one row holding 0 or 1; a missing sheet only raises a
                ' warning, and processing goes on with an item query that then returns no rows.
                If rsFT.RecordCount > 0 Then
                    Existe_Nota_Tecnica = rsFT.Fields("X_TEM_NOTA_TECNICA").Value
                End If
                rsFT.Close()
                rsFT = Nothing

                If Existe_Nota_Tecnica = False Then
                    MsgBox("NÃO EXISTE ITENS DA FICHA TÉCNICA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

                Dim Pr_Unitario As String = "0"
                Strwhere = ""

                rs = New ADODB.Recordset
                rsItensFT = New ADODB.Recordset
                With rsItensFT
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Only sheet items flagged X_GERAR_ITEM_NFE = 1 become order items; the rest of
                ' the technical sheet is ignored here.
                Strwhere = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_GERAR_ITEM_NFE = 1 AND CD_MATERIAL = " & Val(Cod_Produto)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rs, Strwhere)
                Strwhere = String.Empty

                If rs.RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                    Application.DoEvents()

                    ' This value is the CD_ITEM given to the first generated row, and it goes up
                    ' by one for each later row.
                    Dim nr_item_max_ordem_servico_item As Integer = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Val(Cod_Ordem))

                    Dim dsItens As New DataSet

                    While Not rs.EOF

                        ' The starting price is the sheet's sale value, or its cost when
                        ' X_VALOR_CUSTO_COMO_VALOR_UNITARIO is set. Each price helper below then
                        ' receives the current price and returns the next one, so their order
                        ' decides which table has the last word.
                        Dim vl_custo_venda_ft As String = rs.Fields("VL_VENDA_FICHA_TECNICA").Value

                        If rs.Fields("X_VALOR_CUSTO_COMO_VALOR_UNITARIO").Value = True Then
                            vl_custo_venda_ft = rs.Fields("VL_CUSTO").Value
                        End If

                        ' CDbl applies the current culture, and the Double is stored back into a
                        ' String, so later arithmetic converts it again.
                        Pr_Unitario = CDbl(vl_custo_venda_ft)
                        'NOTA 2085050 - valor unitário está zerado no gerar ficha técnica
                        'pode aproveitar a rotina
                        'verificação se tem promoção que é a get_produto_promocao'
                        'para controlar valor unitário usamos o Pr_Unitario

                        Pr_Unitario = Get_Tabela_Preco_Pedido(rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Cod_Fornecedor, Pr_Unitario, Cod_Tipo_Pagto, Cod_Carteira)
                        Pr_Unitario = Get_Tabela_Preco_Filial(rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Pr_Unitario, "", Cod_Tipo_Pagto, Dt_Emissao, "")

                        If IsNumeric(Cod_Tabela) Then
                            ' The order's price-table header is applied only when the order has a
                            ' numeric table code.
                            Pr_Unitario = Get_Tabela_Preco_Cabecalho_Lcto(rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Pr_Unitario, Cod_Tabela, Cod_Tipo_Pagto, Dt_Emissao, "", Cod_Carteira, "")
                        End If

                        Vl_Unitario.Text = Pr_Unitario

                        ' The promotion step runs last and its result is the final unit price;
                        ' afterwards Informou_Vlr_Total and Promocao decide the promotion columns
                        ' of the row.
                        Pr_Unitario = Get_Produto_Promocao(Form, True, rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Cod_Tipo_Pagto, Dt_Emissao, Vl_Unitario, Informou_Vlr_Total, Rabat_Total, Nr_Rabat_Total, False, Promocao)

                        ' Zero-price items are still written; they are only collected here so one
                        ' summary message can list them after the loop.
                        If Pr_Unitario = 0 Then
                            DsMaterial = DsMaterial & vbNewLine & rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value & " - " & rs.Fields("DS_MATERIAL_FICHA_TECNICA").Value
                        End If

                        Get_Aliquota_Impostos_Produtos_Pedido_FichaTecnica(New Impostos_Produtos_Pedido_FichaT(Cod_Ordem, rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Cod_Fornecedor, Ds_Uf, Cod_Filial), Form)

                        ' The needed quantity is the sheet quantity per unit times the ordered
                        ' quantity, for example 2.5 × 4 = 10.
                        Dim vl_total_necessidade_ft As String = CDbl(rs.Fields("NR_QUANTIDADE").Value * CDbl(Qt_Produto))

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        With rsItensFT
                            If .State = 1 Then .Close()
                            Strwhere = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & Val(Cod_Ordem) & ")" _
                                         & " AND CD_ITEM = (" & nr_item_max_ordem_servico_item & ")"
                            ' The item row is opened with ADO cursor type 2 (dynamic) and lock
                            ' type 2 (pessimistic) so it can be edited and saved in place.
                            .Open(Strwhere, , 2, 2)
                            Strwhere = String.Empty

                            ' A new row is added only when no row with this CD_ORDEM and CD_ITEM
                            ' exists; otherwise the existing row is overwritten with the sheet
                            ' item.
                            If .RecordCount <= 0 Then .AddNew()
                            .Fields("CD_ORDEM").Value = Cod_Ordem
                            .Fields("CD_ITEM").Value = nr_item_max_ordem_servico_item
                            .Fields("CD_MATERIAL").Value = rs.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("DS_MATERIAL").Value = rs.Fields("DS_MATERIAL_FICHA_TECNICA").Value
                            .Fields("DS_UNIDADE").Value = rs.Fields("DS_ABREVIATURA_FICHA_TECNICA").Value
                            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                            .Fields("CD_TECNICO").Value = Cod_Tecnico
                            ' The numbers are turned into text and commas are swapped for dots, so
                            ' "10,5" under a comma-decimal culture is stored as "10.5".
                            .Fields("NR_QUANTIDADE").Value = Replace(CDbl(vl_total_necessidade_ft), ",", ".")
                            .Fields("VL_UNITARIO").Value = Replace(CDbl(Pr_Unitario), ",", ".")
                            ' The total is quantity times unit price before the swap, for example
                            ' 10 × 3.2 = 32 is stored as "32".
                            .Fields("VL_TOTAL").Value = Replace(vl_total_necessidade_ft * Pr_Unitario, ",", ".")

                            '------------------------------------Informações da Promoção-----------
                            'Verificando se ira utilizar Promocao. Caso Positivo, Carrega Dados da Tabela, Regra, Faixa----
                            If Informou_Vlr_Total = False Then
                                .Fields("X_PROMOCAO").Value = 0
                            Else
                                .Fields("X_PROMOCAO").Value = 1
                            End If
                            If Promocao Is Nothing Then
                                ' An empty Promocao is created when none is set, so the property
                                ' checks below run and set the three promotion columns to DBNull.
                                Promocao = New Promocao
                            End If
                            If IsNumeric(Promocao.CodigoPromocao) Then
                                .Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                            Else
                                .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                            End If
                            If IsDate(Promocao.DataInicio) Then
                                .Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                            Else
                                .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                            End If
                            If IsDate(Promocao.DataFim) Then
                                .Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                            Else
                                .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                            End If
                            .Update()
                            'Processando registros, posiciona no proximo...
                        End With
                        ' The counter moves on only after the row is saved, so each sheet item
                        ' gets its own CD_ITEM.
                        nr_item_max_ordem_servico_item += 1
                        rs.MoveNext()
                    End While

                End If

                rs.Close()
                rs = Nothing
                Fechar_Recordset(rsItensFT)

                ' All items priced at zero are reported together in one informational message, one
                ' "code - description" line each.
                If Trim(DsMaterial) <> "" Then
                    MsgBox("ATENÇÃO!" & vbNewLine _
                               & "Existem produtos SEM Valor de Venda: " & vbNewLine _
                               & DsMaterial, MsgBoxStyle.Information, My.Application.Info.Title)
                End If


                ' Only flag 2 reloads the items grid, re-enables the New and Edit buttons and
                ' calls Novo(0) on the product form.
                If nr_gerar_produtos_ficha_tecnica = 2 Then

                    frm_Ordem_Servico_Produtos.Carrega_Grid_Itens()

                    'exibe botões
                    frm_Ordem_Servico_Produtos.btn_Novo.Enabled = True
                    frm_Ordem_Servico_Produtos.btn_Editar.Enabled = True

                    'limpa chaves
                    frm_Ordem_Servico_Produtos.Novo(0)

                End If

            End If

        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, Nothing)
            ' A row left in edit mode by a failing field assignment is cancelled before the
            ' recordsets are closed, so it is never sent to the database.
            If rsItensFT IsNot Nothing AndAlso rsItensFT.State = 1 AndAlso rsItensFT.EditMode <> ADODB.EditModeEnum.adEditNone Then rsItensFT.CancelUpdate()
            Fechar_Recordset(rsItensFT)
            Fechar_Recordset(rs)
        End Try

        ' Retorno is set before any item is written, so an error caught during the loop does not
        ' change the value returned.
        Return Retorno
    End Function

    ''' <summary>
    ''' Returns the first numeric CME code found, looking in order at the product's company
    ''' settings, the product record, its subgroup and finally the current branch. At each level
    ''' CD_CME_DUF is used when Verifica_UF_Filial_Entidade returns True, otherwise CD_CME_FUF.
    ''' </summary>
    Private Function Busca_Natureza(ByVal Cod_Produto As String) As String
        Dim Cod_Natureza As String
        Try

            ' A non-numeric product code skips every query and returns Nothing, because
            ' Cod_Natureza is never assigned.
            If IsNumeric(Cod_Produto) Then
                Dim Strwhere As String = ""
                Dim Tipo_Natureza As String = ""

                Dim rs As New ADODB.Recordset
                Dim rs1 As ADODB.Recordset
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The first source is limited to the current company, so the same product can
                ' resolve to different codes in different companies.
                Strwhere = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & Cod_Produto _
                         & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rs, Strwhere)
                Strwhere = String.Empty
                If rs.RecordCount > 0 Then
                    ' The client code is taken from the full service-order form, or from the
                    ' simplified form when the full form's field is empty.
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, If(frm_Ordem_Servico.txt_Cliente.Text = "", frm_Ordem_Servico_Simplificado.txt_Cliente.Text, frm_Ordem_Servico.txt_Cliente.Text)) Then
                        If IsNumeric(rs.Fields("CD_CME_DUF").Value) Then Tipo_Natureza = rs.Fields("CD_CME_DUF").Value
                    Else
                        If IsNumeric(rs.Fields("CD_CME_FUF").Value) Then Tipo_Natureza = rs.Fields("CD_CME_FUF").Value
                    End If
                End If
                rs.Close()
                rs = Nothing

                If IsNumeric(Tipo_Natureza) Then
                    Cod_Natureza = Tipo_Natureza
                    ' Exit Try leaves at the first numeric code, skipping the later sources and
                    ' the "Pronto." status update below.
                    Exit Try
                End If

                rs1 = New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque Cadastro Produto."
                Application.DoEvents()

                With rs1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                ' Second source: the CME columns on the product record itself.
                Strwhere = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Produto & ""
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rs1, Strwhere)
                Strwhere = String.Empty
                If rs1.RecordCount > 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, If(frm_Ordem_Servico.txt_Cliente.Text = "", frm_Ordem_Servico_Simplificado.txt_Cliente.Text, frm_Ordem_Servico.txt_Cliente.Text)) Then
                        If IsNumeric(rs1.Fields("CD_CME_DUF").Value) Then Tipo_Natureza = rs1.Fields("CD_CME_DUF").Value
                    Else
                        If IsNumeric(rs1.Fields("CD_CME_FUF").Value) Then Tipo_Natureza = rs1.Fields("CD_CME_FUF").Value
                    End If
                End If
                rs1.Close()
                rs1 = Nothing

                If IsNumeric(Tipo_Natureza) Then
                    Cod_Natureza = Tipo_Natureza
                    Exit Try
                End If

                Dim rs2 As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque SubGrupo."
                Application.DoEvents()

                With rs2
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                ' Third source: the CME columns of the product's subgroup, reached through
                ' CD_SUBGRUPO.
                Strwhere = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF" _
                         & " FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO " _
                         & " ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO" _
                         & " WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & Cod_Produto & ""
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rs2, Strwhere)
                Strwhere = String.Empty

                If rs2.RecordCount > 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, If(frm_Ordem_Servico.txt_Cliente.Text = "", frm_Ordem_Servico_Simplificado.txt_Cliente.Text, frm_Ordem_Servico.txt_Cliente.Text)) Then
                        If IsNumeric(rs2.Fields("CD_CME_DUF").Value) Then Tipo_Natureza = rs2.Fields("CD_CME_DUF").Value
                    Else
                        If IsNumeric(rs2.Fields("CD_CME_FUF").Value) Then Tipo_Natureza = rs2.Fields("CD_CME_FUF").Value
                    End If
                End If
                rs2.Close()
                rs2 = Nothing

                If IsNumeric(Tipo_Natureza) Then
                    Cod_Natureza = Tipo_Natureza
                    Exit Try
                End If

                Dim rs3 As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque Filial."
                Application.DoEvents()

                With rs3
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                ' Last source: the branch defaults, which do not depend on the product at all.
                Strwhere = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & ""
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rs3, Strwhere)
                Strwhere = String.Empty

                If rs3.RecordCount > 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, If(frm_Ordem_Servico.txt_Cliente.Text = "", frm_Ordem_Servico_Simplificado.txt_Cliente.Text, frm_Ordem_Servico.txt_Cliente.Text)) Then
                        If IsNumeric(rs3.Fields("CD_CME_DUF").Value) Then Tipo_Natureza = rs3.Fields("CD_CME_DUF").Value
                    Else
                        If IsNumeric(rs3.Fields("CD_CME_FUF").Value) Then Tipo_Natureza = rs3.Fields("CD_CME_FUF").Value
                    End If
                End If
                rs3.Close()
                rs3 = Nothing

                If IsNumeric(Tipo_Natureza) Then
                    Cod_Natureza = Tipo_Natureza
                    Exit Try
                End If
            End If
            ' The status bar is reset only when no source gave a numeric code or the product code
            ' was not numeric.
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            ' After an error the code assigned so far is returned, which is Nothing if the failure
            ' came before any source matched.
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

        Return Cod_Natureza
    End Function


End Module
