' Every way of choosing a row (double-click, Enter on the grid, the multi-selection button) goes
' through Selecionar. Selecionar writes the result to the shared Variaveis globals, fills the
' caller's field when it can find one, raises SelecionarConcluido with "cod" and "desc", and then
' closes the form. The caller is taken from one of three delivery-form variables or by matching
' frm_Nome against the open form names. The field and its label are then found by their txt, lab
' and lbl naming. The other handlers steer the search: the chosen field decides how typed keys are
' filtered, Enter or a method change reruns Pesquisar, and CellFormatting colours rows by block
' status and days without a sale.
Imports System.Reflection

Partial Public Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hands the chosen entity back as the other search screens do: Codigo_Pesquisado (a
    ''' registration screen loads it), codigos_Pesquisados, SelecionarConcluido, and the caller's
    ''' field: the one frm_Nome's suffix names (frm_Filial_Contador: txt_Contador, or without "_":
    ''' DeclaracaoImportacaoView_Fornecedor: txtFornecedor), else the text box
    ''' of the button the search was opened from (btn_Entidade: txt_Entidade), else the text box whose
    ''' typed name the Load searched for (frm_Financeiro_Titulos_APagar: txt_Fornecedor), its name
    ''' into lab_ or lbl_. Several rows (report filters) go as "1;5;7" with "SELEÇÃO MULTIPLA".
    ''' </summary>
    Private Sub Selecionar()
        Try
            ' Nothing is handed back from an empty grid or when no row is current.
            If dgv_Pesquisa.RowCount <= 0 OrElse dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            ' DoEvents lets the status text paint before the selection work runs.
            Application.DoEvents()

            ' Selected rows are sorted by grid position, so the codes come out in display order
            ' rather than the order they were clicked.
            Dim Linhas As List(Of DataGridViewRow) = dgv_Pesquisa.SelectedRows.Cast(Of DataGridViewRow)().OrderBy(Function(r) r.Index).ToList()
            ' When no whole row is selected (only a current cell), the current row is taken alone.
            If Linhas.Count = 0 Then Linhas.Add(dgv_Pesquisa.CurrentRow)
            Dim Cd As String = String.Join(";", Linhas.Select(Function(r) Convert.ToString(r.Cells("CD_ENTIDADE").Value)))
            ' Example: rows with codes 1, 5 and 7 give Cd "1;5;7" and Ds "SELEÇÃO MULTIPLA", while
            ' a single row gives its own code and name.
            Dim Ds As String = If(Linhas.Count > 1, "SELEÇÃO MULTIPLA", Convert.ToString(Linhas(0).Cells("DS_ENTIDADE").Value))

            Variaveis.SelecionouRegistroPesquisa = True
            ' Codigo_Pesquisado is set only for a single numeric code; with several rows it keeps
            ' whatever value it had, and codigos_Pesquisados carries the list.
            If Linhas.Count = 1 AndAlso IsNumeric(Cd) Then Variaveis.Codigo_Pesquisado = CLng(Cd)
            Variaveis.codigos_Pesquisados = Cd

            Dim Nome As String = If(frm_Nome, "")
            ' The three delivery forms, when assigned, take precedence over the name lookup, tried
            ' in this order.
            Dim Chamou As Form = If(CType(frmControleEntrega, Form), If(CType(frmControleEntregaMontagemCarga, Form), CType(frmFechamentoEntrega, Form)))
            If Chamou Is Nothing Then
                ' Otherwise the caller is the open form whose name frm_Nome starts with, and the
                ' longest match wins: with frm_A and frm_A_B open, frm_Nome "frm_A_B_Cliente"
                ' picks frm_A_B.
                Chamou = Application.OpenForms.Cast(Of Form)().
                    Where(Function(f) f IsNot Me AndAlso f.Name <> "" AndAlso Nome.StartsWith(f.Name)).
                    OrderByDescending(Function(f) f.Name.Length).FirstOrDefault()
            End If

            If Chamou IsNot Nothing Then
                ' The suffix is what frm_Nome adds to the caller's name, e.g.
                ' "frm_Filial_Contador" on frm_Filial gives "_Contador", so txt_Contador is tried.
                Dim Sufixo As String = If(Nome.StartsWith(Chamou.Name), Nome.Substring(Chamou.Name.Length), "")
                Dim Campo As Control = Nothing
                If Sufixo <> "" Then
                    Dim Achados() As Control = Chamou.Controls.Find("txt" & Sufixo, True)
                    ' The second try drops the underscores, so "_Fornecedor" looks for
                    ' txtFornecedor.
                    If Achados.Length = 0 Then Achados = Chamou.Controls.Find("txt" & Sufixo.Replace("_", ""), True)
                    If Achados.Length > 0 Then Campo = Achados(0)
                Else
                    Dim Ativo As Control = Chamou.ActiveControl
                    ' Descends through nested containers to the control that really holds the
                    ' focus.
                    Do While TypeOf Ativo Is ContainerControl AndAlso CType(Ativo, ContainerControl).ActiveControl IsNot Nothing
                        Ativo = CType(Ativo, ContainerControl).ActiveControl
                    Loop
                    ' A focused button btnX leads to the text box txtX, e.g. btn_Entidade to
                    ' txt_Entidade.
                    If Ativo IsNot Nothing AndAlso Ativo.Name.StartsWith("btn", StringComparison.OrdinalIgnoreCase) Then
                        Dim Achados() As Control = Chamou.Controls.Find("txt" & Ativo.Name.Substring(3), True)
                        If Achados.Length > 0 Then Campo = Achados(0)
                    End If
                End If
                ' The last resort, used only when Load searched a typed name, is the caller's
                ' first text box still holding that text.
                If Campo Is Nothing AndAlso X_Pesquisa_Nome_Digitado Then Campo = Pesquisa_Lista.Controles(Chamou).OfType(Of TextBox)().FirstOrDefault(Function(c) c.Text = txt_Texto.Text)

                If Campo IsNot Nothing Then
                    ' The code string goes in as it is, so a multiple selection writes "1;5;7"
                    ' into the field.
                    Campo.Text = Cd
                    For Each Prefixo As String In {"lab", "lbl"}
                        ' The label name swaps the first three characters of the field name, e.g.
                        ' txt_Entidade becomes lab_Entidade and then lbl_Entidade, and only the
                        ' first label found is written.
                        Dim Rotulos() As Control = Chamou.Controls.Find(Prefixo & Campo.Name.Substring(3), True)
                        If Rotulos.Length > 0 Then Rotulos(0).Text = Ds : Exit For
                    Next
                    ' Clears any error icon the caller had put on the field.
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Raised even when no caller field was found, so subscribers get the code and
            ' description before the form closes.
            RaiseEvent SelecionarConcluido(New Dictionary(Of String, String) From {{"cod", Cd}, {"desc", Ds}})
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Call Selecionar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Call Selecionar()
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_ENTIDADES")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnConfigurarColunasGrid_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGrid.Click
        Call Procedures.ConfigurarColunasGrid(Me.Name, dgv_Pesquisa, True)
    End Sub

    ''' <summary>The code fields (code, salesman code, entity code) search by number, where the method does not apply.</summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                ' Indices 0, 4 and 17 are the code fields. Any change of field clears the text, so
                ' a name typed for one field is not searched as a code in another.
                Case 0, 4, 17
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' A method change reruns the search only when there is text to search for.
            If Trim(txt_Texto.Text) <> "" Then Call Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The legend under the grid: blocked entities in lab_Bloqueado's colour, the others by the days
    ''' since their last sale up to the search date (Dt_Atual): over 90, 60 or 30 in the colour of
    ''' lab_Sem_Mov90, 60 or 30.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            ' The header row (index -1) is skipped.
            If e.RowIndex < 0 Then Exit Sub
            Dim Linha As DataGridViewRow = dgv_Pesquisa.Rows(e.RowIndex)
            Dim Bloqueado As Object = Linha.Cells("X_FATURAMENTO_BLOQUEADO_EXTENSO").Value
            ' The blocked colour wins over the sale-age colours.
            If Convert.ToString(Bloqueado).ToUpper() = "SIM" Then
                e.CellStyle.ForeColor = lab_Bloqueado.ForeColor
                Exit Sub
            End If
            Dim Ultima As Object = Linha.Cells("DT_ULTIMA_VENDA").Value
            ' Rows without a valid last-sale date, or with no valid Dt_Atual, keep the default
            ' colour.
            If IsDate(Ultima) AndAlso IsDate(Dt_Atual) Then
                Dim Dias As Long = DateDiff(DateInterval.Day, CDate(Ultima), CDate(Dt_Atual))
                ' Example: a last sale 45 days before Dt_Atual takes lab_Sem_Mov30's colour.
                ' Exactly 30 days keeps the default, since each test is strictly greater.
                If Dias > 90 Then
                    e.CellStyle.ForeColor = lab_Sem_Mov90.ForeColor
                ElseIf Dias > 60 Then
                    e.CellStyle.ForeColor = lab_Sem_Mov60.ForeColor
                ElseIf Dias > 30 Then
                    e.CellStyle.ForeColor = lab_Sem_Mov30.ForeColor
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Call ComFocus(Me, txt_Texto, cmb_Campos.Text, 0)
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then Call Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Digits only for the code fields; text fields as the name fields take them.</summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Select Case cmb_Campos.SelectedIndex
            Case 0, 4, 17
                ' Uses the same code-field indices as cmb_Campos_SelectedIndexChanged. Numeros
                ' maps the key's character code and its result replaces the typed key.
                e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
            Case Else
                e.KeyChar = Letras(e.KeyChar, False)
        End Select
    End Sub

End Class
