' Loads, renumbers and shows the service items of one invoice entry, and prepares the item entry
' fields for display. It also looks up the customer's state code for that entry. Every query uses
' the entry code in ed_Lancamento, converted with CLng(Val(...)), so text with no leading digits
' becomes 0. Each routine writes its progress to st_Status and sends any exception to Trata_Erros
' with its own method name, so nothing propagates to the caller. Formata_Campos must clean the
' numeric fields before it converts them, and the grid header routine expects the columns that
' loading the grid creates.
Imports nMivorio.BD.Bibliotecas.Conexao
Imports dalroLor.ModuloGeral
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two passes: it first replaces any non-numeric text with a default, then reformats
    ''' each field and recomputes both item totals. The first pass is required because the CDbl
    ''' calls and multiplications further down would throw on text such as an empty string.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            'Apresenta o progresso do processo para o usuário.
            st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status label repaint before the rest of the routine runs on the UI
            ' thread. Other queued UI events can also run at this point.
            Application.DoEvents()

            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then
                ' An Integer is assigned to Text here and implicitly converted to the string "0".
                ' The same conversion applies to every default in this block.
                txt_VlUnitario_Moeda.Text = 0
            End If
            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then
                ed_VlTotal_Moeda.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = 0
            End If
            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_NrQuantidade.Text) Then
                ' Quantity defaults to 1, not 0, so a blank quantity makes the item total equal
                ' the unit price instead of zero.
                txt_NrQuantidade.Text = 1
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_AliquotaISS.Text) Then
                txt_AliquotaISS.Text = 0
            End If
            If Not IsNumeric(txt_AliquotaINSS.Text) Then
                txt_AliquotaINSS.Text = 0
            End If
            If Not IsNumeric(txt_AliquotaIRRF.Text) Then
                txt_AliquotaIRRF.Text = 0
            End If
            If Not IsNumeric(txt_AliquotaCSLL.Text) Then
                txt_AliquotaCSLL.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_PrComissao.Text) Then
                txt_PrComissao.Text = 0
            End If
            If Not IsNumeric(txt_VlCusto_Alimentacao.Text) Then
                txt_VlCusto_Alimentacao.Text = 0
            End If
            If Not IsNumeric(txt_VlTransporte.Text) Then
                txt_VlTransporte.Text = 0
            End If
            If Not IsNumeric(txt_VlSubContratado.Text) Then
                txt_VlSubContratado.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_VlDesconto.Text) Then
                txt_VlDesconto.Text = 0
            End If
            If Not IsNumeric(txt_PrDesconto.Text) Then
                txt_PrDesconto.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_ISS.Text) Then
                ed_TotalVl_ISS.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_INSS.Text) Then
                ed_TotalVl_INSS.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_IRRF.Text) Then
                ed_TotalVl_IRRF.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_Servicos.Text) Then
                ed_TotalVl_Servicos.Text = 0
            End If
            If Not IsNumeric(ed_TotalVlBase_ISS.Text) Then
                ed_TotalVlBase_ISS.Text = 0
            End If
            If Not IsNumeric(ed_TotalVlBase_INSS.Text) Then
                ed_TotalVlBase_INSS.Text = 0
            End If
            If Not IsNumeric(ed_TotalVlCSLL.Text) Then
                ed_TotalVlCSLL.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_Cofins.Text) Then
                ed_TotalVl_Cofins.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_PIS.Text) Then
                ed_TotalVl_PIS.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txt_PrRed_ISS.Text) Then
                txt_PrRed_ISS.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(ed_TotalVl_ISSRetido.Text) Then
                ed_TotalVl_ISSRetido.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_INSSRetido.Text) Then
                ed_TotalVl_INSSRetido.Text = 0
            End If
            If Not IsNumeric(ed_TotalVlCSLL_Retido.Text) Then
                ed_TotalVlCSLL_Retido.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_Cofins_Retido.Text) Then
                ed_TotalVl_Cofins_Retido.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_PIS_Retido.Text) Then
                ed_TotalVl_PIS_Retido.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_IRRF_Retido.Text) Then
                ed_TotalVl_IRRF_Retido.Text = 0
            End If
            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txtOutrasRetencoes.Text) Then
               txtOutrasRetencoes.Text = 0
            End If

            '****************************************************************
            'Valida se os campos estão com valores numéricos validos.        *
            '****************************************************************
            If Not IsNumeric(txtValorAssistenciaMedica.Text) Then
                txtValorAssistenciaMedica.Text = 0
            End If

            If Not IsNumeric(txtValorMateriais.Text) Then
                txtValorMateriais.Text = 0
            End If

            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then
                ed_ValorBaseImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then
                ed_ValorImpostoSeletivo.Text = 0
            End If
            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then
                ed_ValorBaseIbsCbs.Text = 0
            End If

            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then
                ed_ValorIbsMunicipal.Text = 0
            End If

            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then
                ed_ValorIbsEstadual.Text = 0
            End If

            If Not IsNumeric(ed_ValorCbs.Text) Then
                ed_ValorCbs.Text = 0
            End If

            'Formata Quantidade de Itens conforme Configuração contida no Instalador do Sistema
            Select Case Numero_Casas_Decimais_Quantidade
                'Formata Quantidade para 0 casas decimais.
                Case 0
                    ' The number of decimals comes from the configured
                    ' Numero_Casas_Decimais_Quantidade. Values outside 0 to 7 match no Case and
                    ' leave the text as typed. For example, 1234.5 with setting 2 becomes
                    ' "1,234.50", using the current culture's separators. The extra # signs in the
                    ' longer patterns do not change the grouping, which stays at three digits.
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                'Formata Quantidade para 1 casas decimais.
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                'Formata Quantidade para 2 casas decimais.
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                    'Formata Quantidade para 3 casas decimais.
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                'Formata Quantidade para 4 casas decimais.
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                    'Formata Quantidade para 5 casas decimais.
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                    'Formata Quantidade para 6 casas decimais.
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                    'Formata Quantidade para 7 casas decimais.
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            'Formata Valor Unitario do Item conforme Configuração contida no Instalador do Sistema
            Select Case Numero_Casas_Decimais_Vl_Unitario
                'Formata Valor Unitario para 0 casas decimais.
                Case 0
                    ' Both unit price fields share the Numero_Casas_Decimais_Vl_Unitario setting,
                    ' so the local and foreign currency prices always show the same precision.
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")
                'Formata Valor Unitario para 1 casas decimais.
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")
                'Formata Valor Unitario para 2 casas decimais.
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")
                    'Formata Valor Unitario para 3 casas decimais.
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")
                'Formata Valor Unitario para 4 casas decimais.
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")
                    'Formata Valor Unitario para 5 casas decimais.
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                    'Formata Valor Unitario para 6 casas decimais.
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")
                    'Formata Valor Unitario para 7 casas decimais.
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
            End Select

            ' The ISS reduction percentage always gets three decimals, whatever the configured
            ' precision is.
            txt_PrRed_ISS.Text = Format(CDbl(txt_PrRed_ISS.Text), "#,###0.000")

            ' "Standard" is the VB named numeric format: thousands separators and two decimal
            ' places. Rates, costs and totals therefore ignore the configurable precision used
            ' above.
            txt_AliquotaISS.Text = Format(txt_AliquotaISS.Text, "Standard")
            txt_AliquotaINSS.Text = Format(txt_AliquotaINSS.Text, "Standard")
            txt_AliquotaIRRF.Text = Format(txt_AliquotaIRRF.Text, "Standard")
            txt_AliquotaCSLL.Text = Format(txt_AliquotaCSLL.Text, "Standard")

            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            txt_VlSubContratado.Text = Format(txt_VlSubContratado.Text, "Standard")
            txt_VlCusto_Alimentacao.Text = Format(txt_VlCusto_Alimentacao.Text, "Standard")
            txt_VlTransporte.Text = Format(txt_VlTransporte.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            txtOutrasRetencoes.Text = Format(txtOutrasRetencoes.Text, "Standard")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_ISS.Text = Format(ed_TotalVl_ISS.Text, "Standard")
            ed_TotalVl_INSS.Text = Format(ed_TotalVl_INSS.Text, "Standard")
            ed_TotalVl_IRRF.Text = Format(ed_TotalVl_IRRF.Text, "Standard")
            ed_TotalVl_Servicos.Text = Format(ed_TotalVl_Servicos.Text, "Standard")
            ed_TotalVlBase_ISS.Text = Format(ed_TotalVlBase_ISS.Text, "Standard")
            ed_TotalVlBase_INSS.Text = Format(ed_TotalVlBase_INSS.Text, "Standard")
            ed_TotalVlCSLL.Text = Format(ed_TotalVlCSLL.Text, "Standard")
            ed_TotalVl_PIS.Text = Format(ed_TotalVl_PIS.Text, "Standard")
            ed_TotalVl_Cofins.Text = Format(ed_TotalVl_Cofins.Text, "Standard")
            ed_TotalVl_ISSRetido.Text = Format(ed_TotalVl_ISSRetido.Text, "Standard")
            ed_TotalVl_INSSRetido.Text = Format(ed_TotalVl_INSSRetido.Text, "Standard")
            ed_TotalVlCSLL_Retido.Text = Format(ed_TotalVlCSLL_Retido.Text, "Standard")
            ed_TotalVl_Cofins_Retido.Text = Format(ed_TotalVl_Cofins_Retido.Text, "Standard")
            ed_TotalVl_PIS_Retido.Text = Format(ed_TotalVl_PIS_Retido.Text, "Standard")
            ed_TotalVl_IRRF_Retido.Text = Format(ed_TotalVl_IRRF_Retido.Text, "Standard")

            txtValorAssistenciaMedica.Text = Format(txtValorAssistenciaMedica.Text, "Standard")

            txtValorMateriais.Text = Format(txtValorMateriais.Text, "Standard")

            'Calcula o Valor Total do Item da Nota(Quantidade * Valor Unitario)
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ' The product is computed from the text that was just reformatted, so rounding for
            ' display affects the stored total. With 2 decimals configured, a unit price of
            ' 1.23456 becomes "1.23", and a quantity of 3 gives 3.69 instead of 3.70368. The raw
            ' Double is written first and then reformatted to two decimals.
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            'Calcula o Valor Total do Item na Moeda(Quantidade * Valor Unitario na Moeda)
            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ' Uses the same quantity as the local total but the foreign currency unit price. It is
            ' rounded the same way, to two decimals.
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")

            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")

            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")

            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")


            ' "Pronto." is only reached when no exception occurred. After a failure the status
            ' keeps its "Aguarde..." text.
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The error text combines the exception message with the current method's name, found
            ' by reflection. Trata_Erros receives the form name and Nothing for its third
            ' argument.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the item query for the current entry, binds the result to dgv_Detalhamento through a
    ''' new BindingSource, and then restores the earlier selection. That selection uses the
    ''' form-level values Linha_Atual (row) and iTopRow (scroll position).
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Ds_Detalhamento As New DataSet
            Dim Bs_Detalhamento As New BindingSource
            Dim sComando As String

            sComando = "SELECT * " &
                       "FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS " &
                       "WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") " &
                       "ORDER BY CD_ITEM"

            'Apresenta o progresso do processo para o usuário.
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' Loading_Inicia is paired with Loading_Fim further down. If an exception occurs
            ' between the two, Loading_Fim is skipped.
            Call Loading_Inicia(False)

            ' The code below reads Tables("SEL_NOTAS_FATURAMENTO_SERVICOS"), so the table must
            ' exist under this exact name after the call. If it does not, reading TableName throws
            ' and control goes to the handler.
            Call Set_Data_Pesquisa(sComando, Ds_Detalhamento, "SEL_NOTAS_FATURAMENTO_SERVICOS", 0)

            Bs_Detalhamento.DataSource = Ds_Detalhamento
            Bs_Detalhamento.DataMember = Ds_Detalhamento.Tables("SEL_NOTAS_FATURAMENTO_SERVICOS").TableName

            ' Because the binding goes through a BindingSource, the grid reflects the DataSet
            ' table. Calling this routine again replaces the previous binding entirely.
            dgv_Detalhamento.DataSource = Bs_Detalhamento

            '****************************************************************
            '* Valida se Existe algum Registro na Grid.
            '****************************************************************
            If dgv_Detalhamento.RowCount = 0 Then
                'Apresenta o progresso do processo para o usuário.
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then

                'Limpa as seleções do grid.
                dgv_Detalhamento.ClearSelection()

                ' Only a negative Linha_Atual is screened out here. The row index must also be
                ' less than RowCount, and iTopRow must be a valid row. For example, Linha_Atual =
                ' 5 with three rows raises an exception that ends in Trata_Erros.
                If Linha_Atual >= 0 Then
                    'Remove a seleção do primeiro registro do grid.
                    dgv_Detalhamento.Rows(0).Selected = False
                    'Seleciona a ultima linha pesquisada ou inserida.
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    'Seleciona a célula como Ativa.
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    'faz com que o registro/linha selecionada seja apresentada de forma visível para o usuário.
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            ' Only called on the success path, which keeps it paired with the Loading_Inicia call
            ' above.
            Call Loading_Fim(False)

            'Apresenta o progresso do processo para o usuário.
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the entry's items to CD_ITEM 1, 2, 3 and so on, in their current CD_ITEM order,
    ''' closing any gaps. For example, items 1, 4, 7 become 1, 2, 3. Since the codes are processed
    ''' in ascending order, each new code is no larger than the old one. Earlier rows already hold
    ''' the numbers below it, so no UPDATE ever produces two rows with the same code.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Rst_Notas As New ADODB.Recordset
            Dim sComando As String

            With Rst_Notas

                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor location. It makes RecordCount reliable and
                ' keeps a local copy of the rows, so the UPDATEs run through CnBanco.Execute do
                ' not change the CD_ITEM values read in the loop.
                .CursorLocation = 3

                sComando = "SELECT * " & _
                           "FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " & _
                           "WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Notas, sComando)

                sComando = String.Empty

                ' With no items nothing is updated, and the recordset is simply closed.
                If .RecordCount > 0 Then

                    Dim iCdItem As Integer = 1

                    .MoveFirst()

                    'Passa por todos os itens da Nota e Atualiza o codigo sequencial dos Itens
                    Do Until .EOF

                        ' The WHERE clause matches on the old CD_ITEM taken from the local
                        ' recordset copy, and sets that row to the running counter iCdItem.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " & _
                                                  "SET CD_ITEM = " & iCdItem & " " & _
                                                  "WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM = " & _
                                                  .Fields("CD_ITEM").Value & ")")

                        iCdItem = iCdItem + 1

                        .MoveNext()

                    Loop

                End If

                ' Close is skipped if an UPDATE throws; the handler then receives the exception
                ' with the recordset still open.
                .Close()

            End With

            Rst_Notas = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the alignment of the first eight column headers: columns 0, 1 and 3 centered, 2 and 4
    ''' left, and 5 to 7 right. The grid must already have at least eight columns, or Columns.Item
    ''' throws and the handler is called.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            '****************************************************************
            '* Define o alinhamento dos Cabeçalhos das Colunas.
            '****************************************************************
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns.Item(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns.Item(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns.Item(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            '****************************************************************
            'Retira a Opção que diz que as Colunas Serão Criadas Automaticamente.
            '****************************************************************
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns DS_UF from the first row the view gives for the current entry, or an empty string on
    ''' any failure. On success the status label keeps its "Aguarde..." text, because this function
    ''' never sets "Pronto.".
    ''' </summary>
    Private Function Busca_UF_Cliente() As String

        Try

            'Apresenta o progresso do processo para o usuário.
            st_Status.Text = "Aguarde... Buscando UF Cliente."
            Application.DoEvents()

            Dim Rst_Parametros_Dados_Cliente As New ADODB.Recordset
            Dim sComando As String

            With Rst_Parametros_Dados_Cliente

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor, as in Atualiza_Item.
                .CursorLocation = 3

                sComando = "SELECT DS_UF " & _
                           "FROM DBO.SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO " & _
                           "WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Parametros_Dados_Cliente, sComando)

                sComando = String.Empty

                ' The Finally closes the recordset even when reading the field fails, and the
                ' exception then reaches the outer handler. Reading Fields when no row matched, or
                ' assigning a DBNull DS_UF to the String result, both end up there.
                Try
                    Busca_UF_Cliente = .Fields("DS_UF").Value
                Finally
                    .Close()
                End Try

            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' An empty string stands for both "no state found" and "error", so callers cannot tell
            ' the two apart from the return value.
            Busca_UF_Cliente = ""
        End Try

    End Function

End Class
