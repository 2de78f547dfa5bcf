Imports ADODB
Imports System.Data.SqlClient
Imports System.Data
Imports System.Reflection

Partial Public Class frm_Orcamentos_Servicos

    ' Decimal places of quantities and unit prices, from the branch settings read at start.
    Private Numero_Casas_Decimais_Quantidade As Integer = 2
    Private Numero_Casas_Decimais_Vl_Unitario As Integer = 2
    '//=============================================================================
    '//ROTINA...........: Formata_Campos
    '//DESCRIÇÃO........: Rotina para formatar os campos da tela.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub Formata_Campos()
        ' Formata_Campos first puts a default into every field that is not numeric, then formats
        ' quantity and unit prices to the branch's decimal places, formats the totals, and
        ' recomputes the line total. Because the defaults come first, the CDbl conversions further
        ' down do not fail on blank or invalid text.
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status text repaint before the rest of the work runs on the UI
            ' thread.
            Application.DoEvents()

            If Not IsNumeric(lbl_NrAltura.Text) Then
                lbl_NrAltura.Text = 0
            End If
            If Not IsNumeric(lbl_NrLargura.Text) Then
                lbl_NrLargura.Text = 0
            End If
            If Not IsNumeric(lbl_NrMetro_Quadrado.Text) Then
                lbl_NrMetro_Quadrado.Text = 0
            End If
            If Not IsNumeric(lbl_NrMetro_Quadrado_Calculado.Text) Then
                lbl_NrMetro_Quadrado_Calculado.Text = 0
            End If
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = 0
            End If
            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then
                ed_VlTotal_Moeda.Text = 0
            End If
            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = 0
            End If
            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If
            If Not IsNumeric(txt_NrQuantidade.Text) Then
                ' Quantity defaults to 1 rather than 0, so a blank quantity still gives a line
                ' total equal to the unit price.
                txt_NrQuantidade.Text = 1
            End If

            If Not IsNumeric(txt_AliquotaISS.Text) Then
                txt_AliquotaISS.Text = 0
            End If
            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_ISS.Text) Then
                ed_TotalVl_ISS.Text = 0
            End If
            If Not IsNumeric(ed_TotalVl_Servicos.Text) Then
                ed_TotalVl_Servicos.Text = 0
            End If
            If Not IsNumeric(txt_VlDesconto.Text) Then
                txt_VlDesconto.Text = 0
            End If
            If Not IsNumeric(txt_PrDesconto.Text) Then
                txt_PrDesconto.Text = 0
            End If

            ' Only 0 to 7 decimal places are handled, and any other value leaves the text as
            ' typed. The currency unit price follows the unit price setting.
            Select Case Numero_Casas_Decimais_Quantidade
                ' Example: with 3 decimal places a quantity of 1234.5 is shown with the
                ' "#,###0.000" pattern as 1,234.500, using the current culture's separators.
                Case Is = 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case Is = 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case Is = 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case Is = 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case Is = 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case Is = 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case Is = 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case Is = 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select
            Select Case Numero_Casas_Decimais_Vl_Unitario
                ' The unit price and the currency unit price always get the same number of decimal
                ' places, both taken from the unit price setting.
                Case Is = 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")
                Case Is = 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")
                Case Is = 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")
                Case Is = 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")
                Case Is = 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")
                Case Is = 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                Case Is = 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")
                Case Is = 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")

                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
            End Select

            ' The totals, ISS rate and discount fields use the "Standard" named format and are not
            ' affected by the branch decimal settings.
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_ISS.Text = Format(ed_TotalVl_ISS.Text, "Standard")
            ed_TotalVl_Servicos.Text = Format(ed_TotalVl_Servicos.Text, "Standard")
            txt_AliquotaISS.Text = Format(txt_AliquotaISS.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            ' Area path, taken when a square-metre value is present: line total = quantity × area
            ' × unit price, where area is height × width after the product minimums are applied.
            ' Example: height 0.5, width 0.8, minimum height 1, so area = 1 × 0.8 = 0.8; with a
            ' minimum area of 1 the area becomes 1; quantity 2 and unit price 10 then give 20.
            If CDbl(lbl_NrMetro_Quadrado.Text) > 0 Then
                Dim Nr_Altura As String
                Nr_Altura = lbl_NrAltura.Text

                Dim Nr_Largura As String
                Nr_Largura = lbl_NrLargura.Text

                Dim Nr_Metro_Quadrado As String
                Nr_Metro_Quadrado = lbl_NrMetro_Quadrado.Text

                'Verifica a Altura Minima_ Se a Altura Atual é Menor
                'atualiza o Altura pela Altura Minima Cadastrada.
                If (CDbl(Nr_Altura_Minima_Produto) > 0) AndAlso (CDbl(lbl_NrAltura.Text) < CDbl(Nr_Altura_Minima_Produto)) Then
                    ' Only the local copy is raised to the minimum. The height label keeps the
                    ' value as typed, and the same holds for the width below.
                    Nr_Altura = Nr_Altura_Minima_Produto
                End If
                'Verifica a Largura Minima_ Se a Largura Atual é Menor
                'atualiza o Largura pela Largura Minima Cadastrada.
                If (CDbl(Nr_Largura_Minima_Produto) > 0) AndAlso (CDbl(lbl_NrLargura.Text) < CDbl(Nr_Largura_Minima_Produto)) Then
                    Nr_Largura = Nr_Largura_Minima_Produto
                End If

                ' Nr_Metro_Quadrado is a String, so the product is stored as text and converted
                ' back with CDbl where it is used.
                Nr_Metro_Quadrado = CDbl(Nr_Altura) * CDbl(Nr_Largura)

                Dim Nr_Metro_Qual As String
                ' The area is rounded to four decimal places through the format pattern before it
                ' is multiplied by the quantity.
                Nr_Metro_Qual = Format(CDbl(Nr_Largura) * CDbl(Nr_Altura), "#,####0.0000")

                lbl_NrMetro_Quadrado_Calculado.Text = CDbl(Nr_Metro_Qual) * CDbl(txt_NrQuantidade.Text)

                'Verifica o Metro Quadrado Minimo do Produto_ Se o Metro Quadrado calculado é Menor
                'atualiza o Metro Quadrado pelo Metro Quadrado Minimo Cadastrado.
                If CDbl(Nr_Metro_Quadrado) < CDbl(Nr_Metro_Quadrado_Minimo_Produto) Then
                    lbl_NrMetro_Quadrado.Text = Nr_Metro_Quadrado_Minimo_Produto
                    Nr_Metro_Quadrado = Nr_Metro_Quadrado_Minimo_Produto
                End If

                ' Quantity × area × unit price. With quantity 2, area 1 and unit price 10 the
                ' result is 20.
                ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) *
                                  CDbl(Nr_Metro_Quadrado) *
                                  CDbl(txt_VlUnitario.Text)

                'Atualiza a Quantidade pelo Metro Quadrado do Produto.
                lbl_NrMetro_Quadrado_Calculado.Text = If(CDbl(txt_VlUnitario.Text) <> 0, CDbl(ed_VlTotal.Text) / CDbl(txt_VlUnitario.Text), CDbl(txt_NrQuantidade.Text) * CDbl(Nr_Metro_Quadrado))
            Else
                ' Plain path: total = quantity × unit price. Example: 3 × 12.50 = 37.50.
                ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
                ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            End If

            ' The currency total is always quantity × currency unit price. Area and minimums never
            ' enter it, even on the area path.
            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A failure stops the routine at the step that failed. The status bar then keeps its
            ' "Aguarde..." text, because "Pronto." is not reached.
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: Carrega_Configuracoes_Filial
    '//DESCRIÇÃO........: Rotina para capturar as configurações da filial.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub Carrega_Configuracoes_Filial()
        ' Reads the two decimal-place settings for the current branch and company and applies them
        ' to the form fields and to the grid's quantity and unit price columns. The codes are
        ' concatenated straight into the SQL, so they must hold numeric text.
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Sql As String
            Dim Tb_Aux As Recordset = New Recordset
            With Tb_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO " &
                      "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                      "WHERE CD_FILIAL = " & Codigo_Filial & " " &
                      "AND CD_EMPRESA = " & Codigo_Empresa

                ' The client-side cursor gives a usable RecordCount, which the check below depends
                ' on.
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, Sql)

                Sql = String.Empty

                ' A column that is not numeric, such as NULL, leaves that field at its current
                ' value. A missing branch row resets both fields to 2.
                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = CInt(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value)
                    End If
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = CInt(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                ' The grid uses the .NET "n" format with the digit count, for example "n3". A
                ' setting of 0 leaves the column's existing format unchanged.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns.Item("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns.Item("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()

                Tb_Aux = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: Carrega_Grid_Itens
    '//DESCRIÇÃO........: Rotina para carregar os itens do Orçamento no Grid.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub Carrega_Grid_Itens()
        ' Loads the current quote's items from the SEL_ORCAMENTOS_SERVICOS view in item order,
        ' binds them to the grid through a BindingSource, then restores the previous selection and
        ' scroll position. CLng on the quote number throws when the field is not numeric, and that
        ' error goes to the handler.
        Try
            Dim ds As New DataSet(), Sql As String = "",
                bs As BindingSource = New BindingSource(),
                sql1 As String = "SELECT * FROM DBO.SEL_ORCAMENTOS_SERVICOS " &
                                 "WHERE (CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ") " &
                                 "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills the DataSet table named "SEL_ORCAMENTOS_SERVICOS", and the
            ' BindingSource below binds to that table by the same name.
            Call Set_Data_Pesquisa(sql1, ds, "SEL_ORCAMENTOS_SERVICOS", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ORCAMENTOS_SERVICOS").TableName
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()

                ' A negative Linha_Atual means there is no row to restore. Otherwise that row and
                ' its first cell are reselected, and the grid scrolls back to the iTopRow saved
                ' earlier. An index past the last row raises an exception that is handled by
                ' Trata_Erros.
                If Not Linha_Atual < 0 Then
                    dgv_Detalhamento.Rows.Item(0).Selected = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Call Loading_Fim(False)

            Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: Atualiza_Item
    '//DESCRIÇÃO........: Rotina para Atualizar a ordem do Item do Detalhamento.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub Atualiza_Item()
        ' Renumbers the quote's items to 1, 2, 3 and so on, keeping their current order, so that
        ' gaps close after a deletion. For example, items 1, 3, 4 become 1, 2, 3. A new number
        ' never exceeds the old one and rows are processed in ascending order, so each target
        ' number is already free when it is assigned.
        Try
            Dim Tb_Atualiza As Recordset = New Recordset,
                    Sql As String = ""

            ' Atualiza a Ordem dos Itens
            With Tb_Atualiza
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Rows are read in item order, so new numbers are assigned in the same order.
                Sql = "SELECT * " &
                        "FROM DBO.TBL_ORCAMENTOS_SERVICOS " &
                        "WHERE (CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ") " &
                        "ORDER BY CD_ITEM"

                ' The client-side recordset holds the rows read at this point, so the updates sent
                ' through CnBanco do not change the rows being walked.
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Atualiza, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' Timer is only the counter for the next item number.
                    Dim Timer As Integer = 1
                    .MoveFirst()
                    While Not .EOF

                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_SERVICOS " &
                                           "SET CD_ITEM = " & Timer & " " &
                                           "WHERE (CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Timer += 1
                        .MoveNext()
                    End While
                End If

                .Close()

                Tb_Atualiza = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: Alinha_Header
    '//DESCRIÇÃO........: Rotina alinhamento do texto do Header do Grid.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub Alinha_Header()
        ' Sets the header alignment of the six grid columns by name, so those columns must already
        ' exist. Text columns are left or centre aligned, and numeric columns are right aligned.
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_SERVICO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_SERVICO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, later data binding does not add a grid column for
            ' every field of the view.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: frm_Orcamentos_Servicos_FormClosed
    '//DESCRIÇÃO........: Rotina de fechamento da Tela.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub frm_Orcamentos_Servicos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Each recordset is closed only if it is open, because ADODB raises an error when Close is
        ' called on a closed recordset. References are then released, Repositorio is disposed, and
        ' Libera_Form runs last on the form.
        Try
            If TbOrcamentoServicos.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbOrcamentoServicos.Close()
            End If
            TbOrcamentoServicos = Nothing

            If TbOrcamento_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbOrcamento_Total.Close()
            End If
            TbOrcamento_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Repositorio.Dispose()
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: frm_Orcamentos_Servicos_KeyDown
    '//DESCRIÇÃO........: Rotina de para capturar o click do teclado.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub frm_Orcamentos_Servicos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Maps the configured shortcut codes (Cd_Novo, Cd_Salvar and the others) to the screen
        ' actions. No shortcut fires while Shift is held. e.Handled stays False, so the key still
        ' goes on to normal processing.
        Try
            Dim Nr_Cupom_Fiscal As String = ""

            If e.KeyCode = Cd_Novo And e.Shift = False Then 'CRTL + N ou F2

                e.Handled = False
                Novo(0)
                If txt_Servico.Enabled = True Then
                    txt_Servico.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then 'CTRL + S ou F4

                e.Handled = False

                ' Before saving, looks up NR_CUPOM_FISCAL in TBL_PDV for this quote's ID. A
                ' numeric result means a fiscal receipt is already tied to the quote, so the save
                ' is refused, the quote is reloaded from the database through Codigo_Pesquisado
                ' and Localizar, and the handler exits without calling Gravar.
                If IsNumeric(lbl_ID.Text) Then
                    Nr_Cupom_Fiscal = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_ID.Text, "", "")

                    If IsNumeric(Nr_Cupom_Fiscal) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine &
                               "Cupom Fiscal Nr.: " & Nr_Cupom_Fiscal, vbExclamation, My.Application.Info.Title)

                        If IsNumeric(lbl_ID.Text) Then

                            Codigo_Pesquisado = lbl_ID.Text

                            Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Gravar(0)

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then 'CTRL + A ou F5

                e.Handled = False

                ' The same fiscal receipt check runs before editing. When a receipt is found,
                ' Alterar is not reached.
                If IsNumeric(lbl_ID.Text) Then
                    Nr_Cupom_Fiscal = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_ID.Text, "", "")

                    If IsNumeric(Nr_Cupom_Fiscal) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine &
                               "Cupom Fiscal Nr.: " & Nr_Cupom_Fiscal, vbExclamation, My.Application.Info.Title)

                        If IsNumeric(lbl_ID.Text) Then

                            Codigo_Pesquisado = lbl_ID.Text

                            Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then 'CTRL + D ou F6

                e.Handled = False

                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then 'CTRL + E ou F7

                e.Handled = False

                ' Focus moves to the service field before Cancelar runs, and only when that field
                ' is enabled, because a disabled control cannot take focus.
                If txt_Servico.Enabled = True Then
                    txt_Servico.Focus()
                End If
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then ' CTRL + I

                e.Handled = False
                ' Informacao_Tabelas receives both the base table and the view that this screen
                ' uses.
                Call Informacao_Tabelas(Me, "TBL_ORCAMENTOS_SERVICOS", "SEL_ORCAMENTOS_SERVICOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then 'ESC

                e.Handled = False

                ' Closing the form raises FormClosed, which releases the recordsets.
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


    '//=============================================================================
    '//ROTINA...........: frm_Orcamentos_Servicos_KeyPress
    '//DESCRIÇÃO........: Rotina de para capturar o <enter> do teclado.
    '//PARAMETROS.......: Os passados da tela durante a chamada da Rotina.
    '//RETORNO..........: Nulo.
    '//ALTERAÇÕES......: 
    '//=============================================================================
    Private Sub frm_Orcamentos_Servicos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Every key press on the form is passed to Enter_Tab together with the form itself.
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & ("Natureza do Evento: ") & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '//=============================================================================


End Class
