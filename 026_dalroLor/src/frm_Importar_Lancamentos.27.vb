' Handles the import of entries into invoices and service orders. The code builds UPDATE
' statements that write discount, total and freight values back to invoice item or service rows,
' and scales an item's discount, freight and other values to the quantity being billed. It adds
' the quantity to bill, taken from TMP_IMPORTAR_LANCAMENTOS, to the quantities already billed on
' service-order materials and services, with each table's update trigger turned off during that
' update. It loads the tax-rate fields for each document type chosen in cmb_Tipo, blocks billing
' more than the remaining quantity in the grid, and turns the salesperson inputs on or off.
Imports System.Text
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Atualizar descontos"
    Private Sub AtualizarItensRateadosNotaFaturamento(totalDescontoNota As Decimal, itensRecalculados As List(Of ItemLancamento), codigoLancamento As Integer, totalDescontoNotaRateado As Decimal)

        ' Items whose Servico flag is True go to the service list and the rest go to the product
        ' list, so each item lands in exactly one of the two.
        Dim itensServicoRecalculo = itensRecalculados.Where(Function(x) x.Servico).ToList
        Dim itensProdutoRecalculo = itensRecalculados.Where(Function(x) x.Servico = False).ToList
#Region "SQL Comum"

#End Region

#Region "Atualizar itens produtos"

        itensRecalculados.ToList.ForEach(Sub(item)

                                         End Sub)

#End Region

    End Sub
    ''' <summary>
    ''' Returns a T-SQL UPDATE ... FROM statement for one item of one entry. The target table
    ''' depends on item.Servico: TBL_NOTAS_FATURAMENTO_SERVICOS for services and
    ''' TBL_NOTAS_FATURAMENTO_ITENS for products, under the alias ITEM_NOTA. Every decimal value
    ''' goes through FormatDecimalValue before it is placed in the text.
    ''' </summary>
    Private Function RetornarSqlAtualizacaoDescontosItens(codigoLancamento As Integer, codigoItem As Integer, item As ItemLancamento) As String

        Dim SQL As New StringBuilder

        SQL.AppendLine("UPDATE ITEM_NOTA")
        SQL.AppendLine($"SET VL_DESCONTO_ITEM = {FormatDecimalValue(item.ValorDesconto)}")
        SQL.AppendLine($"  ,VL_TOTAL =  {FormatDecimalValue(item.ValorTotal)}")
        ' Only product rows also get the prorated discount and freight columns, so a service
        ' update touches just VL_DESCONTO_ITEM and VL_TOTAL.
        If Not item.Servico Then
            SQL.AppendLine($"{vbTab},VL_DESCONTO_RATEADO = {FormatDecimalValue(item.ValorDescontoRateado)}")
            SQL.AppendLine($"{vbTab},VL_FRETE = {FormatDecimalValue(item.ValorFrete)}")
        End If

        ' The SET list uses the alias ITEM_NOTA, so the UPDATE must name the alias while the real
        ' table appears only here in the FROM clause.
        SQL.AppendLine($"FROM TBL_NOTAS_FATURAMENTO_{If(item.Servico, "SERVICOS", "ITENS")} ITEM_NOTA")
        ' Both keys are required, so only rows with this item code inside this entry are changed.
        ' The trailing AND joins this line to the next one.
        SQL.AppendLine($"WHERE ITEM_NOTA.CD_ITEM = {codigoItem} AND")
        SQL.AppendLine($"      ITEM_NOTA.CD_LANCAMENTO = {codigoLancamento} ")

        Return SQL.ToString()

    End Function
#End Region
#Region "Lancamento de produção"
    ''' <summary>
    ''' Recalcula os valores do item proporcionalmente à quantidade a faturar.
    ''' </summary>
    Private Function RecalcularItem(item As ItemLancamento, quantidadeItensLancamento As Integer) As ItemLancamento
        ' A zero quantity would make every per-unit division below fail, so the item is returned
        ' untouched.
        If item.Quantidade = 0 Then
            Return item
        End If
        ' Each value is split per unit and then multiplied by the quantity to bill. For example,
        ' Quantidade 10, QuantidadeFaturar 4 and ValorDesconto 50 give 50 / 10 * 4 = 20. Both
        ' discounts are scaled even for a full billing, where the factor is simply 1.
        item.ValorDescontoRateado = (item.ValorDescontoRateado / item.Quantidade) * item.QuantidadeFaturar
        item.ValorDesconto = (item.ValorDesconto / item.Quantidade) * item.QuantidadeFaturar
        ' When the whole quantity is billed, freight and other values already match it, so the
        ' method returns before scaling them.
        If item.Quantidade = item.QuantidadeFaturar Then
            Return item
        End If
        ' Reached only for a partial billing. With Quantidade 10, QuantidadeFaturar 4 and
        ' ValorFrete 30, the freight becomes 12.
        item.ValorFrete = (item.ValorFrete / item.Quantidade) * item.QuantidadeFaturar
        item.ValorOutras = (item.ValorOutras / item.Quantidade) * item.QuantidadeFaturar

        Return item
    End Function


#End Region
#Region "Atualiza Quantdidade Faturada material e serviço ordem de serviço"
    ''' <summary>
    ''' Sends one batch that turns off the item trigger, runs the update and turns the trigger back
    ''' on, so the trigger does not fire for these rows. Each call adds NR_QUANTIDADE_FATURAR again,
    ''' so calling it twice for the same temp rows counts the quantity twice.
    ''' </summary>
    Private Sub AtualizaQuantidadeFaturadaMaterialOrdemServico()

        Dim SQL As New StringBuilder
        Dim vRepositorio As New RepositorioBase

        ' This must come before the UPDATE inside the same batch, or the trigger would run for
        ' every changed row.
        SQL.AppendLine("ALTER TABLE TBL_ORDEM_SERVICO_ITENS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGATUALIZAR ")
        SQL.AppendLine("UPDATE TBL_ORDEM_SERVICO_ITENS  SET ")
        ' The quantity is added to the stored value, not written over it. For example, a billed
        ' quantity of 3 plus 2 to bill gives 5.
        SQL.AppendLine($"{vbTab}TBL_ORDEM_SERVICO_ITENS.NR_QUANTIDADE_FATURADA = TBL_ORDEM_SERVICO_ITENS.NR_QUANTIDADE_FATURADA + TMP.NR_QUANTIDADE_FATURAR")
        SQL.AppendLine($"FROM ")
        SQL.AppendLine($"{vbTab}TMP_IMPORTAR_LANCAMENTOS AS TMP")
        SQL.AppendLine($"WHERE TMP.CD_MATERIAL = TBL_ORDEM_SERVICO_ITENS.CD_MATERIAL")
        SQL.AppendLine($"{vbTab}AND TMP.CD_ITEM = TBL_ORDEM_SERVICO_ITENS.CD_ITEM")
        ' Temp rows are matched to service-order items by material, item and order. Here the entry
        ' code in the temp table serves as the order number.
        SQL.AppendLine($"{vbTab}AND TMP.CD_LANCAMENTO = TBL_ORDEM_SERVICO_ITENS.CD_ORDEM")
        ' lbl_Codigo.Text is placed in the SQL as it stands, so it must hold a numeric code or the
        ' statement fails. Only temp rows of the entry on screen are used.
        SQL.AppendLine($"{vbTab}AND TMP.CD_LANCAMENTO = {lbl_Codigo.Text}")
        ' This limits the rows to those imported by the current user, so temp rows left by other
        ' users are not applied.
        SQL.AppendLine($"{vbTab}AND TMP.CD_USUARIO = {Variaveis.Codigo_Usuario}")
        ' Turns the trigger back on at the end of the same batch so the table is left with it
        ' active.
        SQL.AppendLine($"ALTER TABLE TBL_ORDEM_SERVICO_ITENS ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGATUALIZAR")
        vRepositorio.Query(SQL.ToString)
    End Sub

    ''' <summary>
    ''' Does the same job as the material update, but for TBL_ORDEM_SERVICO_SERVICOS and its own
    ''' update trigger.
    ''' </summary>
    Private Sub AtualizaQuantidadeFaturadaServicoOrdemServico()

        Dim SQL As New StringBuilder
        Dim vRepositorio As New RepositorioBase

        SQL.AppendLine("ALTER TABLE TBL_ORDEM_SERVICO_SERVICOS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGATUALIZAR ")
        SQL.AppendLine("UPDATE TBL_ORDEM_SERVICO_SERVICOS  SET ")
        SQL.AppendLine($"{vbTab}TBL_ORDEM_SERVICO_SERVICOS.NR_QUANTIDADE_FATURADA = TBL_ORDEM_SERVICO_SERVICOS.NR_QUANTIDADE_FATURADA + TMP.NR_QUANTIDADE_FATURAR")
        SQL.AppendLine($"FROM ")
        SQL.AppendLine($"{vbTab}TMP_IMPORTAR_LANCAMENTOS AS TMP")
        ' The temp table stores the service code in its CD_MATERIAL column, so that column is
        ' matched against CD_SERVICO.
        SQL.AppendLine($"WHERE TMP.CD_MATERIAL = TBL_ORDEM_SERVICO_SERVICOS.CD_SERVICO")
        SQL.AppendLine($"{vbTab}AND TMP.CD_ITEM = TBL_ORDEM_SERVICO_SERVICOS.CD_ITEM")
        SQL.AppendLine($"{vbTab}AND TMP.CD_LANCAMENTO = TBL_ORDEM_SERVICO_SERVICOS.CD_ORDEM")
        SQL.AppendLine($"{vbTab}AND TMP.CD_LANCAMENTO = {lbl_Codigo.Text}")
        SQL.AppendLine($"{vbTab}AND TMP.CD_USUARIO = {Variaveis.Codigo_Usuario}")
        SQL.AppendLine($"ALTER TABLE TBL_ORDEM_SERVICO_SERVICOS ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGATUALIZAR")
        vRepositorio.Query(SQL.ToString)

    End Sub
#End Region
#Region "Inicializar Valores"
    ''' <summary>
    ''' Fills the form-level tax-rate fields for one item based on cmb_Tipo.SelectedIndex. Rates are
    ''' strings that use a comma as the decimal separator. Any index outside 0 to 5 leaves every
    ''' field unchanged.
    ''' </summary>
    Private Sub InicializarValores(ByVal codigoImportacao As Integer, ByVal codigoLancamento As Integer, ByVal codigoMaterial As Integer, ByVal codigoItem As Integer, ByVal Servico As Boolean)

        Select Case cmb_Tipo.SelectedIndex
            Case 0

                'Inicializa Impostos
                If IsNumeric(codigoImportacao) Then

                    ' Case 0 first resets every rate, including ICMS reduction, PIS and COFINS.
                    ' Get_Aliquota_ICMS is given the import code here, while the other cases pass
                    ' the entry code.
                    Aliquota_ICMS = "0,00"
                    Get_Aliquota_ICMS(codigoMaterial, codigoImportacao, Cod_CME, False)
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"
                    Pr_Reducao_ICMS = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"

                    'Aliquota Importação
                    Aliquota_ICMS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_ISS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ISS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_INSS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_INSS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_IRRF = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_IRRF", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_CSLL = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_CSLL", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_ICMS_ST = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_Margem_ST = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                Else

                    Aliquota_ICMS = "0,00"
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"
                    Pr_Reducao_ICMS = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"

                End If

                ' For products only, Get_Impostos runs after the rates are set. The same step
                ' closes every case.
                If Servico = False Then
                    Get_Impostos(False, codigoMaterial)

                End If

            Case 1
                'Inicializa Impostos
                If IsNumeric(codigoImportacao) Then

                    ' Case 1 takes ICMS from Get_Aliquota_ICMS with the entry code and reads the
                    ' other rates from the temp row. PIS and COFINS come from the PR_PIS and
                    ' PR_COFINS columns.
                    Get_Aliquota_ICMS(codigoMaterial, codigoLancamento, Cod_CME, False)
                    Aliquota_ISS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ISS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_INSS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_INSS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_IRRF = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_IRRF", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_CSLL = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_CSLL", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_ICMS_ST = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_Margem_ST = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Al_PIS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Al_COFINS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                Else

                    ' Unlike case 0, this reset leaves Pr_Reducao_ICMS as it is.
                    Aliquota_ICMS = "0,00"
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"
                End If

                If Servico = False Then
                    Get_Impostos(False, codigoMaterial)

                End If
            Case 2
                'Inicializa Impostos
                If IsNumeric(codigoImportacao) Then
                    ' In case 2, products get ICMS from Get_Aliquota_ICMS and zero service taxes.
                    ' Services have ICMS, PIS and COFINS zeroed before Get_Impostos_Servicos fills
                    ' their rates.
                    If Servico = False Then
                        Get_Aliquota_ICMS(codigoMaterial, codigoLancamento, Cod_CME, False)
                        Aliquota_ISS = "0,00"
                        Aliquota_INSS = "0,00"
                        Aliquota_IRRF = "0,00"
                        Aliquota_CSLL = "0,00"
                        Aliquota_ICMS_ST = "0,00"
                        Aliquota_Margem_ST = "0,00"
                    Else
                        Al_PIS = "0"
                        Al_COFINS = "0"
                        Aliquota_ICMS = "0,00"
                        Get_Impostos_Servicos(codigoMaterial, codigoLancamento, Cod_CME)

                        ' Substitution ICMS and its margin are zeroed after Get_Impostos_Servicos,
                        ' so services always end with both at zero.
                        Aliquota_ICMS_ST = "0,00"
                        Aliquota_Margem_ST = "0,00"
                    End If
                Else

                    ' In this branch only ICMS, PIS and COFINS are reset, and the other rates keep
                    ' their previous values.
                    Aliquota_ICMS = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"

                End If
                'Pegar e Inserir o Ipi
                If Servico = False Then
                    Get_Impostos(False, codigoMaterial)
                End If
            ' Case 3 follows case 2, except that service items keep their earlier PIS and COFINS
            ' because those fields are not zeroed here.
            Case 3
                'Inicializa Impostos
                If IsNumeric(codigoImportacao) Then
                    If Servico = False Then
                        Get_Aliquota_ICMS(codigoMaterial, codigoLancamento, Cod_CME, False)
                        Aliquota_ISS = "0,00"
                        Aliquota_INSS = "0,00"
                        Aliquota_IRRF = "0,00"
                        Aliquota_CSLL = "0,00"
                        Aliquota_ICMS_ST = "0,00"
                        Aliquota_Margem_ST = "0,00"
                    Else
                        Aliquota_ICMS = "0,00"
                        Get_Impostos_Servicos(codigoMaterial, codigoLancamento, Cod_CME)

                        Aliquota_ICMS_ST = "0,00"
                        Aliquota_Margem_ST = "0,00"
                    End If
                Else

                    Aliquota_ICMS = "0,00"
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"

                End If
                'Pegar e Inserir o Ipi
                If Servico = False Then
                    Get_Impostos(False, codigoMaterial)
                End If
            Case 4
                'Inicializa Impostos
                If IsNumeric(codigoImportacao) Then

                    ' Case 4 takes only ICMS from the temp row and zeroes the service and
                    ' substitution rates. PIS and COFINS keep their values in this branch.
                    Aliquota_ICMS = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & codigoImportacao & " AND CD_ITEM = " & codigoItem & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"

                Else

                    Aliquota_ICMS = "0,00"
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"

                End If
                If Servico = False Then
                    Get_Impostos(False, codigoMaterial)
                End If
            Case 5
                'Inicializa Impostos
                If IsNumeric(codigoImportacao) Then

                    ' Case 5 takes ICMS from Get_Aliquota_ICMS and zeroes every other rate in both
                    ' branches.
                    Get_Aliquota_ICMS(codigoMaterial, codigoLancamento, Cod_CME, False)
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"

                Else

                    Aliquota_ICMS = "0,00"
                    Aliquota_ISS = "0,00"
                    Aliquota_INSS = "0,00"
                    Aliquota_IRRF = "0,00"
                    Aliquota_CSLL = "0,00"
                    Aliquota_ICMS_ST = "0,00"
                    Aliquota_Margem_ST = "0,00"
                    Al_PIS = "0"
                    Al_COFINS = "0"

                End If

                If Servico = False Then
                    Get_Impostos(False, codigoMaterial)
                End If
        End Select

    End Sub
#End Region
#Region "Valida celula "
    ''' <summary>
    ''' Runs only for imports into the two invoice forms when type index 3 is selected, and an empty
    ''' cell is skipped. CDec raises an exception if the cell text is not a number.
    ''' </summary>
    Private Sub dgv_Detalhamento_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.RowValidated

        If frm_Importar = "frm_Notas_Faturamento" OrElse frm_Importar = "frm_Notas_Faturamento_NFSe" Then
            If cmb_Tipo.SelectedIndex = 3 Then
                If dgv_Detalhamento.Rows(e.RowIndex).Cells("NR_QUANTIDADE_FATURAR").EditedFormattedValue.ToString() <> "" Then
                    'Conferir valores
                    Dim quantidadeEditada As Decimal = CDec(dgv_Detalhamento.Rows(e.RowIndex).Cells("NR_QUANTIDADE_FATURAR").EditedFormattedValue.ToString())

                    ' The edited amount comes from the validated row, but the billed quantity and
                    ' the total quantity are read from the current row.
                    Dim quantidadeFaturada As Decimal = CDec(dgv_Detalhamento.CurrentRow.Cells("NR_QUANTIDADE_FATURADA").Value)
                    Dim quantidade As Decimal = CDec(dgv_Detalhamento.CurrentRow.Cells("NR_QUANTIDADE").Value)

                    ' Equal sums are allowed. With a quantity of 10 and 7 already billed, editing
                    ' 3 passes (10), while editing 4 gives 11 and is rejected.
                    If (quantidadeFaturada + quantidadeEditada) > quantidade Then
                        MsgBox("A soma do valor faturado e valor a faturar não pode ser maior que a quantidade!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' The value is reset to zero instead of being capped, so the user must
                        ' type a valid amount again.
                        dgv_Detalhamento.CurrentRow.Cells("NR_QUANTIDADE_FATURAR").Value = "0,00"
                    End If
                End If
            End If
        End If

    End Sub

#End Region

    Private Sub X_Vendedor_Tela_CheckedChanged(sender As Object, e As EventArgs) Handles X_Vendedor_Tela.CheckedChanged
        ' When checked, the code clears and disables all salesperson inputs, and passes an empty
        ' message to Provider_Erro for txt_Vendedor so no stale error mark stays next to the
        ' disabled box.
        If X_Vendedor_Tela.Checked = True Then
            txt_Vendedor.Text = ""
            txt_Vendedor.Enabled = False
            lbl_Vendedor.Enabled = False
            lbl_Vendedor.Text = ""
            btn_Vendedor.Enabled = False
            lab_Vendedor.Enabled = False
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
        Else
            ' Unchecking only turns the controls back on. The cleared code and name are not
            ' restored.
            txt_Vendedor.Enabled = True
            btn_Vendedor.Enabled = True
            lab_Vendedor.Enabled = True
            lbl_Vendedor.Enabled = True
        End If
    End Sub

    Private Sub txt_Vendedor_TextChanged(sender As Object, e As EventArgs) Handles txt_Vendedor.TextChanged

    End Sub
End Class
