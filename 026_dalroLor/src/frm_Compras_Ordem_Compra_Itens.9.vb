' Helper routines for the purchase-order item form. They query the database through the shared ADO
' connection CnBanco and write the results into form controls or into shared variables such as
' Pr_Pis, Pr_Cofins, Usa_Controle_Natureza_Estoque, the decimal-place counts and
' Nr_Fator_Conversao. Each routine follows the same pattern: open a client-side recordset with
' Abrir_RecordSet, read it, close it, and send any exception with the method name to Trata_Erros
' instead of raising it. Most of them update st_Status and call DoEvents first so the status text
' repaints before the query blocks. The product-dependent lookups all read txt_Produto, and
' Conversao_Unidade reads the quantity and unit price the other routines fill in.
Imports ADODB

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renumbers the items of the order in ed_Ordem_Compra as 1, 2, 3… in their current CD_ITEM
    ''' order, which closes gaps; items 1, 3 and 7 become 1, 2 and 3. When the codes are distinct
    ''' positive integers, the k-th smallest code is at least k. So the new number never exceeds the
    ''' old one, and an update never lands on a code that a later row still holds.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim rcItens As Recordset = New Recordset
            Dim Sql As String

            With rcItens

                .ActiveConnection = CnBanco
                ' A client-side cursor gives a usable RecordCount, and it keeps the codes as they
                ' were first read while the updates below change the table.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Val turns empty or non-numeric text into 0, so a blank order field selects order
                ' 0 rather than failing.
                Sql = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " & Val(ed_Ordem_Compra.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rcItens, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    Dim ITEM_UPT As Integer

                    ITEM_UPT = 1

                    .MoveFirst()

                    Do While Not .EOF

                        ' The row is located by the old CD_ITEM value from the snapshot, not by
                        ' its new number.
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS SET CD_ITEM = " & ITEM_UPT & " WHERE (CD_ORDEM_COMPRA = " & Val(ed_Ordem_Compra.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' The counter advances once per row read, so the numbering depends only on
                        ' the order of the rows, not on their old values.
                        ITEM_UPT = ITEM_UPT + 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            rcItens = Nothing

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the header alignment of both grids. Columns are addressed by position first and then by
    ''' name, so reordering designer columns changes which headers the index-based lines affect.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_NCM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_INTELIGENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With AutoGenerateColumns off, binding a data source later fills only the columns
            ' already defined, which keeps the positions used above stable.
            dgv_Detalhamento.AutoGenerateColumns = False

            dgv_UltimaCompra.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_UltimaCompra.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_UltimaCompra.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaCompra.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaCompra.AutoGenerateColumns = False
        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the company's tax regime in TBL_EMPRESAS and then picks the matching PIS/COFINS rates
    ''' from TBL_IMPOSTOS into Pr_Pis and Pr_Cofins.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos()
        Try

            Dim Tipo_Tributacao As String

            st_Status.Text = "Aguarde... Buscando Tipo Tributação Empresa"
            System.Windows.Forms.Application.DoEvents()

            ' The regime code comes back as text and is converted below, so a non-numeric value
            ' makes CDbl throw. Control then passes to the catch and the previous rates stay in
            ' place.
            Tipo_Tributacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TRIBUTACAO", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")

            st_Status.Text = "Aguarde... Buscando Aliquotas Pis/Cofins"
            System.Windows.Forms.Application.DoEvents()

            Dim rsImpostos As Recordset = New Recordset

            With rsImpostos

                Dim Sql As String

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT PR_PIS_LUCRO_REAL, PR_COFINS_LUCRO_REAL, PR_PIS_PRESUMIDO, PR_COFINS_PRESUMIDO FROM DBO.TBL_IMPOSTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsImpostos, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    ' Regime 1 selects the LUCRO_REAL columns and 2 the PRESUMIDO columns. For
                    ' example, regime 2 with PR_PIS_PRESUMIDO 0.65 sets Pr_Pis to 0.65; any other
                    ' regime gives zero rates.
                    If CDbl(Tipo_Tributacao) = 1 Then
                        Pr_Pis = .Fields("PR_PIS_LUCRO_REAL").Value
                        Pr_Cofins = .Fields("PR_COFINS_LUCRO_REAL").Value
                    ElseIf CDbl(Tipo_Tributacao) = 2 Then
                        Pr_Pis = .Fields("PR_PIS_PRESUMIDO").Value
                        Pr_Cofins = .Fields("PR_COFINS_PRESUMIDO").Value
                    Else
                        Pr_Pis = 0
                        Pr_Cofins = 0
                    End If
                Else
                    ' When the company has no TBL_IMPOSTOS row, both rates are zero rather than
                    ' left unchanged.
                    Pr_Pis = 0
                    Pr_Cofins = 0
                End If

                .Close()
            End With

            rsImpostos = Nothing

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills txt_AliquotaICMS for the product, reading the branch and supplier from
    ''' frm_Compras_Ordem_Compra. Which lookup runs depends on what Verifica_UF_Filial_Entidade
    ''' returns, whether the rate found so far is positive, and whether the supplier is a
    ''' contributor.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try

            ' Without a numeric product code, nothing is looked up and the status text is left as
            ' it was. The code is also concatenated into SQL below.
            If Not IsNumeric(txt_Produto.Text) Then : Exit Sub : End If

            Dim X_Contribuinte As Long = 0

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            System.Windows.Forms.Application.DoEvents()

            ' A supplier counts as a non-contributor only when NR_IE is exactly "ISENTO". Any
            ' other value, including an empty one, sets the flag to 1.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Compras_Ordem_Compra.txt_Fornecedor.Text), "", "") = "ISENTO" Then
                X_Contribuinte = 0
            Else
                X_Contribuinte = 1
            End If

            If Verifica_UF_Filial_Entidade(frm_Compras_Ordem_Compra.txt_Filial.Text, frm_Compras_Ordem_Compra.txt_Fornecedor.Text) = True Then
                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                System.Windows.Forms.Application.DoEvents()
                ' The product's own in-state rate is tried first. The views below are consulted
                ' only when this value is zero or negative.
                txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                ' CDbl throws on empty or non-numeric text. In that case the catch runs and the
                ' status is not reset to "Pronto.".
                If CDbl(txt_AliquotaICMS.Text) <= 0 Then
                    If Verifica_UF_Filial_Entidade(frm_Compras_Ordem_Compra.txt_Filial.Text, frm_Compras_Ordem_Compra.txt_Fornecedor.Text) = True Then
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        System.Windows.Forms.Application.DoEvents()
                        txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Val(frm_Compras_Ordem_Compra.lbl_Cod.Text), "", "")
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        System.Windows.Forms.Application.DoEvents()
                        ' For a contributor supplier the AL_ICMS_FORA rate is used; for an
                        ' "ISENTO" supplier the AL_ICMS_DENTRO column of the same supplier view is
                        ' used.
                        If X_Contribuinte = 1 Then
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Val(frm_Compras_Ordem_Compra.lbl_Cod.Text), "", "")
                        Else
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Val(frm_Compras_Ordem_Compra.lbl_Cod.Text), "", "")
                        End If
                    End If
                End If
            Else
                ' The product table is not queried on this branch. Whatever rate the field already
                ' holds is kept when positive, and it is replaced from the views only when zero or
                ' negative.
                If CDbl(txt_AliquotaICMS.Text) <= 0 Then
                    If Verifica_UF_Filial_Entidade(frm_Compras_Ordem_Compra.txt_Filial.Text, frm_Compras_Ordem_Compra.txt_Fornecedor.Text) = True Then
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        System.Windows.Forms.Application.DoEvents()
                        txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Val(frm_Compras_Ordem_Compra.lbl_Cod.Text), "", "")
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        System.Windows.Forms.Application.DoEvents()
                        ' Same contributor rule as above: contributor uses AL_ICMS_FORA,
                        ' non-contributor uses AL_ICMS_DENTRO, both taken from the supplier view.
                        If X_Contribuinte = 1 Then
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Val(frm_Compras_Ordem_Compra.lbl_Cod.Text), "", "")
                        Else
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Val(frm_Compras_Ordem_Compra.lbl_Cod.Text), "", "")
                        End If
                    End If
                End If
            End If

            ' Runs after the rate is written so the field shows in the form's standard format.
            Formata_Campos()

            st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the company flag X_NATUREZA_ESTOQUE_USUARIO into Usa_Controle_Natureza_Estoque as 1 or
    ''' 0. The other two selected columns are not used here.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            System.Windows.Forms.Application.DoEvents()

            Dim RcEmpresa As Recordset = New Recordset
            Dim Sql As String = ""

            With RcEmpresa

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RcEmpresa, Sql)
                Sql = String.Empty

                ' There is no RecordCount check here. If the company has no row, reading a field
                ' at EOF raises an ADO error, the catch runs and the flag keeps its previous
                ' value.
                If .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                .Close()
            End With

            RcEmpresa = Nothing

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the branch's decimal places for quantity and unit price and applies them as display
    ''' formats to the detail grid.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            Dim RcEmpresa As Recordset = New Recordset
            Dim Sql As String

            With RcEmpresa

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Val(frm_Compras_Ordem_Compra.txt_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RcEmpresa, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' A row whose field is not numeric, such as Null, leaves the current count
                    ' untouched instead of resetting it.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value
                    End If
                Else
                    ' When the branch has no row, both counts fall back to 2.
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                If Numero_Casas_Decimais_Quantidade > 0 Then
                    ' The count becomes a standard numeric format string, so 3 gives "n3" and
                    ' 1234.5 is displayed with three decimals and group separators for the current
                    ' culture. A count of 0 or less leaves the existing format in place.
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()
            End With

            RcEmpresa = Nothing

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Suggests a unit price for the product from the most recent purchase at Codigo_Filial. The
    ''' search is narrowed to the supplier in ed_Fornecedor when X_Sugerir_Valor_Compra_Fornecedor
    ''' is True.
    ''' </summary>
    Private Sub Get_Valor_Ultima_Compra()
        Try

            If Not IsNumeric(txt_Produto.Text) Then : Exit Sub : End If

            st_Status.Text = "Aguarde... Pesquisando Valor Última Compra."
            System.Windows.Forms.Application.DoEvents()

            Dim rcUltiMacompra As Recordset = New Recordset
            Dim Sql As String

            With rcUltiMacompra

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If X_Sugerir_Valor_Compra_Fornecedor = True Then
                    ' Newest emission date comes first, and on the same date the higher CD_ENTRADA
                    ' wins, so TOP 1 picks a single deterministic row.
                    Sql = "SELECT TOP 1 VL_UNITARIO, VL_UNITARIO_CONVERTIDO FROM DBO.SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS WHERE (CD_MATERIAL = " & txt_Produto.Text & ") AND (CD_FILIAL =" & Codigo_Filial & " ) AND (CD_FORNECEDOR = " & Val(ed_Fornecedor.Text) & " ) ORDER BY DT_EMISSAO  DESC, CD_ENTRADA DESC"
                Else
                    Sql = "SELECT TOP 1 VL_UNITARIO, VL_UNITARIO_CONVERTIDO FROM DBO.SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS WHERE (CD_MATERIAL = " & txt_Produto.Text & ") AND (CD_FILIAL =" & Codigo_Filial & " ) ORDER BY DT_EMISSAO DESC , CD_ENTRADA DESC"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rcUltiMacompra, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' The converted price is preferred whenever it is positive. With
                    ' VL_UNITARIO_CONVERTIDO 2.50 and VL_UNITARIO 25.00, the field gets 2.50. With
                    ' no matching purchase the field is left unchanged.
                    If .Fields("VL_UNITARIO_CONVERTIDO").Value > 0 Then
                        txt_VlUnitario.Text = .Fields("VL_UNITARIO_CONVERTIDO").Value
                    Else
                        txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                    End If
                    Formata_Campos()
                End If

                .Close()
            End With

            rcUltiMacompra = Nothing

            st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the unit in txt_Unidade_Conversao and stores its factor in Nr_Fator_Conversao. It
    ''' then shows the quantity multiplied by the factor and the unit price divided by it.
    ''' </summary>
    Private Sub Conversao_Unidade()
        Try

            ' A non-numeric unit code clears the labels, hides them and sets the factor to 0
            ' before any query runs.
            If Not IsNumeric(txt_Unidade_Conversao.Text) Then
                lbl_Unidade_Conversao.Text = ""
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_NrQuantidade_Convertida.Visible = False
                lbl_VlUnitario_Convertido.Visible = False
                Nr_Fator_Conversao = 0 : Exit Sub : End If

            st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
            System.Windows.Forms.Application.DoEvents()

            Dim rcUnidades As Recordset = New Recordset
            Dim Sql As String

            With rcUnidades

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & txt_Unidade_Conversao.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rcUnidades, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                    ' The description and factor are written here first; the converted values are
                    ' appended further down.
                    lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                Else
                    lbl_Unidade_Conversao.Text = ""
                    lbl_NrQuantidade_Convertida.Text = 0
                    lbl_VlUnitario_Convertido.Text = 0
                    lbl_NrQuantidade_Convertida.Visible = False
                    lbl_VlUnitario_Convertido.Visible = False
                    ' The recordset is closed here because Exit Sub skips the Close further down.
                    ' An unknown unit gives the same reset as a non-numeric code.
                    Nr_Fator_Conversao = 0 : .Close() : Exit Sub
                End If

                .Close()
            End With

            rcUnidades = Nothing

            st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."
            System.Windows.Forms.Application.DoEvents()

            ' A positive factor is required so the division cannot be by zero. With quantity 10,
            ' price 50 and factor 12, the labels get 120 and about 4.1667. Non-numeric quantity or
            ' price text makes CDbl throw and ends in the catch.
            If IsNumeric(txt_Unidade_Conversao.Text) And CDbl(Nr_Fator_Conversao) > 0 Then
                lbl_NrQuantidade_Convertida.Text = CDbl(txt_NrQuantidade.Text) * CDbl(Nr_Fator_Conversao)
                lbl_VlUnitario_Convertido.Text = CDbl(txt_VlUnitario.Text) / CDbl(Nr_Fator_Conversao)
            End If

            Formata_Campos()

            ' Built after Formata_Campos, so the appended figures use the label text as it stands
            ' after that call.
            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "

            st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)), Me.Name, Nothing)
        End Try
    End Sub

End Class
