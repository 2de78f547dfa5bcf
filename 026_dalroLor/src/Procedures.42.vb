' Adds the components of a product's technical sheet as order items, for whichever order form is
' named in Variaveis.frm_Chamou. It first copies the order context from that form: order, CME,
' main product, quantity, client, branch, seller, payment, date, price table and portfolio. It
' then reads the CME's NR_GERAR_PRODUTOS_FICHA_TECNICA flag, and continues only when the flag is 1
' or 2. For each qualifying component it runs a chain of price lookups, applies tax rates and
' scales the quantity, then writes a TBL_PEDIDOS_ITENS row under item numbers that increase by
' one. Flag 2 also refreshes the calling form and makes the function return True.
Imports ADODB
Imports BLL
Imports MivorioRestClient
Imports calviFen.IntegracaoContabil
Imports jalneMex
Imports Mivorio.Empresarial.Configuracoes
Imports Mivorio.Empresarial.Notas
Imports Mivorio.Empresarial.Pedidos

Partial Public Module Procedures

#Region "Produto Ficha Técnica"

    ''' <summary>
    ''' Returns X_GERAR_ITENS_FICHAS_TECNICAS, which is set only when the flag is 2. An exception
    ''' caught below does not reset it, so an error raised after the flag is read still returns
    ''' whatever value was already set.
    ''' </summary>
    Public Function Gerar_Produtos_Ficha_Tecnica_Pedido(Form As Form) As Boolean

        Dim Cmd = ""
        Dim X_GERAR_ITENS_FICHAS_TECNICAS As Boolean = False
        ' Declared outside the Try so the Finally block can cancel a pending edit and close it.
        Dim sItens As Recordset = Nothing

        Try
            Dim Codigo_CME As String = String.Empty
            Dim Codigo_Produto_Principal As String = String.Empty
            Dim Codigo_Pedido As String = String.Empty
            Dim Codigo_UF As String = String.Empty
            Dim Quantidade_Produto_Principal As String = String.Empty
            Dim Codigo_Cliente As String = String.Empty
            Dim Codigo_Filial As String = String.Empty
            Dim Codigo_Vendedor As String = String.Empty
            Dim Codigo_Forma_Pagto As String = String.Empty
            Dim Dt_Emissao_Ficha_Tecnica As String = String.Empty
            Dim Codigo_Tabela_Preco As String = String.Empty
            Dim Codigo_Carteira As String = String.Empty
            Dim Promocao As Promocao = Nothing
            Dim Tem_Promocao As Boolean = False
            Dim Ds_Promocao = String.Empty
            Dim Cod_Promocao = "0"
            ' Never placed on a form; it only carries the current price as text into
            ' Get_Produto_Promocao.
            Dim X_Ctrl = New Control
            ' Collects newline-separated "code - description" entries for components whose final
            ' price is zero, for one warning after the loop.
            Dim X_Produtos_Sem_Valor_de_Venda = String.Empty

            ' Each case reads the same values from a different form. The balcão form takes the CME
            ' from its Cod_CME property and the branch from Variaveis.Codigo_Filial. For any other
            ' caller every value stays empty, so the CME check below fails, the flag stays 0,
            ' nothing is written and False is returned.
            Select Case Variaveis.frm_Chamou
                Case "frm_Pedidos_Itens"
                    Codigo_Pedido = frm_Pedidos_Itens.ed_Pedido.Text
                    Codigo_CME = frm_Pedidos_Itens.txt_CME.Text
                    Codigo_Produto_Principal = frm_Pedidos_Itens.txt_Produto.Text
                    Quantidade_Produto_Principal = frm_Pedidos_Itens.txt_NrQuantidade.Text
                    Codigo_Cliente = frm_Pedidos_Itens.ed_Cliente.Text
                    Codigo_Filial = frm_Pedidos.ed_Filial.Text
                    Codigo_Vendedor = frm_Pedidos_Itens.txt_Vendedor.Text

                    ' The client's state comes from SEL_ENTIDADES; Val turns a blank or
                    ' non-numeric client code into 0 in the filter.
                    Codigo_UF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, "DS_UF", "SEL_ENTIDADES", "CD_ENTIDADE = " & Val(Codigo_Cliente), "", "")
                    Codigo_Forma_Pagto = frm_Pedidos.txt_FrPagto.Text
                    Dt_Emissao_Ficha_Tecnica = frm_Pedidos.txt_DtEmissao.Text
                    Codigo_Tabela_Preco = frm_Pedidos.txt_Tabela_Preco.Text
                    Codigo_Carteira = frm_Pedidos.txt_Carteira.Text
                Case "frm_Pedidos_Rapido"
                    Codigo_Pedido = frm_Pedidos_Rapido.txt_Codigo.Text
                    Codigo_CME = frm_Pedidos_Rapido.txt_CME.Text
                    Codigo_Produto_Principal = frm_Pedidos_Rapido.txt_Produto.Text
                    Quantidade_Produto_Principal = frm_Pedidos_Rapido.txt_NrQuantidade.Text
                    Codigo_Cliente = frm_Pedidos_Rapido.txt_Cliente.Text
                    Codigo_Filial = frm_Pedidos_Rapido.ed_Filial.Text
                    Codigo_Vendedor = frm_Pedidos_Rapido.txt_Vendedor.Text

                    Codigo_UF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, "DS_UF", "SEL_ENTIDADES", "CD_ENTIDADE = " & Val(Codigo_Cliente), "", "")
                    Codigo_Forma_Pagto = frm_Pedidos_Rapido.txt_FrPagto.Text
                    Dt_Emissao_Ficha_Tecnica = frm_Pedidos_Rapido.txt_DtEmissao.Text
                    Codigo_Tabela_Preco = frm_Pedidos_Rapido.txt_Tabela_Preco.Text
                    Codigo_Carteira = frm_Pedidos_Rapido.txt_Carteira.Text
                Case "frm_Pedidos_Balcao"
                    Codigo_Pedido = frm_Pedidos_Balcao.txt_Codigo.Text
                    Codigo_CME = frm_Pedidos_Balcao.Cod_CME
                    Codigo_Produto_Principal = frm_Pedidos_Balcao.txt_Produto.Text
                    Quantidade_Produto_Principal = frm_Pedidos_Balcao.txt_NrQuantidade.Text
                    Codigo_Cliente = frm_Pedidos_Balcao.txt_Cliente.Text
                    Codigo_Filial = CStr(Variaveis.Codigo_Filial)
                    Codigo_Vendedor = frm_Pedidos_Balcao.txt_Vendedor.Text

                    Codigo_UF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, "DS_UF", "SEL_ENTIDADES", "CD_ENTIDADE = " & Val(Codigo_Cliente), "", "")
                    Codigo_Forma_Pagto = frm_Pedidos_Balcao.txt_FrPagto.Text
                    Dt_Emissao_Ficha_Tecnica = frm_Pedidos_Balcao.txt_DtEmissao.Text
                    Codigo_Tabela_Preco = frm_Pedidos_Balcao.txt_Tabela_Preco.Text
                    Codigo_Carteira = frm_Pedidos_Balcao.txt_Carteira.Text
                Case Else
            End Select

            ' The numeric 0 is stored as the text "0", so the flag reads as zero unless the lookup
            ' below replaces it.
            Dim Nr_Gerar_Produtos_Ficha_Tecnica As String = 0

            ' The CME table is queried only for a numeric, positive CME; blank or zero CMEs keep
            ' the flag at "0".
            If IsNumeric(Codigo_CME) Then
                If CDbl(Codigo_CME) > 0 Then
                    Nr_Gerar_Produtos_Ficha_Tecnica = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_GERAR_PRODUTOS_FICHA_TECNICA", "TBL_CME", "CD_CME = " & Codigo_CME, "", "")
                End If
            End If

            ' A blank or non-numeric lookup result is forced back to 0 so the CDbl comparisons
            ' below cannot fail on it.
            If Not IsNumeric(Nr_Gerar_Produtos_Ficha_Tecnica) Then
                Nr_Gerar_Produtos_Ficha_Tecnica = 0
            End If

            ' Grava Itens da Ficha Tecnica
            If CDbl(Nr_Gerar_Produtos_Ficha_Tecnica) = 1 Or CDbl(Nr_Gerar_Produtos_Ficha_Tecnica) = 2 Then

                ' Flag 1 writes the items and stops there; flag 2 writes them, then reloads the
                ' calling form's grid and returns True.
                If CDbl(Nr_Gerar_Produtos_Ficha_Tecnica) = 2 Then
                    X_GERAR_ITENS_FICHAS_TECNICAS = True
                End If

                Dim X_Tem_Nota_Tecnica = False

                Dim snotas = New Recordset
                With snotas
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' COUNT(*) always yields exactly one row, holding 1 when the main product has any
                ' sheet components and 0 otherwise.
                Cmd = "SELECT " & " CASE WHEN COUNT(*) > 0 THEN 1 ELSE 0 END AS X_TEM_NOTA_TECNICA FROM DBO.SEL_MATERIAIS_FICHA_TECNICA" & " WHERE CD_MATERIAL = " & Val(Codigo_Produto_Principal)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, snotas, Cmd)
                Cmd = String.Empty

                If snotas.RecordCount > 0 Then
                    X_Tem_Nota_Tecnica = snotas.Fields("X_TEM_NOTA_TECNICA").Value
                End If

                snotas.Close()
                snotas = Nothing

                ' The warning does not stop the method; with no components, the next query returns
                ' no rows and nothing is written.
                If Not X_Tem_Nota_Tecnica Then
                    MsgBox("NÃO EXISTE ITENS DA FICHA TÉCNICA!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If

                Dim Valor_Tabela_Preco = "0"
                Cmd = ""

                Dim sConsulta = New Recordset
                sItens = New Recordset

                With sItens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                With sConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only components marked X_GERAR_ITEM_NFE = 1 become order items; other sheet rows
                ' are ignored.
                Cmd = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_GERAR_ITEM_NFE = 1 AND CD_MATERIAL = " & Val(Codigo_Produto_Principal)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, sConsulta, Cmd)
                Cmd = String.Empty

                Dim Codigo_Item_Consumo As Integer

                ' With no qualifying components, no item number is fetched and no row is written.
                If sConsulta.RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                    Application.DoEvents()

                    ' The first component is written under the number returned here, and each
                    ' later one under the next integer. If this returns 5, three components get
                    ' items 5, 6 and 7.
                    Codigo_Item_Consumo = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & Val(Codigo_Pedido))

                    Dim dsData As DataSet = New DataSet()

                    Do While Not sConsulta.EOF
                        ' The starting price is the sheet's sale price, replaced by VL_CUSTO when
                        ' the component is flagged to use cost as its unit price.
                        Dim Valor_Unitario_Ficha_Tecnica = CStr(sConsulta.Fields("VL_VENDA_FICHA_TECNICA").Value)

                        If sConsulta.Fields("X_VALOR_CUSTO_COMO_VALOR_UNITARIO").Value = True Then
                            Valor_Unitario_Ficha_Tecnica = CStr(sConsulta.Fields("VL_CUSTO").Value)
                        End If

                        Valor_Tabela_Preco = CDbl(Valor_Unitario_Ficha_Tecnica)

                        ' Each lookup receives the previous result as its starting value, so the
                        ' price passes through the order-level, branch-level and, when a table
                        ' code is given, the header price table in that order.
                        Valor_Tabela_Preco = Funcoes.Get_Tabela_Preco_Pedido(sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Cliente, Valor_Tabela_Preco, Codigo_Forma_Pagto, Codigo_Carteira)

                        Valor_Tabela_Preco = Funcoes.Get_Tabela_Preco_Filial(sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Valor_Tabela_Preco, "", Codigo_Forma_Pagto, Dt_Emissao_Ficha_Tecnica, "")

                        ' A blank or non-numeric price-table code skips the header-table step, and
                        ' the branch-level result is kept.
                        If IsNumeric(Codigo_Tabela_Preco) Then
                            Valor_Tabela_Preco = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto(sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Valor_Tabela_Preco, Codigo_Tabela_Preco, Codigo_Forma_Pagto, Dt_Emissao_Ficha_Tecnica, "", Codigo_Carteira, "")
                        End If

                        ' The promotion lookup reads the price from X_Ctrl. Its result becomes the
                        ' unit price that is written below.
                        X_Ctrl.Text = Valor_Tabela_Preco

                        ' Tem_Promocao, Ds_Promocao, Cod_Promocao and Promocao are declared once
                        ' before the loop and handed to this call, so their values are not reset
                        ' between components.
                        Valor_Tabela_Preco = Funcoes.Get_Produto_Promocao(Form, True, sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Forma_Pagto, Dt_Emissao_Ficha_Tecnica, X_Ctrl, Tem_Promocao, Ds_Promocao, Cod_Promocao, False, Promocao)

                        ' A component with a zero price is still written; it is only listed for
                        ' the warning.
                        If Valor_Tabela_Preco = 0 Then
                            X_Produtos_Sem_Valor_de_Venda = X_Produtos_Sem_Valor_de_Venda & vbNewLine & sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value & " - " & sConsulta.Fields("DS_MATERIAL_FICHA_TECNICA").Value
                        End If

                        ' Tax rates and CME are worked out per component from the order, the
                        ' component, the client, the client's state and the branch, then copied
                        ' into the row.
                        Dim Impostos_Itens = New Impostos_Produtos_Pedido_FichaT(Codigo_Pedido, sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Cliente, Codigo_UF, Codigo_Filial)
                        Get_Aliquota_Impostos_Produtos_Pedido_FichaTecnica(Impostos_Itens, Form)

                        ' Total quantity is the per-unit sheet quantity times the main product's
                        ' quantity; for example, 0.5 per unit with 4 main units gives 2.
                        Dim X_QTD_TOTAL_PRODUTO As String = CStr(CDbl(sConsulta.Fields("NR_QUANTIDADE").Value * CDbl(Quantidade_Produto_Principal)))

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        With sItens
                            ' The recordset is reopened on the exact order/item key with a
                            ' pessimistic lock. An existing row with that key is overwritten in
                            ' place, and AddNew is called only when none exists.
                            If .State = 1 Then .Close()
                            Cmd = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Val(Codigo_Pedido) & ") AND CD_ITEM = (" & Codigo_Item_Consumo & ")"
                            .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            Cmd = String.Empty

                            If .RecordCount <= 0 Then
                                .AddNew()
                            End If

                            .Fields("CD_PEDIDO").Value = Codigo_Pedido
                            .Fields("CD_ITEM").Value = Codigo_Item_Consumo
                            .Fields("CD_MATERIAL").Value = sConsulta.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("CD_CME").Value = Impostos_Itens.Cod_CME
                            .Fields("DS_CME").Value = Impostos_Itens.Ds_CME
                            ' Each number is written as text with a comma swapped for a dot, so
                            ' the decimal separator reaches the field as a period under a comma
                            ' locale; for example, 12,5 becomes "12.5".
                            .Fields("AL_ICMS").Value = Replace(CDbl(Impostos_Itens.Aliquota_ICMS), ",", ".")
                            .Fields("AL_PIS").Value = Replace(CDbl(Impostos_Itens.Al_PIS), ",", ".")
                            .Fields("AL_COFINS").Value = Replace(CDbl(Impostos_Itens.Al_COFINS), ",", ".")
                            .Fields("Al_ICMS_SUBST").Value = Replace(CDbl(Impostos_Itens.Aliquota_ICMS_ST), ",", ".")
                            .Fields("AL_MARGEM_SUBST").Value = Replace(CDbl(Impostos_Itens.Aliquota_Margem_ST), ",", ".")
                            .Fields("PR_REDUCAO").Value = Replace(CDbl(Impostos_Itens.Pr_Reducao_ICMS), ",", ".")
                            .Fields("CD_VENDEDOR").Value = Codigo_Vendedor
                            ' The main product's quantity is stored on every component row
                            ' alongside the scaled quantity.
                            .Fields("NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT").Value = Replace(CDbl(Quantidade_Produto_Principal), ",", ".")
                            .Fields("NR_QUANTIDADE").Value = Replace(CDbl(X_QTD_TOTAL_PRODUTO), ",", ".")
                            .Fields("VL_UNITARIO").Value = Replace(CDbl(Valor_Tabela_Preco), ",", ".")
                            ' Line total is the scaled quantity times the final unit price; for
                            ' example, 2 × 10,5 gives 21.
                            .Fields("VL_TOTAL").Value = Replace(CDbl(X_QTD_TOTAL_PRODUTO) * CDbl(Valor_Tabela_Preco), ",", ".")
                            .Fields("DS_MATERIAL").Value = sConsulta.Fields("DS_MATERIAL_FICHA_TECNICA").Value
                            .Fields("DS_UNIDADE").Value = sConsulta.Fields("DS_ABREVIATURA_FICHA_TECNICA").Value
                            ' The update timestamp comes from the server through
                            ' Busca_DataHora_Servidor rather than from the local clock.
                            .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                            .Fields("AL_IPI").Value = Replace(Convert.ToDouble(Impostos_Itens.AL_IPI), ",", ".")

                            If Not Tem_Promocao Then
                                sItens.Fields("X_PROMOCAO").Value = 0
                            Else
                                sItens.Fields("X_PROMOCAO").Value = 1
                            End If

                            ' An empty Promocao is created when none was returned, so the property
                            ' checks below have an object. A non-numeric code or a non-date value
                            ' is stored as NULL.
                            If Promocao Is Nothing Then Promocao = New Promocao

                            If IsNumeric(Promocao.CodigoPromocao) Then
                                sItens.Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                            Else
                                sItens.Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                            End If

                            If IsDate(Promocao.DataInicio) Then
                                sItens.Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                            Else
                                sItens.Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                            End If

                            If IsDate(Promocao.DataFim) Then
                                sItens.Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                            Else
                                sItens.Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                            End If

                            ' Commits the row before the counter advances, so the next component
                            ' opens a different key.
                            .Update()
                        End With

                        ' Advances the item number for the next component, keeping the numbers
                        ' consecutive within this run.
                        Codigo_Item_Consumo += 1

                        sConsulta.MoveNext()
                    Loop
                End If

                sConsulta.Close()
                sConsulta = Nothing

                ' One summary message lists every zero-priced component after all rows are saved.
                If Trim(X_Produtos_Sem_Valor_de_Venda) <> "" Then
                    MsgBox("ATENÇÃO!" & vbNewLine & "Existem produtos SEM Valor de Venda: " & vbNewLine & X_Produtos_Sem_Valor_de_Venda, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                ' Only flag 2 refreshes the caller: the grid is reloaded from the saved items and
                ' the item entry is reset with Novo or Novo_Itens on the form named by frm_Chamou.
                If CDbl(Nr_Gerar_Produtos_Ficha_Tecnica) = 2 Then
                    Select Case Variaveis.frm_Chamou
                        Case "frm_Pedidos_Itens"
                            frm_Pedidos_Itens.Carrega_Grid_Itens()
                            frm_Pedidos_Itens.btn_Novo.Enabled = True
                            frm_Pedidos_Itens.btn_Editar.Enabled = True
                            frm_Pedidos_Itens.Novo(0)
                        Case "frm_Pedidos_Rapido"
                            frm_Pedidos_Rapido.Carrega_Grid_Itens()
                            frm_Pedidos_Rapido.Novo_Itens(0)
                        Case "frm_Pedidos_Balcao"
                            frm_Pedidos_Balcao.Carrega_Grid_Itens()
                            frm_Pedidos_Balcao.Novo_Itens(0)
                        Case Else
                    End Select
                End If
            End If
        Catch ex As Exception
            ' The error is reported with the method's name and the caller's form name; the
            ' function then still returns the current flag.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
        Finally
            ' A row left half-filled by an error is cancelled before closing, so the Update is not
            ' left pending when Fechar_Recordset closes the recordset.
            If sItens IsNot Nothing AndAlso sItens.State = ObjectStateEnum.adStateOpen AndAlso sItens.EditMode <> EditModeEnum.adEditNone Then sItens.CancelUpdate()
            Fechar_Recordset(sItens)
        End Try

        Return X_GERAR_ITENS_FICHAS_TECNICAS
    End Function

#End Region

End Module
