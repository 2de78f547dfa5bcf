' Suggests a new sale price for one product received in an entry, then lets the user confirm it in
' frm_Reprocessar_Markup before saving it. Gera_Markup reads the CME flag, the branch markup
' settings, the entry item, the product's last kardex cost and its tax and profit fields. From
' these it builds a markup price and a minimum price. The values go to the confirmation screen
' through the shared txt_DescCampo string, with frm_Nome naming the caller. The screen's edited
' values come back the same way and are written to TBL_MATERIAIS and the markup history.
Imports ADODB

Partial Public Class frm_Importar_CTe

    ''' <summary>
    ''' Sale price of an entry item's product by the branch's markup configuration, as the invoice
    ''' screens compute it: only for a CME that calculates the price by markup; the cost follows the
    ''' configured form (operation cost, average cost of this entry or unit price); the price comes
    ''' from the markup rule (Regra_Markup when given, else the branch's rule for the supplier's state)
    ''' or from cost / (100 - ICMS - PIS/COFINS - fixed expenses - profit) %. The user confirms or
    ''' changes the values in frm_Reprocessar_Markup; the product then gets them and the history a row.
    ''' </summary>
    Private Sub Gera_Markup(ByVal Codigo_Entrada As Long, ByVal Codigo_Item As Long, ByVal Codigo_Produto As Long, ByVal Codigo_Cme As Long,
                            ByVal Numero_Documento As String, ByVal Regra_Markup As String, ByVal Entidade As String, ByVal Cd_Filial As String)
        Try
            ' A missing flag counts as False, so nothing is calculated unless the CME turns it on.
            If Not CBool(If(Busca_Valor_Parametros("SELECT X_CALC_PRECO_VENDA_MARKUP FROM DBO.TBL_CME WHERE CD_CME = ?", Codigo_Cme), False)) Then Exit Sub

            ' Cd_Filial is converted with CLng, so a non-numeric branch raises an error and ends
            ' in the Catch.
            Dim Configuracao As Recordset = Executar_Consulta("SELECT CD_ID, X_ICMS, NR_FORMA_CALCULO, DS_REGRA_MARKUP, DS_REGRA_MARKUP_MINIMO, NR_ARREDONDAMENTO_MARKUP, NR_PR_DESPESAS_FIXAS, NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO " &
                                                              "FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", CLng(Codigo_Empresa), CLng(Cd_Filial))
            If Configuracao.EOF Then
                Configuracao.Close()
                MsgBox("A Filial Atual não possui Configuração para Calculo do Markup." & vbCrLf & "Entre no Menu Abaixo para Configurar:" & vbCrLf & "[Gerenciador Empresa / Configuração Markup].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Turns DBNull into Nothing so the If and Val calls below can supply defaults.
            Dim Valor As Func(Of String, Object) = Function(Campo) If(IsDBNull(Configuracao.Fields(Campo).Value), Nothing, Configuracao.Fields(Campo).Value)
            ' An unset X_ICMS counts as True, so ICMS is included unless the branch turns it off.
            Dim ICMS_Venda As Boolean = CBool(If(Valor("X_ICMS"), True))
            Dim Forma_Calculo As String = Convert.ToString(Valor("NR_FORMA_CALCULO"))
            Dim Regra_Minimo As String = Convert.ToString(Valor("DS_REGRA_MARKUP_MINIMO"))
            Dim Arredondamento As Integer = CInt(Val(Valor("NR_ARREDONDAMENTO_MARKUP")))
            Dim Despesas_Fixas As Double = CDbl(Val(Valor("NR_PR_DESPESAS_FIXAS")))
            Dim Lucro_Estimado As Double = CDbl(Val(Valor("NR_LUCRO_ESTIMADO")))
            Dim Lucro_Minimo As Double = CDbl(Val(Valor("NR_LUCRO_MINIMO_ESTIMADO")))
            If Trim(Regra_Markup) = "" Then
                Regra_Markup = Convert.ToString(Valor("DS_REGRA_MARKUP"))
                ' Uses the state of the supplier on this entry. CD_ID is read here because
                ' Configuracao is closed just after.
                Get_Regra_Markup_UF(CInt(Configuracao.Fields("CD_ID").Value), Convert.ToString(Busca_Valor_Parametros("SELECT E.DS_UF FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA N JOIN DBO.SEL_ENTIDADES E ON E.CD_ENTIDADE = N.CD_FORNECEDOR WHERE N.CD_ENTRADA = ?", Codigo_Entrada)), Regra_Minimo, Regra_Markup)
            End If
            Configuracao.Close()

            Dim Item As Recordset = Executar_Consulta("SELECT VL_UNITARIO, VL_CUSTO_OPERACAO, DS_MATERIAL, ISNULL(AL_PIS, 0) AS AL_PIS, ISNULL(AL_COFINS, 0) AS AL_COFINS, ISNULL(DS_UNIDADE, 'UN') AS DS_UNIDADE, NR_INDICE " &
                                                      "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = ? AND CD_ITEM = ?", Codigo_Entrada, Codigo_Item)
            ' An item not found in the entry ends the routine with no message.
            If Item.EOF Then
                Item.Close()
                Exit Sub
            End If
            Dim Valor_Unitario As Double = CDbl(Val(Item.Fields("VL_UNITARIO").Value))
            Dim Custo_Operacao_Item As Double = CDbl(Val(Item.Fields("VL_CUSTO_OPERACAO").Value))
            Dim Descricao_Item As String = Convert.ToString(Item.Fields("DS_MATERIAL").Value)
            Dim Unidade_Item As String = Convert.ToString(Item.Fields("DS_UNIDADE").Value)
            ' The ISNULL defaults make a missing rate count as 0; for example 1.65 + 7.6 gives
            ' 9.25.
            Dim PIS_Cofins As Double = CDbl(Item.Fields("AL_PIS").Value) + CDbl(Item.Fields("AL_COFINS").Value)
            Dim Indice As String = Convert.ToString(Item.Fields("NR_INDICE").Value)
            Item.Close()

            ' Takes the newest kardex cost row (highest CD_CONTADOR) with origin 1 for this entry
            ' and product.
            Dim Custo_Medio As Double = CDbl(Val(Busca_Valor_Parametros("SELECT TOP 1 VL_CUSTO_MEDIO FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO WHERE CD_LANCAMENTO = ? AND CD_MATERIAL = ? AND CD_ORIGEM = 1 ORDER BY CD_CONTADOR DESC", Codigo_Entrada, Codigo_Produto)))
            Dim Custo As Double
            ' "1" selects average cost and "2" the unit price. Any other value, including empty,
            ' selects the item's operation cost.
            Select Case Forma_Calculo
                Case "1"
                    Custo = Custo_Medio
                    ' A zero cost only produces a warning; the calculation carries on with it.
                    If Custo <= 0 Then MsgBox("ATENÇÃO!!!" & vbCrLf & vbCrLf & "Valor do Custo para Cálculo do Markup Igual a 0 [Zero]!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Case "2"
                    Custo = Valor_Unitario
                Case Else
                    Custo = Custo_Operacao_Item
            End Select

            Dim Material As Recordset = Executar_Consulta("SELECT ISNULL(AL_ICMS_DENTRO_UF, 0) AS AL_ICMS_DENTRO_UF, ISNULL(NR_PERCENTUAL_RED_ICMS, 0) AS NR_PERCENTUAL_RED_ICMS, ISNULL(VL_VENDA, 0) AS VL_VENDA, " &
                                                          "ISNULL(NR_LUCRO_ESTIMADO, 0) AS NR_LUCRO_ESTIMADO, ISNULL(NR_LUCRO_MINIMO_ESTIMADO, 0) AS NR_LUCRO_MINIMO_ESTIMADO, ISNULL(NR_LUCRO_ESTIMADO_SUBGRUPO, 0) AS NR_LUCRO_ESTIMADO_SUBGRUPO, ISNULL(NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, 0) AS NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO " &
                                                          "FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = ?", Codigo_Produto)
            Dim ICMS As Double = CDbl(Material.Fields("AL_ICMS_DENTRO_UF").Value)
            ' A 33.33% reduction on 18% ICMS leaves 18 - 6 = 12.
            If ICMS > 0 AndAlso CDbl(Material.Fields("NR_PERCENTUAL_RED_ICMS").Value) > 0 Then ICMS -= ICMS * (CDbl(Material.Fields("NR_PERCENTUAL_RED_ICMS").Value) / 100)
            If Not ICMS_Venda Then ICMS = 0
            Dim Valor_Venda_Produto As Double = CDbl(Material.Fields("VL_VENDA").Value)
            ' The profit rates come from the product's own values when set, else from its
            ' subgroup, else they stay as the branch values.
            If CDbl(Material.Fields("NR_LUCRO_ESTIMADO").Value) > 0 Then
                Lucro_Estimado = CDbl(Material.Fields("NR_LUCRO_ESTIMADO").Value)
                Lucro_Minimo = CDbl(Material.Fields("NR_LUCRO_MINIMO_ESTIMADO").Value)
            ElseIf CDbl(Material.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value) > 0 Then
                Lucro_Estimado = CDbl(Material.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value)
                Lucro_Minimo = CDbl(Material.Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value)
            End If
            Material.Close()

            Dim Valor_Markup As Double
            Dim Valor_Minimo As Double
            If Trim(Regra_Markup) <> "" Then
                ' @VL_CUSTO_MEDIO_KARDEX is replaced before @VL_CUSTO_MEDIO because the shorter
                ' token is a prefix of the longer one. Remaining @ signs are dropped so other
                ' tokens read as columns of the markup view. InvariantCulture keeps a dot decimal,
                ' so cost 10.5 turns "@VL_CUSTO_MEDIO * 1.5" into "10.5 * 1.5".
                Dim Substituir As Func(Of String, String) = Function(Regra) Replace(Replace(Replace(Regra, "@VL_CUSTO_MEDIO_KARDEX", Custo_Medio.ToString(Globalization.CultureInfo.InvariantCulture)),
                                                                                         "@VL_OUTRAS_DESPESAS", "0"), "@VL_CUSTO_MEDIO", Custo.ToString(Globalization.CultureInfo.InvariantCulture)).Replace("@", "")
                ' The rules are evaluated by the database against this item's row in the markup
                ' view. An empty minimum rule becomes the constant 0.
                Dim Regras As Recordset = Executar_Consulta("SELECT " & Substituir(Regra_Markup) & " AS VL_REGRA, " & If(Trim(Regra_Minimo) = "", "0", Substituir(Regra_Minimo)) & " AS VL_REGRA_MINIMO " &
                                                            "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE CD_ENTRADA = ? AND CD_ITEM = ?", Codigo_Entrada, Codigo_Item)
                If Not Regras.EOF Then
                    Valor_Markup = CDbl(Val(Regras.Fields("VL_REGRA").Value))
                    ' A minimum rule giving 0 or less falls back to the markup times the minimum
                    ' profit; for example 30 at 10% gives 3.
                    Valor_Minimo = If(CDbl(Val(Regras.Fields("VL_REGRA_MINIMO").Value)) > 0, CDbl(Regras.Fields("VL_REGRA_MINIMO").Value), Valor_Markup * (Lucro_Minimo / 100))
                End If
                Regras.Close()
            Else
                ' For cost 10, ICMS 12, PIS/COFINS 9.25, fixed expenses 10 and profit 30, the
                ' divisor is (100 - 61.25) / 100 = 0.3875, giving 25.81. Percentages adding up to
                ' 100 give a Double division by zero.
                Valor_Markup = Custo / ((100 - (ICMS + PIS_Cofins + Despesas_Fixas + Lucro_Estimado)) / 100)
                Valor_Minimo = Custo / ((100 - (ICMS + PIS_Cofins + Despesas_Fixas + Lucro_Minimo)) / 100)
            End If
            ' Both prices are rounded the same way, using the branch's rounding setting.
            Valor_Markup = Arredonda_Valor(Valor_Markup, Arredondamento)
            Valor_Minimo = Arredonda_Valor(Valor_Minimo, Arredondamento)

            ' The fields are split on ";" in this order. Position 1 holds the markup price and
            ' position 2 the minimum, and those are the only two read back below. The entity name
            ' is cut to 100 characters.
            txt_DescCampo = Valor_Venda_Produto & ";" & Valor_Markup & ";" & Valor_Minimo & ";" & Valor_Unitario & ";" & Lucro_Estimado & ";" & Despesas_Fixas & ";" & Custo & ";" & ICMS & ";" & PIS_Cofins &
                            ";" & Numero_Documento & ";" & Mid(Entidade, 1, 100) & ";" & Codigo_Produto & " - " & Descricao_Item & ";" & Unidade_Item & ";" & Regra_Markup & ";" & Indice

            ' frm_Nome tells the markup screen which form called it, and must be set before the
            ' screen is shown.
            frm_Nome = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Reprocessar_Markup)
            ' An empty txt_DescCampo after the screen closes means nothing is saved.
            If Trim(txt_DescCampo) = "" Then Exit Sub

            Dim Campos() As String = Split(txt_DescCampo, ";")
            ' CDbl reads the numbers with the same culture that formatted them into the string
            ' above.
            Valor_Markup = CDbl(Campos(1))
            Valor_Minimo = CDbl(Campos(2))

            Executar_Consulta("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = ?, VL_VENDA = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_MATERIAL = ?", Valor_Minimo, Valor_Markup, Codigo_Produto)
            ' The MD5 is recorded after the price update so it matches the new row.
            GravarMD5($"CD_MATERIAL = {Codigo_Produto}", "TBL_MATERIAIS", "")
            ' The history keeps the product's previous price as VL_ANTERIOR and the confirmed
            ' markup as VL_ATUALIZADO; the tax and freight columns are stored as 0.
            Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP (CD_MATERIAL, CD_USUARIO, DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, VL_ANTERIOR, VL_ATUALIZADO, VL_ULTIMA_COMPRA, VL_ICMS, VL_PIS, VL_COFINS, VL_FRETE, VL_OUTRAS, NR_PR_LUCRO, NR_PR_DESPESAS_FIXAS, DS_MOTIVO) " &
                              "VALUES (?, ?, GETDATE(), ?, ?, ?, ?, ?, 0, 0, 0, 0, 0, ?, ?, 'GERADO VIA MARKUP')",
                              Codigo_Produto, CLng(Codigo_Usuario), Convert.ToString(Numero_Documento), Mid(Entidade, 1, 100), Valor_Venda_Produto, Valor_Markup, Valor_Unitario, Lucro_Estimado, Despesas_Fixas)

            ' Cleared so the next call or screen does not read these values.
            txt_DescCampo = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
