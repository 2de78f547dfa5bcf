' Fills fields of the quick-order form from database lookups for a single-item order. It picks the
' tax operation code (CME) by comparing the customer's state with the state shown on the main
' form, copies the ICMS reduction for the product type and state, applies the customer's special
' price and discount for a payment method, and shows a profit-margin readout for companies of type
' 3. Each routine reads codes typed into text boxes and exits quietly when a required one is not
' numeric. It writes progress to the main form's status bar, calling DoEvents so the bar repaints,
' and sends any exception to Trata_Erros with the method name. Queries are built by concatenating
' those values and are opened through Abrir_RecordSet on CnBanco with client-side cursors, so
' RecordCount is known right after opening.
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Funções Pedidos Avulsos"

    ''' <summary>
    ''' Fills txt_CME and lbl_CME by trying four sources in turn: company-specific material
    ''' settings, the material itself, its subgroup, and finally the branch. The first source with a
    ''' numeric code in the chosen column wins, and the method returns at once. The DUF columns are
    ''' used when the customer's state equals the main form's state; otherwise the FUF columns are
    ''' used. A source that has a row but no numeric code in the chosen column falls through to the
    ''' next source.
    ''' </summary>
    Private Sub Busca_Natureza()

        Try

            Dim dsUF As String = frm_Principal.st_UF.Text
            Dim DsUF_Entidade As String = Nothing
            If IsNumeric(txt_Cliente.Text) Then
                ' Gets the customer's state by joining the entity to its city. When txt_Cliente is
                ' not numeric, DsUF_Entidade stays Nothing, so the comparison with dsUF normally
                ' fails and the FUF columns are read.
                DsUF_Entidade = retornarValorConsulta(Of String)(String.Format("SELECT DS_UF FROM TBL_ENTIDADES INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE WHERE CD_ENTIDADE = {0}", txt_Cliente.Text), Nothing, False)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            Application.DoEvents()

            ' Receives the material's subgroup code in the second step and feeds the subgroup
            ' query in the third step. If the material has no subgroup, it keeps its starting
            ' value and the subgroup query looks up that code instead.
            Dim Cd_Estado As String = 0

            Dim CD_MATERIAL As String = txt_Produto.Text
            Dim SQL As String

            ' Without a numeric product code no lookup runs, and only the status text is reset to
            ' "Pronto.".
            If IsNumeric(CD_MATERIAL) Then

                ' First source: material settings specific to the current company
                ' (Codigo_Empresa).
                Dim RsMC As New Recordset : With RsMC
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & CD_MATERIAL & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsMC, SQL) : SQL = String.Empty

                    If CBool(.RecordCount > 0) Then
                        If DsUF_Entidade = dsUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                ' Moves focus on as if the user had pressed Tab, but only while
                                ' the box accepts input. The branch-level step further down does
                                ' not do this.
                                If txt_CME.Enabled Then SendKeys.Send("{TAB}")
                                ' Only this first source clears txt_DescCampo on success.
                                txt_DescCampo = ""
                                ' The early exits return before the status bar is reset at the
                                ' end, so after a match the "Aguarde..." text stays shown.
                                .Close() : RsMC = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                If txt_CME.Enabled Then SendKeys.Send("{TAB}")
                                txt_DescCampo = ""
                                .Close() : RsMC = Nothing
                                Exit Sub
                            End If
                        End If

                    End If

                    Fechar_Recordset(RsMC)
                End With

                ' Second source: the codes stored on the material record. This step also captures
                ' CD_SUBGRUPO for the next step.
                Dim RsMaterial As New Recordset : With RsMaterial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & CD_MATERIAL
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsMaterial, SQL) : SQL = String.Empty

                    If CBool(.RecordCount > 0) Then

                        ' Read before the state comparison, so the subgroup is kept even when this
                        ' step finds no usable code and falls through.
                        If Not IsDBNull(.Fields("CD_SUBGRUPO").Value) Then Cd_Estado = .Fields("CD_SUBGRUPO").Value

                        If DsUF_Entidade = dsUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                If txt_CME.Enabled Then SendKeys.Send("{TAB}")
                                .Close()
                                RsMaterial = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                If txt_CME.Enabled Then SendKeys.Send("{TAB}")
                                .Close()
                                RsMaterial = Nothing
                                Exit Sub
                            End If
                        End If

                    End If

                    Fechar_Recordset(RsMaterial)
                End With

                ' Third source: defaults of the material's subgroup, keyed by the code captured in
                ' the previous step.
                Dim RsSubGrupo As New Recordset : With RsSubGrupo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Cd_Estado
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsSubGrupo, SQL) : SQL = String.Empty

                    If CBool(.RecordCount > 0) Then
                        If DsUF_Entidade = dsUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                If txt_CME.Enabled Then SendKeys.Send("{TAB}")
                                .Close()
                                RsSubGrupo = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                If txt_CME.Enabled Then SendKeys.Send("{TAB}")
                                .Close()
                                RsSubGrupo = Nothing
                                Exit Sub
                            End If
                        End If

                    End If

                    Fechar_Recordset(RsSubGrupo)
                End With

                ' Last source: defaults of the current branch (Codigo_Filial). This is used when
                ' neither the material nor its subgroup supplies a code.
                Dim RsEmpresa As New Recordset : With RsEmpresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEmpresa, SQL) : SQL = String.Empty

                    If CBool(.RecordCount > 0) Then
                        If DsUF_Entidade = dsUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                .Close()
                                RsEmpresa = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                .Close()
                                RsEmpresa = Nothing
                                Exit Sub
                            End If
                        End If

                    End If

                    Fechar_Recordset(RsEmpresa)
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch Ex As Exception
            ' Any failure, including a conversion error on a field value, ends the lookup here.
            ' txt_CME keeps whatever it held before.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the ICMS reduction percentage into txt_PrReducao when a reduction row exists for the
    ''' product's type and the customer's state. When no row exists, the box keeps its previous
    ''' value.
    ''' </summary>
    Private Sub Get_Reducao_ICMS()

        Try

            'Verifica se existe Produto
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo do Produto."
            Application.DoEvents()

            ' Product type comes from TBL_MATERIAIS. If the type is not numeric, no reduction
            ' lookup is done.
            Dim Tipo_Produto As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando UF do Cliente."
            Application.DoEvents()

            ' The state is taken from the order identified by lbl_Cod, not from txt_Cliente, so it
            ' reflects the customer already saved on the order.
            Dim DsUf As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")

            If CBool(IsNumeric(Tipo_Produto)) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Configuração de Redução de ICMS."
                Application.DoEvents()

                ' Counting first ensures txt_PrReducao is only overwritten when a matching row
                ' exists for this type and state.
                If Busca_Count("TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & Tipo_Produto & " AND DS_UF = '" & DsUf & "'") > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Redução de Icms."
                    Application.DoEvents()

                    txt_PrReducao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RED_ICMS", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & Tipo_Produto & " AND DS_UF = '" & DsUf & "'", "", "")

                End If

            End If

            ' No DoEvents follows, so the "Pronto." text appears when the form next repaints.
            frm_Principal.st_Status.Text = "Pronto."


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Applies a customer's special price and discount. The payment method is chosen first. The
    ''' condition is then searched at three levels, from most to least specific: product, product
    ''' subgroup, and customer-wide. The unit price is replaced only when the found VL_VENDA is
    ''' above zero. The discount percentage is always copied, and the discount value is recomputed
    ''' from the resulting unit price.
    ''' </summary>
    Private Sub Get_Condicao_Especial()

        ' Declared outside the Try so the Catch block can close it if an error occurs while it is
        ' open.
        Dim RsEntidades As Recordset = Nothing
        Try

            Dim SQL As String

            'Verifica se existe Produto
            If CBool(IsNumeric(txt_Produto.Text) = False) Then Exit Sub

            'Verifica se existe FrPagto 
            If CBool(IsNumeric(txt_FrPagto.Text) = False) Then Exit Sub

            'Verifica se existe Cliente
            If CBool(IsNumeric(txt_Cliente.Text) = False) Then Exit Sub

            Dim CD_FORMA_PAGAMENTO As String = ""

            '*************************************************************************************************
            'Pesquisar Forma Pagamento Geral
            '*************************************************************************************************

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            Application.DoEvents()

            ' A customer-wide "general" condition (X_GERAL_CONDICAO_ESPECIAL = 1) supplies its own
            ' payment method. That method then takes precedence over the one typed in txt_FrPagto.
            CD_FORMA_PAGAMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & txt_Cliente.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")

            '*************************************************************************************************
            'Pesquisar Forma Pagamento
            '*************************************************************************************************

            'Verifica se existe FrPagto da relacionada ao cliente
            If CBool(IsNumeric(CD_FORMA_PAGAMENTO)) = False Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()

                ' Only reached without a general condition. It returns the typed payment code when
                ' the customer has any condition for it, and returns nothing numeric otherwise,
                ' which ends the method below.
                CD_FORMA_PAGAMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")", "", "")

            End If

            'Verifica se existe FrPagto da relacionada ao cliente
            If CBool(IsNumeric(CD_FORMA_PAGAMENTO)) = False Then Exit Sub

            '*************************************************************************************************
            'Pesquisar Condição Especial por Forma de Pagamento + Cliente + Produto
            '*************************************************************************************************

            frm_Principal.st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()

            ' The same recordset object is reused for every level and closed before each reopen.
            RsEntidades = New Recordset : With RsEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                        "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEntidades, SQL) : SQL = String.Empty

                If .RecordCount > 0 Then


                    ' A VL_VENDA of zero or less keeps the unit price already on screen, so a row
                    ' can grant only a discount.
                    If CDbl(.Fields("VL_VENDA").Value) > 0 Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value

                    txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value
                    ' Discount value = unit price × percentage / 100. For example, a price of 50
                    ' with PR_DESCONTO 10 gives 5.
                    txt_VlDesconto_Produto.Text = CDbl(txt_VlUnitario.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100
                    lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value

                Else

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    Application.DoEvents()

                    ' When the product has no numeric subgroup, only the customer-wide search is
                    ' made.
                    Dim CD_SUBGRUPO As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                    'Verifica se existe SubGrupo relacionado ao produto
                    If CBool(IsNumeric(CD_SUBGRUPO)) Then

                        ' The recordset still holds the empty product-level result and must be
                        ' closed before being opened again.
                        If .State = 1 Then .Close() 'Verifica se a conexão encontra-se ativa, se estiver esta será fechada
                        '*************************************************************************************************
                        'Pesquisar Condição Especial por Forma de Pagamento + Cliente + SubGrupo
                        '*************************************************************************************************

                        SQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                                "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO & ") AND (CD_SUBGRUPO = " & CD_SUBGRUPO & ")"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEntidades, SQL) : SQL = String.Empty

                    End If
                        ' When the subgroup is not numeric, the recordset still holds the empty
                        ' product-level query. The IsNumeric test sends that case straight to the
                        ' customer-wide search.
                        If IsNumeric(CD_SUBGRUPO) AndAlso .RecordCount > 0 Then

                            If CDbl(.Fields("VL_VENDA").Value) > 0 Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value

                            txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value
                            txt_VlDesconto_Produto.Text = CDbl(txt_VlUnitario.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100
                            lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value

                        Else
                            '*************************************************************************************************
                            'Pesquisar Condição Especial por Forma de Pagamento + Cliente
                            '*************************************************************************************************
                            If .State = 1 Then .Close() 'Verifica se a conexão encontra-se ativa, se estiver esta será fechada

                            ' Customer-wide rows are those tied to neither a subgroup nor a
                            ' material, so product and subgroup rows cannot match here.
                            SQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                                 "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO & ")  AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEntidades, SQL)

                            If .RecordCount > 0 Then

                                If CDbl(.Fields("VL_VENDA").Value) > 0 Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value

                                txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value
                                txt_VlDesconto_Produto.Text = CDbl(txt_VlUnitario.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100
                                lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value

                            End If
                        End If

                End If

                ' Closing is reached whichever level matched, or when none did.
                .Close() : RsEntidades = Nothing
            End With

            ' Runs after the price and discount boxes may have changed, including when no level
            ' matched. The early exits above skip it.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Closes the recordset only if it was created and is open, then reports the error.
            If RsEntidades IsNot Nothing AndAlso RsEntidades.State = 1 Then RsEntidades.Close()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For companies of type 3 only, shows in lbl_VlGerencial the second sale value, the management
    ''' cost, and a margin percentage for the product. These figures come from the margin index for
    ''' the customer's state and the current ICMS rate. It needs a numeric product, customer and
    ''' customer state, and a unit price above zero.
    ''' </summary>
    Private Sub Get_Indice_Margem_Lucro()

        Try

            'Apenas Tipo 3
            If CBool(Cod_Tipo_Empresa <> 3) Then Exit Sub

            'Verifica se existe Produto
            If CBool(IsNumeric(txt_Produto.Text) = False) Then Exit Sub

            'Verifica se existe Cliente
            If CBool(IsNumeric(txt_Cliente.Text) = False) Then Exit Sub

            ' CDbl raises an error on an empty or non-numeric price. That error is caught and
            ' reported rather than ending the method silently.
            If CDbl(txt_VlUnitario.Text) <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código UF Entidade."
            Application.DoEvents()

            ' The numeric state code of the customer, not the state abbreviation, keys the margin
            ' index.
            Dim Cd_Estado As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ESTADO", "SEL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

            If CBool(IsNumeric(Cd_Estado) = False) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Indíce Margem de Lucro."
            Application.DoEvents()

            Dim RsEntidade As New Recordset : With RsEntidade
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The rate is converted to a number and any decimal comma is replaced by a dot for
                ' the SQL literal. For example, a rate written as 17,5 becomes 17.5.
                Dim SQL As String = "SELECT NR_MARGEM, VL_CUSTO_GERENCIAL, VL_VENDA_DOIS FROM DBO.SEL_MATERIAIS_INDICE_MARGEM_LUCRO " &
                                    "WHERE CD_MATERIAL = " & txt_Produto.Text & " AND CD_ESTADO = " & Cd_Estado & " AND AL_ICMS = " & Replace(CDbl(txt_Aliquota_ICMS.Text), ",", ".")
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsEntidade, SQL) : SQL = String.Empty

                If CBool(.RecordCount > 0) Then
                    Dim Margem As String = ""


                    ' First step: the part of the unit price given by NR_MARGEM percent. For
                    ' example, a price of 100 with NR_MARGEM 80 gives 80.
                    Margem = CDbl(txt_VlUnitario.Text) * (CDbl(.Fields("NR_MARGEM").Value) / 100)

                    ' Second step: how far that amount exceeds the management cost, as a
                    ' percentage. For example, 80 against a cost of 60 gives (80 / 60 − 1) × 100 ≈
                    ' 33.33. A cost of zero makes the division undefined.
                    Margem = ((CDbl(Margem) / CDbl(.Fields("VL_CUSTO_GERENCIAL").Value)) - 1) * 100
                    ' The label is built in three parts with different decimal places: seven for
                    ' the second sale value, five for the cost and two for the margin.
                    Me.lbl_VlGerencial.Text = "Vl. Venda Dois: " & Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                    Me.lbl_VlGerencial.Text = Me.lbl_VlGerencial.Text & "  Vl. Custo Gerencial: " & Format(CDbl(.Fields("VL_CUSTO_GERENCIAL").Value), "#,#####0.00000")
                    Me.lbl_VlGerencial.Text = Me.lbl_VlGerencial.Text & "  Margem Lucro: " & Format(CDbl(Margem), "#,##0.00")

                End If

                ' When no index row matches, the label keeps its earlier text, and only the
                ' recordset is closed.
                .Close()
                RsEntidade = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Errors from missing fields or conversions are reported together with the method
            ' name.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
