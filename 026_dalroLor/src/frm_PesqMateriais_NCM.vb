' Searches NCM records, shows them in a grid with a navigator, and returns the chosen code or
' codes to the form named in frm_Chamou. Pesquisar builds a filter from the search text and two
' combos, fills the NCM table through Gera_NCM if it is empty, runs the query and binds the
' result. Selecionar checks the current row and dispatches by caller name. For the two report
' callers with several selected rows, it hands off to Multi_Selecao, which joins the NR_NCM
' values. Every routine reports exceptions through Trata_Erros with its own method name.
Imports System.Reflection

Partial Public Class frm_PesqMateriais_NCM
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_MultiSelecao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_NCM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_NCM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_NCM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ALIQUOTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ALIQUOTA_TRIBUTOS_NF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Regerar_NCM As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Names of the report form's target controls, assigned in Selecionar just before the report
    ''' helper routines are called.
    ''' </summary>
    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String

    ''' <summary>
    ''' Takes toolbar icons by fixed index from the main form's shared image list; an index that is
    ''' out of range throws, and the error goes to Trata_Erros instead of stopping the form.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Regerar_NCM.Image = frm_Principal.img_Menus.Images(20)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Pesquisar()

        Try

            ' With no caller recorded, frm_Nome is used so that later code dispatching on
            ' frm_Chamou has a value.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim strSql As String
            Dim ds As New DataSet
            Dim _BS As New BindingSource

            ' A False result from Get_Texto_Pesquisa ends the search before any query is built.
            If Get_Texto_Pesquisa(txt_Texto, True) = False Then
                Exit Sub
            End If

            ' A base condition that always exists lets each later clause be added with AND; with
            ' empty text, every row with a positive CD_NCM is returned.
            strSql = "(CD_NCM > 0)"

            If Trim(txt_Texto.Text) <> "" Then
                ' Field index 0 filters NR_NCM and 1 filters DS_NCM. Method 0 is a prefix match
                ' and any other method is a contains match. For example, text 8471 with both
                ' indexes 0 gives "(CD_NCM > 0) AND (NR_NCM Like '8471%')". Doubling single quotes
                ' keeps input such as D'agua inside the literal. Any other field index adds no
                ' clause.
                Select Case cmb_Campos.SelectedIndex
                    Case 0
                        If cmb_Metodo.SelectedIndex = 0 Then
                            strSql = strSql + " AND (NR_NCM Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            strSql = strSql + " AND (NR_NCM Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                    Case 1
                        If cmb_Metodo.SelectedIndex = 0 Then
                            strSql = strSql + " AND (DS_NCM Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            strSql = strSql + " AND (DS_NCM Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                End Select
            End If

            st_Pesquisa.Text = "Aguarde... Verificando se Existe NCM Cadastrado."

            ' Lets the status label repaint before the blocking count and generation work.
            Application.DoEvents()

            ' When the table has no rows, Gera_NCM runs first so that the first search has data to
            ' return.
            If Busca_Count("TBL_MATERIAIS_NCM", "") <= 0 Then
                Gera_NCM()
            End If

            Set_IBPT(False, "")

            ' In contains mode, the filter is passed through Monta_Filtro_Like together with the
            ' search box.
            If cmb_Metodo.SelectedIndex = 1 Then
                strSql = Monta_Filtro_Like(strSql, txt_Texto)
            End If

            strSql = Filtro_Binding_Source_Pesquisa(strSql)

            ' The adjusted filter is wrapped in parentheses so that any OR it contains stays
            ' grouped, and the results are ordered by NR_NCM.
            Dim strSQLTemp As String = "SELECT * FROM DBO.TBL_MATERIAIS_NCM WHERE (" + strSql + ") ORDER BY NR_NCM"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."

            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(strSQLTemp, ds, "TBL_MATERIAIS_NCM", 0)

            ' Each search creates a fresh BindingSource that the grid and the navigator share, so
            ' moving in the navigator moves the grid's current row.
            _BS.DataSource = ds
            _BS.DataMember = ds.Tables("TBL_MATERIAIS_NCM").TableName

            Ordenar_Dados_Configuracao_Usuario(_BS)

            Nav_Bar.BindingSource = _BS

            dgv_Pesquisa.DataSource = _BS

            ' An empty result only shows a message, and Loading_Fim still runs afterward.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr &
                  "Verifique seus Critérios de Pesquisa.",
                   MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            strSql = String.Empty
            strSQLTemp = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a semicolon-separated list of the NR_NCM values from every selected row, in grid
    ''' order, and writes it into the calling report's NCM box. Callers not listed here get no
    ''' output, and the form just closes.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try

            Dim X As Integer = 0

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou

                Case "frm_Rel_Faturamento"

                    frm_Rel_Faturamento.txt_NCM.Text = ""

                    For X = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(X).Selected = True Then
                            frm_Rel_Faturamento.txt_NCM.Text = frm_Rel_Faturamento.txt_NCM.Text & dgv_Pesquisa.Rows(X).Cells("NR_NCM").Value & ";"
                        End If
                    Next

                    ' Each value is added with a trailing ";", and Mid removes the last character.
                    ' For example, "8471;8528;" becomes "8471;8528". When called from Selecionar,
                    ' at least two rows are selected, so the text is not empty here.
                    frm_Rel_Faturamento.txt_NCM.Text = Mid(frm_Rel_Faturamento.txt_NCM.Text, 1, Len(frm_Rel_Faturamento.txt_NCM.Text) - 1)

                    ' Passes an empty message to the main form's ErrorProvider for the filled box.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_NCM, "", ErrorIconAlignment.MiddleLeft)

                    ' Sends a Tab keystroke to the window that has focus.
                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Materiais_Inventario_NCM"

                    ' This caller name writes into frm_Rel_Materiais, not into a form with the
                    ' same name.
                    frm_Rel_Materiais.txt_NCM.Text = ""

                    For X = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(X).Selected = True Then
                            frm_Rel_Materiais.txt_NCM.Text = frm_Rel_Materiais.txt_NCM.Text & dgv_Pesquisa.Rows(X).Cells("NR_NCM").Value & ";"
                        End If
                    Next

                    frm_Rel_Materiais.txt_NCM.Text = Mid(frm_Rel_Materiais.txt_NCM.Text, 1, Len(frm_Rel_Materiais.txt_NCM.Text) - 1)

                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_NCM, "", ErrorIconAlignment.MiddleLeft)

                    SendKeys.Send("{TAB}")

            End Select

            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates the current row, then routes the result according to frm_Chamou. Some callers
    ''' receive the text NR_NCM, one receives the numeric CD_NCM, and the report callers may receive
    ''' a joined list.
    ''' </summary>
    Private Sub Selecionar()

        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' NCM numbers shorter than 8 characters are refused. For example, "8471" (length 4) is
            ' rejected, while "84713012" is accepted. The check uses only the current row, even
            ' when several rows are selected.
            If Len(dgv_Pesquisa.CurrentRow.Cells("NR_NCM").Value) < 8 Then
                MsgBox("NCM não pode ser Utilizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Application.DoEvents()

            Select Case frm_Chamou

                Case "frm_Compras_Cotacao_Multipla"

                    frm_Compras_Cotacao_Multipla.txt_NCM.Text = dgv_Pesquisa.CurrentRow.Cells("NR_NCM").Value

                Case "frm_Materiais_NCM"

                    ' This caller receives the record key in Codigo_Pesquisado instead of the NCM
                    ' text.
                    Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells("CD_NCM").Value)

                Case "frm_Materiais"

                    frm_Materiais.txt_NCM.Text = dgv_Pesquisa.CurrentRow.Cells("NR_NCM").Value

                Case "frm_Rel_Faturamento"

                    ' Set before either report helper runs so that it knows which controls to
                    ' fill.
                    txt_Relatorio = "txt_NCM"
                    lbl_Relatorio = "lbl_NCM"

                    ' SelectedRows counts whole-row selections only. More than one row takes the
                    ' joined-list path, and otherwise only the current row is sent.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Faturamento.txt_NCM.Text = dgv_Pesquisa.CurrentRow.Cells("NR_NCM").Value

                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_NCM, "", ErrorIconAlignment.MiddleLeft)

                        Selecionar_Relatorios()
                    End If

                Case "frm_Rel_Materiais_Inventario_NCM"

                    txt_Relatorio = "txt_NCM"
                    lbl_Relatorio = "lbl_NCM"

                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Materiais.txt_NCM.Text = dgv_Pesquisa.CurrentRow.Cells("NR_NCM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_NCM, "", ErrorIconAlignment.MiddleLeft)

                        Selecionar_Relatorios()
                    End If

            End Select

            ' Closes after dispatch, including for caller names that match no case.
            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
