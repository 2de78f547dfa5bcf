' Drives the invoice search form used to pick a billing invoice, and sets up a sales-return mode
' when the form is opened from frm_Outras_Notas_Importar_Dados_Automaticos. Load decides the mode
' by setting X_Devolucao and hiding or showing the import columns. Shown then applies the saved
' settings and preselects the field and method. A search starts from the search key, from Enter in
' the text box or from a method change. Picking a result row loads the detail of the open tab, and
' the products tab loads return items when X_Devolucao is set. Closing the form clears frm_Nome
' and frm_Chamou.
Imports System.Reflection

Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "FORMULÁRIO"

    ''' <summary>
    ''' The CFOP filter and the return flag are reset first, so that only Configura_Devolucao can
    ''' turn return mode on for this opening.
    ''' </summary>
    Private Sub frm_PesqNotas_Faturamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Filtro_CFOP_Dados_Automatico = ""
            X_Devolucao = False

            ' Return mode is considered only for this one caller; every other caller gets the
            ' plain search.
            If frm_Nome = "frm_Outras_Notas_Importar_Dados_Automaticos" Then Configura_Devolucao()

            ' Sem devolução a grade de itens mostra os valores e não as quantidades a importar.
            If Not X_Devolucao Then
                ' These columns are found by name, so renaming a designer column raises an
                ' exception that the Catch below handles.
                dgv_Pesquisa_Itens.Columns("X_IMPORTAR").Visible = False
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                btn_Nenhum.Visible = False
            End If
        Catch ex As Exception
            ' Every handler here reports errors the same way: the message plus the current
            ' method's name, read through reflection.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Devolução de venda pelo tipo de documento da outra nota (CD_TIPO_DEVOLUCAO): a total (1, 5)
    ''' marca notas inteiras, a parcial (2, 6) marca itens; as CFOPs do tipo filtram os itens.
    ''' </summary>
    Private Sub Configura_Devolucao()
        ' The return kind comes from the document type typed on frm_Outras_Notas.
        Dim Tipo_Devolucao As Object = Busca_Valor_Parametros("SELECT CD_TIPO_DEVOLUCAO FROM DBO.TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = ?", ToInteger(frm_Outras_Notas.txt_TipoDoc.Text, 0))
        ' Any non-numeric result maps to 0, which matches no case, so X_Devolucao stays False. For
        ' example, a type of 6 selects the partial branch.
        Select Case If(IsNumeric(Tipo_Devolucao), CInt(Tipo_Devolucao), 0)
            ' A total return ticks whole invoices in X_IMPORTAR_NF and hides the per-item quantity
            ' columns and btn_Nenhum.
            Case 1, 5
                X_Devolucao = True
                dgv_Pesquisa.Columns("X_IMPORTAR_NF").Visible = True
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").Visible = False
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").Visible = False
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").Visible = False
                btn_Nenhum.Visible = False
            ' A partial return leaves the quantity columns as designed and shows btn_Nenhum to
            ' untick all items.
            Case 2, 6
                X_Devolucao = True
                dgv_Pesquisa.Columns("X_IMPORTAR_NF").Visible = True
                btn_Nenhum.Visible = True
        End Select

        ' This runs only in return mode, handing over Filtro_CFOP_Dados_Automatico, which Load has
        ' just emptied.
        If X_Devolucao Then Get_CFOP_Devolucao(Me, frm_Outras_Notas.txt_TipoDoc.Text, Filtro_CFOP_Dados_Automatico)
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so the column visibility chosen there is already in place when the
    ''' settings are applied.
    ''' </summary>
    Private Sub frm_PesqNotas_Faturamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Pesquisa_Itens)

            ' With no caller recorded, the form's own name is stored as the caller.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Setting cmb_Campos raises its SelectedIndexChanged, which clears the text and sets
            ' cmb_Metodo.Enabled before the method is chosen.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both names are cleared so the next opening does not inherit this caller.
    ''' </summary>
    Private Sub frm_PesqNotas_Faturamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frm_Nome = String.Empty
        frm_Chamou = String.Empty
    End Sub

    Private Sub frm_PesqNotas_Faturamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' btn_Pesquisar sends this same key, so the button and the keyboard both search
            ' through this handler.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqNotas_Faturamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Asc gives 13 for Enter and 27 for Escape, which are the values of Keys.Enter and
        ' Keys.Escape; Enter is swallowed and Escape closes the form.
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
        ' Rather than calling Pesquisar directly, the button simulates the configured search key.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO", "SEL_NOTAS_FATURAMENTO")
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Produtos."
            Application.DoEvents()

            ' Every item row is unticked by setting X_IMPORTAR to 0; the button is visible only
            ' for a partial return.
            For Linha As Integer = 0 To dgv_Pesquisa_Itens.RowCount - 1
                dgv_Pesquisa_Itens.Rows(Linha).Cells("X_IMPORTAR").Value = 0
            Next

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "PESQUISA"

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        ComFocus(Me, txt_Texto, "", 0)
        If cmb_Campos.SelectedIndex >= 0 Then st_Pesquisa.Text = cmb_Campos.Text & "."
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        If e.KeyCode = Keys.Enter Then Pesquisar()
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Select Case cmb_Campos.SelectedIndex
            ' These index sets must stay equal to those in cmb_Campos_SelectedIndexChanged, so
            ' that fields searched by exact value also accept only digits.
            Case 0, 1, 3, 4, 5, 6, 7, 12, 15, 16 ' Códigos, números e data
                e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
            Case 11 ' CNPJ
                e.KeyChar = Convert.ToChar(NumerosComPonto(Convert.ToInt32(e.KeyChar)))
            Case Else
                e.KeyChar = Letras(e.KeyChar, False)
        End Select
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        ' Códigos e números são procurados pelo valor exato, sem método.
        Select Case cmb_Campos.SelectedIndex
            Case 0, 1, 3, 4, 5, 6, 7, 12, 15, 16
                cmb_Metodo.Enabled = False
            Case Else
                cmb_Metodo.Enabled = True
        End Select
        ' The old text is cleared because it may not suit the filter of the newly chosen field.
        txt_Texto.Text = ""
        txt_Texto.Focus()
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        ' The search is repeated with the new method only when there is something to search for.
        If Trim(txt_Texto.Text) <> "" Then Pesquisar()
    End Sub

#End Region

#Region "GRADES"

    ''' <summary>O detalhe (itens ou parcelas) da aba aberta, para a nota da linha atual.</summary>
    Private Sub Carregar_Detalhe_Aba()
        ' Nothing loads for an empty result; the match is on the tab's caption, so tabs other than
        ' these two load nothing here.
        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
        Select Case tab_Principal.SelectedTab.Text
            Case "Produtos"
                If X_Devolucao Then
                    Pesquisar_Itens_Devolucao(False)
                Else
                    Pesquisar_Itens()
                End If
            Case "Parcelas"
                Pesquisar_Parcelas()
        End Select
    End Sub

    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        Carregar_Detalhe_Aba()
    End Sub

    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        ' Keyboard moves and tab clicks reload the detail only after a search has run.
        If X_Pesquisou Then Carregar_Detalhe_Aba()
    End Sub

    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        If X_Pesquisou Then Carregar_Detalhe_Aba()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        If e.KeyCode = Keys.Enter Then Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            ' Status 2 rows are painted ButtonFace and status 4 rows MistyRose; any other status
            ' keeps the row's existing colour.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" AndAlso e.Value IsNot Nothing Then
                Select Case e.Value.ToString()
                    Case "2" ' Faturada
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                    Case "4" ' Cancelada
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                End Select
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_Parcela_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa_Parcela.Click
        ' The payments follow the instalment row that is current.
        If dgv_Pesquisa_Parcela.RowCount > 0 Then Pesquisar_Baixa_Parcelas()
    End Sub

    Private Sub dgv_Pesquisa_Parcela_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa_Parcela.KeyUp
        If dgv_Pesquisa_Parcela.RowCount > 0 Then Pesquisar_Baixa_Parcelas()
    End Sub

    ''' <summary>A quantidade a importar só aceita números decimais.</summary>
    Private Sub dgv_Pesquisa_Itens_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa_Itens.EditingControlShowing
        ' The handler is removed before it is added, so a reused editing control never gets two
        ' copies; only the quantity-to-import column gets the decimal filter.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        If dgv_Pesquisa_Itens.CurrentCell.OwningColumn.Name = "NR_QUANTIDADE_IMPORTAR_ITEM" Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If
    End Sub

#End Region

End Class
