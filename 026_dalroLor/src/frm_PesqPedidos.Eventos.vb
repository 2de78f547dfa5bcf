' Wires the order search's form, button, text-box, combo and grid events to Pesquisar, Selecionar
' and getSelectedTab. Load resolves the BancoContexto from the IoC kernel. Shown loads images,
' toolbar hints and saved form settings, then restores the saved search field and method.
' FormClosed clears the shared caller names frm_Nome and frm_Chamou. The search button, the search
' key and Enter in txt_Texto all run Pesquisar; a double-click or Enter in the grid runs
' Selecionar. Grid clicks, key-ups and tab clicks reload the detail tab only after X_Pesquisou is
' set and the grid has rows.
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Ninject

''' <summary>
''' The order search's form, button, search-field and grid handlers, as the other document
''' searches (frm_PesqNotas_Faturamento, frm_PesqOutras_Notas) have them.
''' </summary>
Partial Public Class frm_PesqPedidos

#Region "FORMULÁRIO"

    Private Sub frm_PesqPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Pesquisar reads the system settings through the context.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            Alinha_Header()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqPedidos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)

            ' When the caller set only frm_Nome, frm_Chamou takes the same value; FormClosed
            ' clears both again.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' Restoring the field fires cmb_Campos_SelectedIndexChanged whenever the index
            ' actually changes, which clears txt_Texto and turns cmb_Metodo on or off for that
            ' field.
            cmb_Campos.SelectedIndex = Codigo_Campo
            ' Convert.ToInt32 turns X_Metodo into the method index; when the field change has just
            ' cleared txt_Texto, the method handler does not start a search here.
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqPedidos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Both names are shared with other screens; after this reset, a later Shown starts with
        ' frm_Chamou empty and takes frm_Nome again.
        frm_Nome = String.Empty
        frm_Chamou = String.Empty
    End Sub

    Private Sub frm_PesqPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Only the unshifted search key runs the search, and e.Handled stays False so the key
            ' still goes on to the focused control.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqPedidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Asc of the character is compared with Keys values: Enter (13) is swallowed as a
        ' character and Escape (27) closes the form.
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                e.Handled = True
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

#End Region

#Region "BOTÕES"

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' Simulates the configured search key, so a click takes the same path as pressing that
        ' key; Busca_Descricao_Tecla gives the key's name, which is put inside braces for
        ' SendKeys.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        ' Selecionar hands several selected rows over to Multi_Selecao for the callers that take them.
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Informacao_Tabelas(Me, "TBL_PEDIDOS", "SEL_PEDIDOS")
    End Sub

#End Region

#Region "PESQUISA"

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        ComFocus(Me, txt_Texto, "", 0)
        ' With no field chosen (index -1), the status text is left as it was.
        If cmb_Campos.SelectedIndex >= 0 Then st_Pesquisa.Text = cmb_Campos.Text & "."
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        ' Enter searches at once with the current field, method and text.
        If e.KeyCode = Keys.Enter Then Pesquisar()
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        ' The fields as Pesquisar reads them: codes, status and the date are numbers, the weights
        ' decimals, the CNPJ digits with its punctuation, the rest free text.
        Select Case cmb_Campos.SelectedIndex
            Case 0, 3, 5, 14
                e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
            Case 12, 13
                e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txt_Texto.Text))
            Case 6
                e.KeyChar = Convert.ToChar(NumerosComPonto(Convert.ToInt32(e.KeyChar)))
            Case Else
                e.KeyChar = Letras(e.KeyChar, False)
        End Select
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        ' Codes, numbers and the date are searched by their exact value, without a method.
        Select Case cmb_Campos.SelectedIndex
            Case 0, 3, 5, 6, 12, 13, 14
                cmb_Metodo.Enabled = False
            Case Else
                cmb_Metodo.Enabled = True
        End Select
        ' Clearing the text means a method change made afterwards does not search until new text
        ' is typed.
        txt_Texto.Text = ""
        txt_Texto.Focus()
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        ' A method change re-runs a search only when there is text; with an empty box it waits for
        ' Enter or the search key.
        If Trim(txt_Texto.Text) <> "" Then Pesquisar()
    End Sub

#End Region

#Region "GRADES"

    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        ' X_Pesquisou holds back the detail load until a search has filled the grid.
        If X_Pesquisou AndAlso dgv_Pesquisa.RowCount > 0 Then getSelectedTab()
    End Sub

    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        If X_Pesquisou AndAlso dgv_Pesquisa.RowCount > 0 Then getSelectedTab()
    End Sub

    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        If X_Pesquisou AndAlso dgv_Pesquisa.RowCount > 0 Then getSelectedTab()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        If e.KeyCode = Keys.Enter Then Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            ' The hidden X_PERDIDO and X_FINALIZACAO columns mark lost and finished orders.
            If e.RowIndex < 0 OrElse dgv_Pesquisa.Columns(e.ColumnIndex).Name <> "CD_PEDIDO" Then Exit Sub
            ' Only the CD_PEDIDO cell restyles the row, so the style is applied once per row and
            ' not once per cell.
            Dim Linha As DataGridViewRow = dgv_Pesquisa.Rows(e.RowIndex)
            ' DBNull is tested first because CBool cannot convert it, and If(value, False) covers
            ' Nothing. A lost order takes the lost colour even when it is also finished.
            If Not IsDBNull(Linha.Cells("col_X_PERDIDO").Value) AndAlso CBool(If(Linha.Cells("col_X_PERDIDO").Value, False)) Then
                Linha.DefaultCellStyle.BackColor = Color.MistyRose
            ElseIf Not IsDBNull(Linha.Cells("col_X_FINALIZACAO").Value) AndAlso CBool(If(Linha.Cells("col_X_FINALIZACAO").Value, False)) Then
                Linha.DefaultCellStyle.BackColor = SystemColors.ButtonFace
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
