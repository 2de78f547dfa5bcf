' Loads tax rates, order totals, a default salesperson and customer special pricing for the
' counter order form, reading through ADODB recordsets on ConexaoBd.CnBanco and writing the
' results into form-level fields and text boxes. Tax rates combine per-CME flags, company-wide
' rates and per-service overrides. Order totals are summed from TBL_PEDIDOS for the code in
' lbl_Cod and then formatted by Formata_Campos. Special pricing falls through from a
' material-level row to a subgroup row and then to a client-wide row. Every routine catches its
' own exceptions and reports them through Trata_Erros without rethrowing, so callers carry on with
' whatever values were already set.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region 

#Region "Funções e Subs"

    ''' <summary>
    ''' Each of the three rates is set only when the CME row flags that tax. The company rate is the
    ''' default, and for INSS and IRRF it is overridden by a positive per-service value. Example:
    ''' X_INSS is true, the company rate is 11 and the service PR_INSS is 3.5, so Aliquota_INSS
    ''' becomes 3.5. If the service PR_INSS is 0 or non-numeric, Aliquota_INSS stays 11.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(ByVal Cd_CME As String, ByVal Cd_Servico As String)
        Try
            Dim X_INSS As Boolean = False
            Dim X_IRRF As Boolean = False
            Dim X_CSLL As Boolean = False

            ' Zeroing first means an error raised before any rate is read leaves all three rates
            ' at zero, not at values from an earlier call.
            Aliquota_INSS = 0
            Aliquota_IRRF = 0
            Aliquota_CSLL = 0

            Dim TbNatureza As New Recordset
            With TbNatureza
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' A non-numeric code becomes the literal NULL, so the comparison matches no row
                ' and all three flags stay False.
                If IsNumeric(Cd_CME) = False Then Cd_CME = "NULL"
                Dim Sql As String = "SELECT X_CSLL, X_INSS, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " & Cd_CME
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNatureza, Sql)
                Sql = String.Empty

                ' Only the first returned row is read, and a missing CME row means no tax applies.
                If .RecordCount > 0 Then
                    X_INSS = !X_INSS
                    X_CSLL = !X_CSLL
                    X_IRRF = !X_IRRF
                Else
                    X_INSS = False
                    X_IRRF = False
                    X_CSLL = False
                End If
                .Close()
            End With

            TbNatureza = Nothing

            Dim TbImpostos As New Recordset
            With TbImpostos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbImpostos, Sql)
                Sql = String.Empty

                ' Without a company tax row every rate is zero, whatever the CME flags say.
                If .RecordCount > 0 Then

                    Dim Ds_Impostos As New DataSet
                    ' The service configuration is fetched once and shared by the INSS and IRRF
                    ' checks, and only the first row of its first table is consulted.
                    Ds_Impostos = Get_Configuracoes_Materiais_Servicos(Cd_Servico)

                    If X_INSS = False Then
                        Aliquota_INSS = 0

                    Else
                        Aliquota_INSS = !PR_INSS_SERVICO

                        If Ds_Impostos.Tables.Count > 0 Then
                            If Ds_Impostos.Tables(0).Rows.Count > 0 Then
                                ' A null PR_INSS turns into an empty string and keeps the company
                                ' rate.
                                If IsNumeric(Ds_Impostos.Tables(0).Rows(0).Item("PR_INSS").ToString) AndAlso CDbl(Ds_Impostos.Tables(0).Rows(0).Item("PR_INSS").ToString) > 0 Then
                                    Aliquota_INSS = Ds_Impostos.Tables(0).Rows(0).Item("PR_INSS").ToString
                                End If
                            End If
                        End If

                    End If

                    If X_IRRF = False Then
                        Aliquota_IRRF = 0

                    Else
                        Aliquota_IRRF = !PR_IRRF_SERVICO

                        If Ds_Impostos.Tables.Count > 0 Then
                            If Ds_Impostos.Tables(0).Rows.Count > 0 Then
                                If IsNumeric(Ds_Impostos.Tables(0).Rows(0).Item("PR_IRRF").ToString) AndAlso CDbl(Ds_Impostos.Tables(0).Rows(0).Item("PR_IRRF").ToString) > 0 Then
                                    Aliquota_IRRF = Ds_Impostos.Tables(0).Rows(0).Item("PR_IRRF").ToString
                                End If
                            End If
                        End If

                    End If

                    If X_CSLL = False Then
                        Aliquota_CSLL = 0

                    Else
                        ' CSLL takes only the company rate and has no per-service override.
                        Aliquota_CSLL = !PR_CSSL_SERVICO
                    End If

                Else
                    Aliquota_CSLL = 0
                    Aliquota_INSS = 0
                    Aliquota_IRRF = 0

                End If

                .Close()
            End With

            TbImpostos = Nothing

        Catch ex As System.Exception
            ' Nothing is rethrown here, so the caller continues with whatever rates were assigned
            ' before the failure.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Returns silently when the order code label is not numeric.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais do Pedido."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Sql As String
            ' Closes the shared total recordset if it is open (State 1), so Abrir_RecordSet can
            ' reopen it with the new query.
            With TbOrcamentos_Total
                If .State = 1 Then .Close()
            End With

            ' The two subqueries take FCP-ST from the order's items and the service discount from
            ' its services. Weights and quantity are wrapped in ISNULL, so a Null in those fields
            ' reads as zero.
            Sql = "SELECT " & _
                  "ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, " & _
                  "ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS, " & _
                  "ISNULL(SUM(VL_DESCONTO_SERVICO),0) AS VL_DESCONTO_SERVICO_PEDIDO, " & _
                  "ISNULL(SUM(VL_FRETE),0) AS VL_FRETE, " & _
                  "ISNULL(SUM(VL_OUTRAS),0) AS VL_OUTRAS, " & _
                  "ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS, " & _
                  "ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO, " & _
                  "ISNULL(SUM(VL_PRE_EMPREGO),0) AS VL_PRE_EMPREGO, " & _
                  "ISNULL(SUM(VL_PRODUTOS),0) AS VL_MATERIAIS, " & _
                  "ISNULL(SUM(VL_SERVICOS),0) AS VL_SERVICOS, " & _
                  "ISNULL(SUM(VL_BASE_ICMS),0) AS VL_BASE_ICMS, " & _
                  "ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, " & _
                  "ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, " & _
                  "ISNULL(SUM(VL_IPI),0) AS VL_IPI, " & _
                  "ISNULL(SUM(VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST, " & _
                  "ISNULL(SUM(VL_TOTAL),0) AS VL_TOTAL, " & _
                  "ISNULL(SUM(VL_DESCONTO_PIS_COFINS),0) AS VL_DESCONTO_PIS_COFINS, " & _
                  "ISNULL(SUM(NR_PESO_BRUTO),0) AS NR_PESO_BRUTO, " & _
                  " ISNULL(SUM(NR_PESO_LIQUIDO),0) AS NR_PESO_LIQUIDO, " & _
                  "ISNULL(SUM(NR_QUANTIDADE),0) AS NR_QUANTIDADE, " & _
                  "ISNULL((SELECT SUM(VL_FCP_ST) FROM TBL_PEDIDOS_ITENS WHERE TBL_PEDIDOS_ITENS.CD_PEDIDO = TBL_PEDIDOS.CD_PEDIDO), 0) AS VL_FCP_ST ," & _
                  "ISNULL((SELECT SUM(VL_DESCONTO) FROM TBL_PEDIDOS_SERVICOS WHERE TBL_PEDIDOS_SERVICOS.CD_PEDIDO = TBL_PEDIDOS.CD_PEDIDO), 0) AS VL_DESCONTO_SERVICO, " & _
                  "ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO, " & _
                  "ISNULL(SUM(VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO, " & _
                  "ISNULL(SUM(VL_BASE_CBS),0) AS VL_BASE_CBS, " & _
                  "ISNULL(SUM(VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL, " & _
                  "ISNULL(SUM(VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL, " & _
                  "ISNULL(SUM(VL_CBS),0) AS VL_CBS " & _
                  "FROM DBO.TBL_PEDIDOS " & _
                  "WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") GROUP BY TBL_PEDIDOS.CD_PEDIDO"

            ' Grouping by the order key yields at most one row. If the order has no row, the field
            ' reads below hit end of file, raise, and are reported by the Catch.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrcamentos_Total, Sql)
            Sql = String.Empty

            With TbOrcamentos_Total
                .Requery()

                ' The item discount is kept in the form-level field Vl_Desconto_Itens as well as
                ' being shown in ed_Vl_Desconto_Produtos.
                Vl_Desconto_Itens = !VL_DESCONTO_ITENS

                ed_VlProdutos.Text = !VL_MATERIAIS
                ed_VlBase_ICMS_Subst.Text = !VL_BASE_ICMS_SUBST
                ed_VlICMS_Subst.Text = !Vl_ICMS_SUBST
                ed_VlTotalNF.Text = !VL_TOTAL
                ed_VlIPI.Text = !VL_IPI
                ed_NrItens.Text = !NR_ITENS
                ed_VlServicos.Text = !VL_SERVICOS
                ' The volumes box shows the summed quantity NR_QUANTIDADE.
                txt_NrVolumes.Text = !NR_QUANTIDADE
                txt_NrPeso_Bruto.Text = !NR_PESO_BRUTO
                txt_NrPeso_Liquido.Text = !NR_PESO_LIQUIDO
                ed_VlFcpSt.Text = !VL_FCP_ST
                ed_Vl_Desconto_Produtos.Text = !VL_DESCONTO_ITENS
                ' This box takes the subquery total from TBL_PEDIDOS_SERVICOS, not the
                ' VL_DESCONTO_SERVICO_PEDIDO sum taken from the order row.
                ed_Vl_Desconto_Servico.Text = !VL_DESCONTO_SERVICO
                ed_ValorBaseImpostoSeletivo.Text = !VL_BASE_IMPOSTO_SELETIVO
                ed_ValorBaseIbsCbs.Text = !VL_BASE_CBS
                Dim VL_IMPOSTO_SELETIVO = !VL_IMPOSTO_SELETIVO
                ed_ValorIbsMunicipal.Text = !VL_IBS_MUNICIPAL
                ed_ValorIbsEstadual.Text = !VL_IBS_ESTADUAL
                ed_ValorCbs.Text = !VL_CBS
                ed_ValorImpostoSeletivo.Text = VL_IMPOSTO_SELETIVO
            End With

            ' Formata_Campos runs only after every total box has been filled.
            Call Formata_Campos()

            Call Loading_Fim(False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Validates the order configuration, then fills the salesperson by priority: first the
    ''' internal salesperson from the user's configuration, then the user's own salesperson code,
    ''' and otherwise blank fields.
    ''' </summary>
    Private Sub Get_Configuracoes_Pedidos_Local()
        Try
            Call ValidarConfiguracoesPedidos(Me)

            ' txt_Vendedor_Validating is called directly with a fresh CancelEventArgs to reuse its
            ' lookup, and the Cancel flag it may set is not inspected.
            Dim e As New CancelEventArgs

            If CodigoVendedorInternoConfigUsuario > 0 Then

                ' frm_Chamou is set to this form's name before the configured-salesperson lookup
                ' runs.
                frm_Chamou = Me.Name
                ObterVendedorInternoConfiguracaoDoUsuario()
                txt_Vendedor_Validating(Me, e)

            ElseIf Codigo_Usuario_Vendedor > 0 Then

                txt_Vendedor.Text = Codigo_Usuario_Vendedor
                txt_DescCampo = ""

                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                txt_Vendedor_Validating(Me, e)

            Else
                txt_Vendedor.Text = ""
                lbl_Vendedor.Text = ""

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Requires numeric product, payment-form and client codes, and otherwise returns without
    ''' changing anything.
    ''' </summary>
    Private Sub Get_Condicao_Especial()
        Dim TbCondicoes As Recordset = Nothing
        Try
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) = False Then Exit Sub
            If IsNumeric(txt_Cliente.Text) = False Then Exit Sub

            Dim Fr_Pagto As String = ""

            'GERAL
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            Application.DoEvents()
            ' A general special condition for the client supplies its own payment form, and that
            ' value drives every later query even if it differs from txt_FrPagto.
            Fr_Pagto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & txt_Cliente.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")

            If IsNumeric(Fr_Pagto) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()

                Fr_Pagto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")", "", "")

                ' Possui_Condicao_Especial is set only on this path, and only to True. This method
                ' never resets it.
                If IsNumeric(Fr_Pagto) = True AndAlso Fr_Pagto <> 0 Then
                    Possui_Condicao_Especial = True

                End If

            End If

            ' With no usable payment form from either lookup the method stops and leaves the item
            ' fields as they were.
            If IsNumeric(Fr_Pagto) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()

            TbCondicoes = New Recordset
            Dim Sql As String
            With TbCondicoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & Fr_Pagto & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCondicoes, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    ' A positive VL_VENDA replaces the unit price, while zero keeps the price
                    ' already typed.
                    If CDbl(!VL_VENDA) > 0 Then
                        txt_VlUnitario.Text = !VL_VENDA
                    End If

                    txt_PrDescontoItem.Text = !PR_DESCONTO
                    ' The discount value uses the unit price after any replacement. Example: unit
                    ' price 20, quantity 3 and PR_DESCONTO 10 give (20 × 3) × 10 / 100 = 6. Only a
                    ' material-level match fills the percentage and value boxes. The subgroup and
                    ' client-wide matches set only the label.
                    txt_VlDescontoItem.Text = ((CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)) * CDbl(!PR_DESCONTO)) / 100
                    lbl_Desconto_especial.Text = !PR_DESCONTO

                Else

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    Application.DoEvents()

                    Dim Cd_SubGrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                    ' Without a numeric subgroup only the general-condition query below runs.
                    If IsNumeric(Cd_SubGrupo) = True Then

                        ' The material recordset is closed before it is reused for the subgroup
                        ' query.
                        If .State = 1 Then .Close()

                        Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & Fr_Pagto & ") AND (CD_SUBGRUPO = " & Cd_SubGrupo & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCondicoes, Sql)
                        Sql = String.Empty

                    End If
                        ' When the subgroup is non-numeric the recordset still holds the empty
                        ' material result, and the IsNumeric test sends control to the client-wide
                        ' query.
                        If IsNumeric(Cd_SubGrupo) AndAlso .RecordCount > 0 Then

                            If CDbl(!VL_VENDA) > 0 Then
                                txt_VlUnitario.Text = !VL_VENDA
                            End If

                            lbl_Desconto_especial.Text = !PR_DESCONTO

                        Else
                            If .State = 1 Then .Close()

                            ' Rows with neither subgroup nor material act as the client-wide
                            ' condition for this payment form.
                            Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & Fr_Pagto & ")  AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCondicoes, Sql)

                            If .RecordCount > 0 Then

                                If CDbl(!VL_VENDA) > 0 Then
                                    txt_VlUnitario.Text = !VL_VENDA
                                End If

                                lbl_Desconto_especial.Text = !PR_DESCONTO

                            End If

                        End If

                End If

                ' Closes whichever of the up to three queries was opened last. The Catch below
                ' closes it too if an error left it open.
                .Close()
            End With
            TbCondicoes = Nothing

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            If TbCondicoes IsNot Nothing AndAlso TbCondicoes.State = 1 Then TbCondicoes.Close()
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region
End Class
