''' <summary>
''' Lets the user look up chart-of-accounts entries in the SEL_PLANO_CONTAS_AFI_OT view and hand the
''' chosen row back to the form that opened the search. The shared values Frm_Chamou and Frm_Nome
''' identify that form. Frm_Chamou decides both an extra company filter in Pesquisar and which
''' form's fields Selecionar fills. Control flows from the field and method combos and the text box,
''' through Pesquisar, which builds the WHERE clause and binds the results to the grid and
''' navigation bar. From there, double-click, Enter or the select button runs Selecionar, which
''' writes back and closes. Closing clears both shared names so the next opening starts without a
''' leftover caller.
''' </summary>
Public Class frm_Pesq_Plano_Contas_AFI_OT
    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String
    ''' <summary>
    ''' When True, the Shown handler runs a search as soon as the form appears; it starts False and
    ''' is not changed here.
    ''' </summary>
    Dim X_Pesquisa_Nome_Digitado As Boolean = False

    Private Sub Carrega_Imagens()

        Try

            ' Images are fetched by position from the main form's shared list, so each index used
            ' here must exist there; a missing one raises an exception that ends in the Catch.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception

            ' Every handler in this form reports errors the same way: the exception text plus the
            ' running method's name, read through reflection.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Pesquisar()

        Try

            ' Falls back to Frm_Nome when no caller was recorded, matching the same fallback in
            ' the Shown handler.
            If Frm_Chamou = "" Then
                Frm_Chamou = Frm_Nome
            End If

            Dim dst_Dados As New DataSet()
            Dim bds_Dados As New BindingSource()

            ' Get_Texto_Pesquisa decides whether the search may proceed; a False result leaves the
            ' grid and status bar untouched.
            If Get_Texto_Pesquisa(Me.txt_Texto, True) = False Then
                Exit Sub
            End If

            Dim X_Filtro As String
            Dim X_SQL As String
            Dim X_Order_By As String

            ' The base condition excludes rows whose account code is not positive, so every later
            ' criterion is appended with AND.
            X_Filtro = "(CD_CONTA_CONTABIL > 0) "

            Select Case Frm_Chamou

                Case "frm_Requisicao"

                    ' Only these two callers restrict results to the current company; any other
                    ' caller sees all companies.
                    X_Filtro &= " AND CD_EMPRESA = " & Codigo_Empresa

                Case "frm_Compras_Ordem_Compra"

                    X_Filtro &= " AND CD_EMPRESA = " & Codigo_Empresa

            End Select

            ' With an empty text box no field criterion is added, so the search returns every row
            ' allowed by the base and company filters.
            If Trim(txt_Texto.Text) <> "" Then

                Select Case cmb_Campos.SelectedIndex

                    Case 0

                        ' Field 0 matches the account code exactly; the text is converted with
                        ' CLng, so it must hold a whole number.
                        X_Filtro &= " AND (CD_CONTA_CONTABIL =" & CLng(txt_Texto.Text) & ")"

                    Case 1

                        ' Method 0 is a prefix match and any other method is a contains match. For
                        ' example, with caller frm_Requisicao, company 3 and text CAIXA, method 0
                        ' gives "(CD_CONTA_CONTABIL > 0)  AND CD_EMPRESA = 3 AND (DS_CONTA Like
                        ' 'CAIXA%')", while method 1 gives Like '%CAIXA%'.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            ' Doubling single quotes keeps a description such as D'Agua inside the
                            ' SQL literal as 'D''Agua%'.
                            X_Filtro &= " AND (DS_CONTA Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            X_Filtro &= " AND (DS_CONTA Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If

                    Case 2

                        ' Field 2 matches the row identifier CD_ID exactly, again through CLng.
                        X_Filtro &= " AND (CD_ID =" & CLng(txt_Texto.Text) & ")"

                End Select

            End If

            ' The whole filter is wrapped in parentheses, and results are ordered by company;
            ' Ordenar_Dados_Configuracao_Usuario is applied to the binding source afterwards.
            X_SQL = "SELECT " &
                    "CD_ID, " &
                    "CD_CONTA_CONTABIL, " &
                    "DS_CONTA, " &
                    "CD_EMPRESA, " &
                    "DS_EMPRESA, " &
                    "X_OBRIGA_AFI, " &
                    "X_OBRIGA_OT " &
                    "FROM DBO.SEL_PLANO_CONTAS_AFI_OT " &
                    "WHERE (" & X_Filtro & ") ORDER BY CD_EMPRESA"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text repaint before the blocking query starts.
            System.Windows.Forms.Application.DoEvents()

            'Chamada da Função de Pesquisas.
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(X_SQL, dst_Dados, "SEL_PLANO_CONTAS_AFI_OT", 0)

            'Carrego a Origem de Dados com os dados encontrados
            bds_Dados.DataSource = dst_Dados
            ' The table name given to Set_Data_Pesquisa must match the one read back here, or
            ' Tables returns Nothing and the assignment fails.
            bds_Dados.DataMember = dst_Dados.Tables("SEL_PLANO_CONTAS_AFI_OT").TableName

            Call Ordenar_Dados_Configuracao_Usuario(bds_Dados)

            ' The grid is bound to the navigation bar's BindingSource, so both share one current
            ' position and Selecionar reads the row the bar shows.
            Me.Nav_Bar.BindingSource = bds_Dados
            Me.dgv_Pesquisa.DataSource = Me.Nav_Bar.BindingSource

            ' On an empty result the user is told to change the criteria; otherwise focus moves to
            ' the grid so Enter can select at once.
            If Me.dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                Me.dgv_Pesquisa.Focus()
            End If

            Call Loading_Fim(False)

            X_Filtro = String.Empty
            X_Order_By = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Selecionar()

        Try

            ' With no rows there is nothing to return, so the form stays open.
            If Me.dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            sta_Info.Text = "Aguarde... Selecionando Dados."
            System.Windows.Forms.Application.DoEvents()

            Select Case Frm_Chamou

                Case "frm_Requisicao"

                    ' The selected account code goes into the caller's text box and its
                    ' description into the caller's label.
                    frm_Requisicao.txt_Conta_Contabil.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CONTABIL").Value
                    frm_Requisicao.lbl_Conta_Contabil.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao.txt_Conta_Contabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' SendKeys queues a Tab keystroke for whichever window is active when it is
                    ' processed.
                    SendKeys.Send("{TAB}")

                Case "frm_Plano_Contas_AFI_OT"

                    ' For this caller nothing is written into another form; only the row's CD_ID
                    ' is left in Codigo_Pesquisado.
                    Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value

                Case "frm_Compras_Ordem_Compra"

                    frm_Compras_Ordem_Compra.txt_Conta_Contabil.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CONTABIL").Value
                    frm_Compras_Ordem_Compra.lbl_Conta_Contabil.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Ordem_Compra.txt_Conta_Contabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")


            End Select

            ' The form closes after any caller, including one not listed above, whose selection is
            ' simply dropped.
            Me.Close()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets header alignment for the designer columns, which must already exist under these names.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            Me.dgv_Pesquisa.Columns("CD_ID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_CONTA_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_CONTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Pesquisa.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Pesquisa.Columns("X_OBRIGA_AFI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("X_OBRIGA_OT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With automatic column generation off, binding the dataset adds no extra columns
            ' beyond the ones defined for the grid.
            Me.dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.GotFocus

        Try

            Call ComFocus(Me, txt_Texto, "", 0)

            ' The status text tells the user which field the typed text will be matched against.
            Select Case cmb_Campos.SelectedIndex

                Case 0

                    st_Pesquisa.Text = "Código da Conta."

                Case 1

                    st_Pesquisa.Text = " Descrição Conta Contabil."

                Case 2

                    st_Pesquisa.Text = " Código."

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Pesq_Plano_Contas_AFI_OT_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            ' Clearing both shared names stops a later search from acting for this form's caller.
            Frm_Nome = String.Empty
            Frm_Chamou = String.Empty

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Pesq_Plano_Contas_AFI_OT_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' The configured search key runs a search unless Shift is held; Handled stays False,
            ' so the key still reaches other handlers.
            If e.KeyCode = Cd_Pesquisar And Not e.Shift Then

                e.Handled = False
                Call Pesquisar()

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Pesq_Plano_Contas_AFI_OT_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Select Case Asc(e.KeyChar)

                Case Keys.Enter

                    ' Marking Enter handled stops the character from being processed further after
                    ' a text-box search or grid selection.
                    e.Handled = True

                Case Keys.Escape

                    Me.Close()

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress

        Try

            Select Case Me.cmb_Campos.SelectedIndex

                Case 0

                    ' Numeric fields (0 and 2) pass each typed character through Numeros by its
                    ' code, and the description field passes it through Letras.
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case 1

                    e.KeyChar = Letras(e.KeyChar, False)

                Case 2

                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged

        Try

            ' The method only affects description searches, so a non-empty text is searched again
            ' at once with the new method.
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged

        Try

            Select Case cmb_Campos.SelectedIndex

                Case 1

                    ' The match method is offered only for the description field, the one case in
                    ' Pesquisar that reads it.
                    cmb_Metodo.Enabled = True

                Case Else

                    cmb_Metodo.Enabled = False

            End Select

            ' The text box is cleared on every field change, because text typed for the
            ' description would fail the CLng conversion used by the numeric fields.
            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Texto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Texto.LostFocus

        Try

            Call SemFocus(Me, txt_Texto, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Pesq_Plano_Contas_AFI_OT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Header alignment runs at Load, before Shown restores settings and possibly searches.
        Call Alinha_Header()

    End Sub

    Private Sub frm_Pesq_Plano_Contas_AFI_OT_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Try

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)

            ' Form settings are loaded first; then the field and method indexes come from
            ' Codigo_Campo and X_Metodo.
            Call Carrega_Configuracoes_Formulario(Me)

            If Frm_Chamou = "" Then
                Frm_Chamou = Frm_Nome
            End If

            ' When the index changes, cmb_Campos_SelectedIndexChanged runs, enabling or disabling
            ' the method combo and clearing the text. Because of that, changing the method next
            ' does not trigger a search.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = X_Metodo

            Select Case Frm_Chamou

                Case ""

                Case Else

            End Select

            If X_Pesquisa_Nome_Digitado = True Then
                Pesquisar()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            Call Pesquisar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_MultiSelecao_Click(sender As System.Object, e As System.EventArgs) Handles btn_MultiSelecao.Click

        Try

            Call Selecionar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            Me.Close()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgv_Pesquisa.DoubleClick

        ' Double-clicking the grid selects the current row, just like Enter or the select button.
        Call Selecionar()

    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            ' Shows table information for the base table and the view this form queries.
            Call Informacao_Tabelas(Me, " TBL_PLANO_CONTAS_AFI_OT", "SEL_PLANO_CONTAS_AFI_OT")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
