' Maintains price-table items. It writes computed minimum, unit and margin values back to
' TBL_TABELA_PRECOS_ITENS through UPDATE statements built as text, and recalculates a grid row's
' unit price from discounts, taxes and margin. Toolbar buttons send the keystroke mapped to each
' action, so clicks and shortcuts both run through the form's KeyDown handler. Loading sets up
' permissions, layout and field formats, then empties the current user's rows in
' TMP_TABELA_PRECOS_MANUTENCAO. The filter boxes for product codes, brand and classification share
' focus hints, key filters and lookup windows, and the brand box checks its code against the
' database.
Imports ADODB

Partial Public Class frm_Tabela_Precos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets VL_MINIMO for one item of one price table and stamps DT_ATUALIZACAO. Numbers are
    ''' formatted with "####0.00" in the current culture, and any comma is swapped for a dot so the
    ''' SQL literal has a dot decimal. For example, 12.5 under a comma culture becomes "12,50" and
    ''' then "12.50". The pattern has no grouping, so 1234.5 stays "1234.50".
    ''' </summary>
    Private Sub AtualizarValorMinimoTabelaPreco(ByVal campoSelecionado As Integer, ByVal atualizarPara As String, ByVal valorBaseTabela As Decimal, ByVal codigoTabelaPreco As Integer, ByVal codigoCdItem As Integer)

        Dim TextoComando As String = ""

        If campoSelecionado = 16 Then   'NR_Lucro_Estimado

            ' The typed value becomes the minimum directly: "45" gives VL_MINIMO = (45.00).
            TextoComando = String.Format("VL_MINIMO = ({0})", Replace(CDbl(atualizarPara).ToString("####0.00"), ",", "."))

        ElseIf campoSelecionado = 17 Then   'NR_Lucro_Minimo_Estimado

            ' The typed value is a percentage of the table base, and SQL Server does the
            ' arithmetic. Base 200 with "15" gives (200.00 * (15.00 / 100)) = 30.
            TextoComando = String.Format("VL_MINIMO = ({0} * ({1} / 100))", Replace(Convert.ToDouble(valorBaseTabela).ToString("####0.00"), ",", "."), Replace(CDbl(atualizarPara).ToString("####0.00"), ",", "."))

        End If

        ' Only the row that matches both the table code and the item code is changed.
        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), {0}  WHERE CD_TABELA_PRECO = {1} AND CD_ITEM = {2}", TextoComando, codigoTabelaPreco, codigoCdItem))

    End Sub

    ''' <summary>
    ''' Recomputes a price column from each row's own VL_CUSTO inside the UPDATE, so the cost stored
    ''' on the server is used rather than a grid value. The menu code picks the column. The margin
    ''' parameter is used only for code 15, and the target percentage only for 13 and 14.
    ''' </summary>
    Private Sub AtualizarValoresTabelaPreco(ByVal valorMargemAlterado As Decimal, ByVal valorCampoPara As Decimal, ByVal codigoMenuSelecionado As Integer, ByVal codigoTabelaPreco As Integer, ByVal codigoCdItem As Integer)

        Dim TextoComando As String = ""
        Dim percMargem As String

        ' The percentage written to the estimate columns comes from txt_VlAtualizar_Para, not from
        ' the parameters. It is formatted with the invariant culture, so it already has a dot
        ' decimal. A non-numeric box makes CDbl throw before any SQL runs.
        percMargem = CDbl(txt_VlAtualizar_Para.Text).ToString("F2", Globalization.CultureInfo.InvariantCulture)

        If codigoMenuSelecionado = 13 Then  'Custo Médio

            ' Cost 50 and 20 percent give VL_MINIMO = 50 + 50 * 0.20 = 60. The same percentage
            ' goes into both the NR_ and PR_ minimum-profit columns.
            TextoComando = String.Format("VL_MINIMO = VL_CUSTO + (VL_CUSTO * ({0} / 100)), NR_LUCRO_MINIMO_ESTIMADO = {1}, PR_LUCRO_MINIMO_ESTIMADO = {2}", Replace(Convert.ToDouble(valorCampoPara).ToString("####0.00"), ",", "."), percMargem, percMargem)

        ElseIf codigoMenuSelecionado = 14 Then  'Total Custo

            ' Applies the same markup formula to VL_UNITARIO, and the profit-estimate columns
            ' receive the box's percentage.
            TextoComando = String.Format("VL_UNITARIO = VL_CUSTO + (VL_CUSTO * ({0} / 100)), NR_LUCRO_ESTIMADO = {1}, PR_LUCRO_ESTIMADO = {2}", Replace(Convert.ToDouble(valorCampoPara).ToString("####0.00"), ",", "."), percMargem, percMargem)

        ElseIf codigoMenuSelecionado = 15 Then  'Margem

            ' Only VL_MARGEM changes here. Cost 80 with margin 25 gives (80 * 0.25) + 80 = 100,
            ' and the estimate columns keep their values.
            TextoComando = String.Format("VL_MARGEM = ((VL_CUSTO * ({0} / 100)) + VL_CUSTO)", Replace(Convert.ToDouble(valorMargemAlterado).ToString("####0.00"), ",", "."))

        End If

        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), {0}  WHERE CD_TABELA_PRECO = {1} AND CD_ITEM = {2}", TextoComando, codigoTabelaPreco, codigoCdItem))

    End Sub

    ''' <summary>
    ''' Recomputes the VL_UNITARIO cell of grid row Indice in place and returns True. If any step
    ''' throws, the error is reported through Trata_Erros and the result stays False. Cells already
    ''' changed before the exception keep their new values.
    ''' </summary>
    Private Function Calcula_Desconto_Adicional(ByVal Indice As Long) As Boolean

        Dim Desconto As String()
        Dim AliquotaIPI As Object
        Dim Alq_ST As Object

        Calcula_Desconto_Adicional = False
        Try
            ' A row with discount text starts again from VL_BASE_TABELA. A row whose discount is
            ' DBNull goes to the cost-plus-margin branch. A row with blank discount text, or with
            ' a base of 0, is left unchanged.
            If Not (IsDBNull(dgv_Pesquisa.Rows(Indice).Cells("DS_DESCONTO_ADICIONAL").Value)) Then

                If Trim(dgv_Pesquisa.Rows(Indice).Cells("DS_DESCONTO_ADICIONAL").Value) <> "" Then
                    If CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_BASE_TABELA").Value) > 0 Then
                        Alq_ST = dgv_Pesquisa.Rows(Indice).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                        AliquotaIPI = dgv_Pesquisa.Rows(Indice).Cells("AL_IPI").Value

                        dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value = dgv_Pesquisa.Rows(Indice).Cells("VL_BASE_TABELA").Value

                        If Trim(dgv_Pesquisa.Rows(Indice).Cells("DS_DESCONTO_ADICIONAL").Value) <> "" Then
                            ' Discounts are split on "+" and applied in cascade, each on the
                            ' already reduced price. Base 100 with "10 + 5" gives 100 - 10 = 90,
                            ' then 90 - 4.5 = 85.5. A piece that is not numeric makes CDbl throw.
                            Desconto = Split(dgv_Pesquisa.Rows(Indice).Cells("DS_DESCONTO_ADICIONAL").Value, "+")
                        End If
                        If Not Desconto Is Nothing Then
                            For I = 0 To Desconto.Length - 1
                                dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value = dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value - (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value) * (CDbl(Trim(Desconto(I))) / 100))
                            Next
                        End If

                        ' Each tax is added only when its column is visible, and each applies to
                        ' the running value. 85.5 with ST 10 becomes 94.05, then IPI 5 makes it
                        ' 98.7525. A DBNull rate in a visible column makes CDbl throw.
                        If dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible Then
                            If CDbl(Alq_ST) > 0 Then
                                dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value += (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value) * (CDbl(Alq_ST) / 100))
                            End If
                        End If
                        If dgv_Pesquisa.Columns("AL_IPI").Visible Then
                            If CDbl(AliquotaIPI) > 0 Then
                                dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value += (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value) * (CDbl(AliquotaIPI) / 100))
                            End If
                        End If

                        ' Margin is added last, so it is a percentage of the price after discounts
                        ' and taxes, not of the base.
                        If CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_MARGEM").Value) > 0 Then
                            dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value += (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value) * (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_MARGEM").Value) / 100))
                        End If
                    End If

                End If
            ElseIf Not (IsDBNull(dgv_Pesquisa.Rows(Indice).Cells("VL_MARGEM").Value)) AndAlso _
                Not (IsDBNull(dgv_Pesquisa.Rows(Indice).Cells("VL_CUSTO_MEDIO").Value)) AndAlso _
                (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_MARGEM").Value) > 0 And _
                CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_CUSTO_MEDIO").Value) > 0) Then

                ' Reached only when the discount cell is DBNull. With cost 80 and margin 25, the
                ' unit price becomes 80 + 80 / 100 * 25 = 100. Both cells are tested for DBNull
                ' first because CDbl on DBNull would throw.
                dgv_Pesquisa.Rows(Indice).Cells("VL_UNITARIO").Value = dgv_Pesquisa.Rows(Indice).Cells("VL_CUSTO_MEDIO").Value + (CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_CUSTO_MEDIO").Value) / 100 * CDbl(dgv_Pesquisa.Rows(Indice).Cells("VL_MARGEM").Value))


            End If
            Calcula_Desconto_Adicional = True
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Right-aligns the headers of numeric columns and centres those of code, unit and flag
    ''' columns. Every name must exist in dgv_Pesquisa; otherwise the lookup throws and the settings
    ''' after it are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns.Item("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("PR_COMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("NR_LUCRO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("NR_LUCRO_MINIMO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_CUSTO_MEDIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("VL_MARGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.Columns.Item("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With AutoGenerateColumns off, later data binding does not add columns beyond those
            ' defined in the grid.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the update-value box for the field chosen in cmb_Campos and sets two-decimal
    ''' formats on the profit-estimate columns, showing progress in the main form's status bar.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status text paint before the work continues.
            Application.DoEvents()

            Select Case cmb_Campos.Text

                ' The discount fields take text such as "10 + 5", which is not numeric, so they
                ' are left as typed.
                Case "DESCONTO ADICIONAL [Ex: 10 + 5]", "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]"

                    Exit Select
                Case Else

                    If Not IsNumeric(txt_VlAtualizar_Para.Text) Then
                        txt_VlAtualizar_Para.Text = 0
                    End If
                    ' Every other field gets a number: non-numeric text becomes 0, and Format
                    ' "Standard" adds two decimals and the current culture's group separators.
                    txt_VlAtualizar_Para.Text = Format(txt_VlAtualizar_Para.Text, "Standard")
            End Select

            dgv_Pesquisa.Columns("NR_LUCRO_ESTIMADO").DefaultCellStyle.Format = "N2"
            dgv_Pesquisa.Columns("NR_LUCRO_MINIMO_ESTIMADO").DefaultCellStyle.Format = "N2"

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Tabela_Precos_Manutencao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            Call Libera_Form(Me)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the search, the temporary-table information or closing from the mapped keys. Each key
    ''' is ignored while Shift is held, and e.Handled stays False.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Manutencao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And (e.Shift = False) Then
                e.Handled = False
                Call Localizar()
            End If

            If e.KeyCode = Cd_InfoTab And (e.Shift = False) Then
                e.Handled = False
                ' Information is requested for TMP_TABELA_PRECOS_MANUTENCAO, the table that is
                ' emptied for this user when the form loads.
                Call Informacao_Tabelas(Me, "TMP_TABELA_PRECOS_MANUTENCAO", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And (e.Shift = False) Then
                e.Handled = False
                Close()
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Tabela_Precos_Manutencao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key press goes to Enter_Tab together with this form.
            Call Enter_Tab(Me, e)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' Sends the key mapped to Cd_Pesquisar, wrapped in braces as SendKeys expects for key
            ' names, so a click takes the same KeyDown path as the shortcut. The help, information
            ' and exit buttons below follow the same pattern.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setup runs in this order: permissions and menu hints, images and saved settings, the focus
    ''' helper, field formats, branch settings and header alignment. All of it happens before the
    ''' temporary rows are cleared.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Manutencao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Call Formata_Campos()
            Call Carrega_Configuracoes_Filial()
            Call Alinha_Header()

            ' Removes rows this user left in the temporary table so the session starts empty;
            ' other users' rows stay.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)


            ' Reads X_VALIDAR_CLIENTES_FILIAL into validarFiliaisCarteiraPagamento, a form-level
            ' field.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' There is no Try block here, so exceptions from Atualiza_Tabela_Temporaria are not routed
        ' to Trata_Erros by this handler.
        Call Atualiza_Tabela_Temporaria()
    End Sub

    ''' <summary>
    ''' Despite the NrDocumento names, these handlers are wired to txt_CodProduto_Inicial. ComFocus
    ''' receives the hint text for the box.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Inicial.GotFocus
        Call ComFocus(Me, txt_CodProduto_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its code, which filters
        ' the input. The brand box uses Numeros instead.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Inicial.LostFocus
        Call SemFocus(Me, txt_CodProduto_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Copies the start code into the end code, so a single product becomes the default range. This
    ''' is skipped when the text equals txt_DescCampo.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto_Inicial.Validating

        If txt_CodProduto_Inicial.Text <> txt_DescCampo Then
            txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
        End If


    End Sub

    ''' <summary>
    ''' Handlers for txt_CodProduto_Final, mirroring those of the start-code box.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Final.GotFocus
        Call ComFocus(Me, txt_CodProduto_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Final.LostFocus
        Call SemFocus(Me, txt_CodProduto_Final, 1)
    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown

        Try
            ' The Cd_Campo_Pesq key opens the brand search just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating

        Try
            ' Only numeric codes that differ from txt_DescCampo are checked. Non-numeric text,
            ' including an empty box, clears the label and the error icon and lets focus leave.
            If txt_Marca.Text <> txt_DescCampo Then
                If IsNumeric(txt_Marca.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                    Application.DoEvents()

                    Dim TbMarca As New ADODB.Recordset
                    Dim Sql As String

                    With TbMarca
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor keeps RecordCount reliable, which the zero check
                        ' below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClientBatch

                        ' Inactive brands, where X_ATIVO is not 1, count as not found.
                        Sql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMarca, Sql)

                        Sql = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling validation keeps focus in txt_Marca until a valid code is
                            ' entered.
                            e.Cancel = True
                        Else
                            lbl_Marca.Text = .Fields("DS_MARCA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With

                    TbMarca = Nothing
                Else
                    lbl_Marca.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Marca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca.Click

        Try
            ' frm_Nome is set to this form's name plus "_Marca" before Centra_Pesquisa opens the
            ' search window for frm_Materiais_Marca.
            frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Classificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)
    End Sub

    Private Sub txt_Classificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown

        Try
            ' Same lookup key as the brand box, opening the classification search instead.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Classificacao_Click(sender, e)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
