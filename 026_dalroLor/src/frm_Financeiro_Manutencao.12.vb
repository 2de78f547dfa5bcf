' Event handlers for a financial maintenance form. Choosing what to display (cmb_Exibir) resets
' the filter-field list, clears this user's rows in a shared temporary table and zeroes the
' selected total. Choosing a filter field translates its caption into a column name and reads that
' column's SQL data type into the shared Tipo_Dados. Two buttons open the current grid row's
' launch or entity in another MDI child, first setting the shared Codigo_Pesquisado and frm_Nome.
' The currency region checks a typed code against a currency view and shows its description.
Imports ADODB
Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a set order: set up the panel and field list, delete the temporary rows,
    ''' rebuild the combos through Configura_Combo, then reset the total and call Formata_Campos.
    ''' </summary>
    Private Sub cmb_Exibir_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Exibir.SelectedIndexChanged
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            ' DoEvents lets the status bar repaint before the blocking DELETE runs on the UI
            ' thread.
            Application.DoEvents()

            ' Indexes 4 and 5 enable the pay-off date panel and reduce the field list to one
            ' entry. Any other index disables the panel and leaves the field list alone.
            If cmb_Exibir.SelectedIndex = 4 Or cmb_Exibir.SelectedIndex = 5 Then
                pnlDataBaixa.Enabled = True
                cmb_Campos.Items.Clear()
                cmb_Campos.Items.Add("DATA DA BAIXA")
                ' Clear leaves SelectedIndex at -1, so setting it to 0 is a real change and raises
                ' cmb_Campos_SelectedIndexChanged before the next line runs.
                cmb_Campos.SelectedIndex = 0
                txtDtBaixaInicial.Text = String.Empty
                txtDtBaixaFinal.Text = String.Empty
            Else
                pnlDataBaixa.Enabled = False
            End If

            ' The filter on CD_USUARIO removes only the current user's rows, so other users' rows
            ' in the shared temporary table stay in place.
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Depois, executa a configuração do combo
            Configura_Combo()

            ' Limpa o valor do total selecionado (zera o valor total selecionado)
            lbl_VlSaldo_Total_Selecionado.Text = 0

            Formata_Campos()
        Catch Ex As Exception
            ' The message appends the handler's own name so the error log shows which event
            ' failed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 enables the current-account filter. Any other index also blanks the account code and
    ''' its description, so a value the user can no longer see or edit stays out of later filters.
    ''' </summary>
    Private Sub cmb_Mostrar_Parcelas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Mostrar_Parcelas.SelectedIndexChanged
        If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
            Lab_Conta_Corrente.Enabled = True
            txt_Conta_Corrente.Enabled = True
        Else
            txt_Conta_Corrente.Text = ""
            lbl_Conta_Corrente.Text = ""
            Lab_Conta_Corrente.Enabled = False
            txt_Conta_Corrente.Enabled = False
        End If

        ' Here Formata_Campos runs before Configura_Combo, which is the opposite order from
        ' cmb_Exibir_SelectedIndexChanged.
        lbl_VlSaldo_Total_Selecionado.Text = 0
        Formata_Campos()
        Configura_Combo()
    End Sub

    ''' <summary>
    ''' Campo starts as the visible caption and is renamed only for the listed captions. An unlisted
    ''' caption passes through unchanged and is used as the column name, e.g. "PORTADOR" becomes
    ''' "CD_PORTADOR".
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        txt_Para.Text = ""
        Dim Campo = cmb_Campos.Text

        ' The cases must match the item text exactly. The title displays use "À" and the BAIXAS
        ' displays use "A". On a mismatch no case runs and Campo stays the raw caption.
        Select Case cmb_Exibir.Text
            Case "TÍTULOS À RECEBER", "TÍTULOS À PAGAR"
                Select Case cmb_Campos.Text
                    Case "FORMA DE PAGAMENTO" : Campo = "CD_FORMA_PAGAMENTO"
                    Case "CARTEIRA DA PARCELA" : Campo = "CD_CARTEIRA"
                    Case "DATA DE VENCIMENTO" : Campo = "DT_VENCIMENTO"
                    Case "DATA DE PAGAMENTO" : Campo = "DT_PAGAMENTO"
                    Case "VALOR DA PARCELA" : Campo = "VL_PARCELA"

                    Case "VALOR DO TÍTULO" : Campo = "VL_TITULO"
                    Case "VALOR DA COTAÇÃO" : Campo = "VL_COTACAO"
                    Case "PORTADOR" : Campo = "CD_PORTADOR"
                End Select

            ' Nos cheques o campo Data de Vencimento é DT_BOMPARA
            Case "CHEQUES EMITIDOS", "CHEQUES RECEBIDOS"
                Select Case cmb_Campos.Text

                    ' For cheques, only the maturity caption is renamed. Every other caption is
                    ' looked up under its own text.
                    Case "DATA DE VENCIMENTO" : Campo = "DT_BOMPARA"

                End Select

            ' Verifica se entre as tabelas de tipos de titulos figura as BAIXAS de titulos criada para tratar titulos com data de pagamento distintos para a mesma parcela
            ' quando o titulo é desdobrado.
            Case "TÍTULOS A RECEBER BAIXAS", "TÍTULOS A PAGAR BAIXAS"
                ' For the BAIXAS displays, every caption maps to DT_PAGAMENTO, including "DATA DA
                ' BAIXA", the only entry cmb_Exibir leaves there.
                Campo = "DT_PAGAMENTO"
        End Select

        ' Doubling single quotes keeps a caption with an apostrophe from ending the string literal
        ' in the WHERE filters below.
        Campo = Replace(Campo, "'", "''")

        ' The arguments ask Busca_Campo_Tabela for DATA_TYPE from INFORMATION_SCHEMA.COLUMNS,
        ' filtered by table and column name. If no case matches, Tipo_Dados keeps the value from
        ' the previous selection.
        Select Case cmb_Exibir.Text
            Case "TÍTULOS À RECEBER"
                ' Index 0 of cmb_Mostrar_Parcelas looks the column up in the installments table.
                ' Any other index uses the title table, so the type matches the level being shown.
                If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                    Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                                                    "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS' AND COLUMN_NAME = '" &
                                                    Campo & "'", "", "")
                Else
                    Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                                                    "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_ARECEBER' AND COLUMN_NAME = '" &
                                                    Campo & "'", "", "")
                End If

            Case "TÍTULOS À PAGAR"
                If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                    Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                                                    "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS'   " &
                                                    "AND COLUMN_NAME = '" & Campo & "'", "", "")
                Else
                    Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                                                    "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_APAGAR'   " &
                                                     "AND COLUMN_NAME = '" & Campo & "'", "", "")
                End If

            Case "CHEQUES EMITIDOS"
                ' For cheques, the table depends only on the display; cmb_Mostrar_Parcelas is not
                ' consulted.
                Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_CHEQUES_EMITIDOS' AND COLUMN_NAME = '" & Campo & "'", "", "")

            Case "CHEQUES RECEBIDOS"
                Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_FINANCEIRO_CHEQUES_RECEBIDOS' AND COLUMN_NAME = '" & Campo & "'", "", "")


            Case "TÍTULOS A RECEBER BAIXAS"
                Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                                                "TABLE_NAME = 'TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS'   " &
                                                "AND COLUMN_NAME = '" & Campo & "'", "", "")

            Case "TÍTULOS A PAGAR BAIXAS"
                ' This case names SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS rather than a TBL_ table.
                ' INFORMATION_SCHEMA.COLUMNS also lists view columns, so the lookup still returns
                ' a type when that object exists.
                Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                                                "TABLE_NAME = 'SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS'   " &
                                                "AND COLUMN_NAME = '" & Campo & "'", "", "")

        End Select

    End Sub

    ''' <summary>
    ''' The outer guard needs at least one row and a numeric CD_LANCAMENTO in the current row.
    ''' Codigo_Pesquisado and frm_Nome must be set before CentraMDIFilho so the opened form can read
    ''' them. The BAIXAS displays have no case, so nothing opens for them.
    ''' </summary>
    Private Sub btn_Abrir_LancamentoSelecionado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        ' AndAlso stops CurrentRow from being read when the grid has no rows.
        If dgv_Pesquisa.RowCount > 0 AndAlso IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value) Then
            Select Case cmb_Exibir.Text
                Case "TÍTULOS À RECEBER"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
                        frm_Nome = "CHAMOU_CADASTRO"

                        CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 0)

                    End If
                Case "TÍTULOS À PAGAR"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
                        frm_Nome = "CHAMOU_CADASTRO"

                        CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 0)
                    End If
                Case "CHEQUES RECEBIDOS"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
                        frm_Nome = "CHAMOU_CADASTRO"

                        CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)

                    End If

                Case "CHEQUES EMITIDOS"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
                        frm_Nome = "CHAMOU_CADASTRO"

                        CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Emitidos, 0)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The guard still tests CD_LANCAMENTO, but the code passed on is CD_ENTIDADE. Receivables and
    ''' received cheques open frm_Clientes, and payables and issued cheques open frm_Fornecedor.
    ''' </summary>
    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        If dgv_Pesquisa.RowCount > 0 AndAlso IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value) Then
            Select Case cmb_Exibir.Text
                Case "TÍTULOS À RECEBER"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_Clientes, 0)
                    End If
                Case "TÍTULOS À PAGAR"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Nome = "CHAMOU_CADASTRO"

                        CentraMDIFilho(frm_Principal, frm_Fornecedor, 0)
                    End If
                Case "CHEQUES RECEBIDOS"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Nome = "CHAMOU_CADASTRO"
                        CentraMDIFilho(frm_Principal, frm_Clientes, 0)
                    End If

                Case "CHEQUES EMITIDOS"
                    If dgv_Pesquisa.RowCount > 0 Then
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
                        frm_Nome = "CHAMOU_CADASTRO"

                        CentraMDIFilho(frm_Principal, frm_Fornecedor, 0)
                    End If
            End Select
        End If
    End Sub


#Region "Pesquisa de Moeda"

    ''' <summary>
    ''' ComFocus and SemFocus are called in pairs on entry and exit, passing the hint text and the
    ''' values 0 and 1.
    ''' </summary>
    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq acts like clicking the search button,
            ' forwarding the same sender and event arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Each typed character is sent through Numeros by its character code, and the returned
        ' code replaces the keystroke before it reaches the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            Dim SQL As String

            ' When the text equals txt_DescCampo, validation ends at once: no query runs and the
            ' label and error icon are left as they are.
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, clears the description and shows a
            ' required-field error. It does not set e.Cancel, so focus can still leave the box.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim REGISTRO As New ADODB.Recordset

                With REGISTRO
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated into the SQL only after IsNumeric has accepted it.
                    SQL = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, REGISTRO, SQL)
                    SQL = String.Empty

                    ' The client-side cursor set above gives a reliable RecordCount. Zero rows
                    ' shows an error and cancels validation, so focus stays on the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        ' Passing an empty message clears any error icon left by an earlier failed
                        ' lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and its reference dropped on the success path. An
                    ' exception before this line skips both.
                    .Close()
                End With
                REGISTRO = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' frm_Nome is set to this form's name plus "_Moeda" before the shared search form
            ' opens, marking which caller and field the search serves.
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
