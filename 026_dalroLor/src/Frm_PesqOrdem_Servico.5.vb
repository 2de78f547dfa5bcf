' Supports the service-order search form: it fills in the search-field hints, filters typed
' characters, starts searches, and reloads the product, service or pilotage detail grids for the
' chosen order. Shared values in Variaveis link it to the form that opened it. frm_Chamou decides
' both the report multi-selection path and the invoice-status check, and FormClosed clears it. The
' Shown handler sets cmb_Campos before cmb_Metodo. The field change clears the text box, so the
' method change that follows finds no text and does not start a search.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoBigData
Imports System.Drawing.Text
Imports System.Reflection


Partial Public Class frm_PesqOrdem_Servico
    Inherits Form

    ''' <summary>
    ''' Runs only when the caller's name begins with "frm_Rel_". It walks exactly three levels of
    ''' the active MDI child: top Panels, then GroupBoxes or Panels inside them, then their direct
    ''' children. Controls nested any deeper are never reached.
    ''' </summary>
    Private Sub Multi_Selecao_Relatorios()
        Try
            If Mid(Variaveis.frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each rControl As Object In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(rControl) = "Panel" Then
                        For Each rControl2 As Object In rControl.Controls
                            If TypeName(rControl2) = "GroupBox" Or TypeName(rControl2) = "Panel" Then
                                For Each rControl3 As Object In rControl2.Controls
                                    Select Case rControl3.Name
                                        ' The text box whose name matches txt_Relatorio receives
                                        ' every selected CD_ORDEM, each followed by ";". For
                                        ' example, selected orders 15 and 27 build "15;27;", and
                                        ' the trailing separator is then trimmed to give "15;27".
                                        Case txt_Relatorio
                                            rControl3.Text = ""
                                            For nLacoPesq = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(nLacoPesq).Selected Then
                                                    rControl3.Text = rControl3.Text & dgv_Pesquisa.Rows(nLacoPesq).Cells("CD_ORDEM").Value & ";"
                                                End If
                                            Next
                                            ' The length check stops Mid from being asked for a
                                            ' negative length when no row is selected and the text
                                            ' is still empty.
                                            If Len(rControl3.Text) > 0 Then rControl3.Text = Mid(rControl3.Text, 1, Len(rControl3.Text) - 1)
                                            ' Provider_Erro is called with an empty message on the
                                            ' same text box once it has been filled.
                                            Provider_Erro(frm_Principal.ErrorProvider,
                                            rControl3, "", ErrorIconAlignment.MiddleLeft)
                                        ' The matching label is marked so the report form shows
                                        ' that several orders were chosen.
                                        Case lbl_Relatorio
                                            rControl3.Text = "SELEÇÃO MULTIPLA"
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centers code columns and right-aligns the value and quantity column headers on all three
    ''' grids. Each column is looked up by name. If a name is missing, the exception jumps to the
    ''' handler and every alignment after it is skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_ORDEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ORCAMENTO_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TOTAL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("DS_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Turning AutoGenerateColumns off means that binding a data source only fills the
            ' designer-defined columns and adds none of its own.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Pesquisa_Itens.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_MATERIAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_LIQUIDO_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.AutoGenerateColumns = False

            dgv_Pesquisa_Servico.Columns("CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Servico.Columns("NR_QUANTIDADE_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Servico.Columns("VL_UNITARIO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Servico.Columns("VL_TOTAL_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Servico.Columns("VL_TOTAL_LIQUIDO_SERVICOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Servico.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a status-bar hint for the field chosen in cmb_Campos. Indices with no case below leave
    ''' the previous hint text unchanged.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            ComFocus(Me, txt_Texto, "", 0)
            Select Case cmb_Campos.SelectedIndex
                Case 0 : st_Pesquisa.Text = "Código da Ordem de Serviço."
                Case 1 : st_Pesquisa.Text = "Nome do Cliente."
                Case 2 : st_Pesquisa.Text = "Código do Status."
                Case 3 : st_Pesquisa.Text = "Número da Placa."
                Case 4 : st_Pesquisa.Text = "Número da Nota Fiscal de Entrada."
                Case 5 : st_Pesquisa.Text = "Observações."
                Case 6 : st_Pesquisa.Text = "Situação da Ordem de Serviço."
                Case 7 : st_Pesquisa.Text = "Número de Série do Equipameto."
                Case 8 : st_Pesquisa.Text = "Nome do Equipamento."
                Case 9 : st_Pesquisa.Text = "Data de Emissão."
                Case 10 : st_Pesquisa.Text = "CNPJ do Cliente."
                Case 11 : st_Pesquisa.Text = "Renavam do Equipamento."
                Case 12 : st_Pesquisa.Text = "Cliente Digitado."
                Case 13 : st_Pesquisa.Text = "Código do Cliente."
                Case 14 : st_Pesquisa.Text = "Nome Fantasia do Cliente."
                Case 15 : st_Pesquisa.Text = "Cidade do Cliente."
                Case 16 : st_Pesquisa.Text = "Estado/UF do Cliente."
                Case 17 : st_Pesquisa.Text = "Observações Internas."
                Case 18 : st_Pesquisa.Text = "Código do Orçamento."
                Case 26 : st_Pesquisa.Text = "Nome do Vendedor."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both shared names matters for the next opening. The Shown handler copies frm_Nome
    ''' into frm_Chamou only when frm_Chamou is empty.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A search starts only on the configured search key with Shift not held. Shift plus the same
    ''' key falls through and does nothing here.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqOrdem_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter is marked handled so no further key-press processing happens for it. Esc
            ' closes the form from any control that lets the key reach this handler.
            Select Case Asc(e.KeyChar)
                Case 13 ' ENTER
                    e.Handled = True
                Case 27 ' ESC
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each typed character through a filter chosen by the selected field. Numeric fields
    ''' (0, 2, 4, 9, 13, 18) go through Numeros, the CNPJ field (10) through NumerosComPonto, and
    ''' every other index through Letras.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0, 2, 4, 9, 13
                    ' Numeros receives the character code as an Int32. Its result is turned back
                    ' into a Char, which replaces the key the text box will insert.
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 1, 3, 11, 12
                    e.KeyChar = Letras(e.KeyChar, False)
                Case 10
                    e.KeyChar = Convert.ToChar(NumerosComPonto(Convert.ToInt32(e.KeyChar)))
                Case 18
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the search method reruns the search only when there is non-blank text. This is why
    ''' the programmatic change made in Shown, which follows a text clear, does not search.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the method selector for the exact-code style fields (0, 4, 10, 13, 18) and enables
    ''' it for the others. Any index not listed, such as 26, falls into Case Else and is enabled.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case 1 To 3
                    cmb_Metodo.Enabled = True
                Case 4
                    cmb_Metodo.Enabled = False
                Case 5 To 9
                    cmb_Metodo.Enabled = True
                Case 10
                    cmb_Metodo.Enabled = False
                Case 11 To 12
                    cmb_Metodo.Enabled = True
                Case 13
                    cmb_Metodo.Enabled = False
                Case 14 To 17
                    cmb_Metodo.Enabled = True
                Case 18
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            ' The text is cleared because each field applies a different character filter in
            ' txt_Texto_KeyPress. Text typed for one field may not be valid for the next.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    ''' <summary>
    ''' Header alignment runs before anything else so it applies before the grids are first filled.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Alinha_Header()
            ' Reads the company type for Codigo_Empresa. Any value other than "12" hides the
            ' pilotage tab, and that includes the "0" passed alongside the query.
            Dim tipoEmpresa = retornarValorConsulta(Of String)(String.Format("SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA =  {0}", Codigo_Empresa), "0", False)
            If tipoEmpresa <> "12" Then
                tabPraticagem.Visible = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the form is visible. Images, menu tips and saved form settings load first, and
    ''' then the stored default field and method are applied.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            ' A form opened directly, with no caller recorded, treats itself as the caller. Later
            ' checks on frm_Chamou then compare against this form's own name.
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome
            ' Setting SelectedIndex raises cmb_Campos_SelectedIndexChanged, which enables or
            ' disables cmb_Metodo and empties txt_Texto. That has to happen before the method
            ' index is set on the next line.
            cmb_Campos.SelectedIndex = Variaveis.Codigo_Campo
            ' X_Metodo is converted to Int32. A value that cannot be converted raises an exception
            ' that the handler below reports.
            cmb_Metodo.SelectedIndex = Convert.ToInt32(Variaveis.X_Metodo)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured search key as a keystroke rather than calling Pesquisar directly. The
    ''' click therefore follows the same keyboard route as pressing the key.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            Selecionar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the detail grid that belongs to the visible tab, for the clicked order. Nothing
    ''' happens when the results grid is empty.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            ' The tab is matched by its caption text. A tab whose caption is not one of the three
            ' listed triggers no reload.
            Select Case tab_Principal.SelectedTab.Text
                Case "Produtos"
                    Pesquisar_Itens()
                Case "Serviços"
                    Pesquisar_Servicos()
                Case "Praticagem"
                    PesquisarManobrasPraticagem()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Try
            Selecionar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Selecionar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses KeyUp so that arrow-key navigation has already moved the current row before the detail
    ''' grid is reloaded.
    ''' </summary>
    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            Select Case tab_Principal.SelectedTab.Text
                Case "Produtos"
                    Pesquisar_Itens()
                Case "Serviços"
                    Pesquisar_Servicos()
                Case "Praticagem"
                    PesquisarManobrasPraticagem()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Colors the whole row through its DefaultCellStyle when the CD_STATUS cell is formatted:
    ''' status "2" gets the button-face gray and status "4" gets misty rose. Other statuses keep
    ''' whatever color the row already has.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" AndAlso e.Value IsNot Nothing Then
                Select Case e.Value.ToString
                    Case "2"
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                    Case "4"
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                End Select
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO", "SEL_ORDEM_SERVICO")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changing tabs refreshes the newly visible detail grid for the order already selected, using
    ''' the same caption rules as the grid click.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            Select Case tab_Principal.SelectedTab.Text
                Case "Produtos"
                    Pesquisar_Itens()
                Case "Serviços"
                    Pesquisar_Servicos()
                Case "Praticagem"
                    PesquisarManobrasPraticagem()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only when the caller is frm_Importar_Lancamentos and a current row exists. If the
    ''' current row's status cell is selected and its status does not allow invoice generation, that
    ''' cell is deselected.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Try
            If Variaveis.frm_Chamou = "frm_Importar_Lancamentos" AndAlso Not IsNothing(dgv_Pesquisa.CurrentRow) Then
                If dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Selected Then
                    ' An empty status string skips the database check and leaves the selection as
                    ' it is. A non-empty status goes to PermiteGerarNF.
                    If Not String.IsNullOrEmpty(dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value.ToString) AndAlso Not Me.PermiteGerarNF(dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value) Then
                        dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Selected = False
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False at once for any status that is not an integer, for example "A1". Otherwise it
    ''' reads the X_PERMITIR_GERAR_NF flag of that status from TBL_STATUS_ORDEM_SERVICO as a
    ''' Boolean.
    ''' </summary>
    Private Function PermiteGerarNF(codigoStatusSituacao As String) As Boolean
        Try
            Dim codigoStatus As Integer
            ' The TryParse guard means only a parsed integer is placed into the query text, never
            ' the raw cell value.
            If Not Integer.TryParse(codigoStatusSituacao, codigoStatus) Then Return False
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_PERMITIR_GERAR_NF FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {codigoStatus}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

End Class
