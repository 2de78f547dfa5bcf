''' <summary>
''' Search window for boleto occurrences: it queries TBL_FINANCEIRO_BOLETOS_OCORRENCIAS, shows the
''' rows in a grid and hands the chosen row back to frm_Financeiro_Convenios_Ocorrencias. Pesquisar
''' builds a filter from the text box and the two combos, runs the query and binds one BindingSource
''' to both the grid and Nav_Bar. Selecionar, reached by double-click, Enter on the grid or the
''' multi-selection button, copies CD_ID into Codigo_Pesquisado and sets the caller's cmb_Boleto
''' from the row's NR_BANCO. The shared frm_Chamou and frm_Nome values decide whom to answer; they
''' are defaulted on Shown and cleared on FormClosed.
''' </summary>
Public Class frm_PesqFinanceiro_Convenios_Ocorrencias
    ''' <summary>
    ''' Gives the buttons icons from the main form's shared image list, and gives Nav_Bar that same
    ''' list so its own items can use the same indexes.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the search controls, fills a DataSet through Set_Data_Pesquisa
    ''' and binds the result to the grid and navigator.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            ' Same default as in Shown, so a search run before Shown still has a caller name to
            ' filter or select for.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Str_Pesquisar As String
            Dim Ds_Pesquisa As New DataSet
            Dim Source_Pesquisa As New BindingSource

            ' If Get_Texto_Pesquisa returns False, the search stops before any query is built.
            If Get_Texto_Pesquisa(txt_Texto, False) = False Then Exit Sub

            ' An always-true seed, so each extra condition can simply be appended with " AND ".
            Str_Pesquisar = "(CD_ID > -1)"

            ' Blank text leaves only the seed, so every row is listed.
            If Trim$(txt_Texto.Text) <> "" Then
                Select Case cmb_Campos.SelectedIndex
                    Case 0 'Código
                        ' Val reads the leading number and yields 0 when there is none: "12a"
                        ' gives "(CD_OCORRENCIA =12)" and "abc" gives "(CD_OCORRENCIA =0)".
                        Str_Pesquisar = Str_Pesquisar & " AND (CD_OCORRENCIA =" & Val(txt_Texto.Text) & ")"
                    Case 1 'Descrição
                        If cmb_Metodo.SelectedIndex = 0 Then
                            ' Method 0 is a prefix match: with the text O'Brien, quotes are
                            ' doubled and the clause becomes "AND (DS_OCORRENCIA Like
                            ' 'O''Brien%')".
                            Str_Pesquisar = Str_Pesquisar & " AND (DS_OCORRENCIA Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            ' Any other method matches anywhere in the description, for example
                            ' "Like '%taxa%'".
                            Str_Pesquisar = Str_Pesquisar & " AND (DS_OCORRENCIA Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                End Select
            End If

            ' The clause passes through Filtro_Binding_Source_Pesquisa, and its return value
            ' replaces it before the clause is wrapped in parentheses below.
            Str_Pesquisar = Filtro_Binding_Source_Pesquisa(Str_Pesquisar)

            ' ORDER BY CD_ID gives a fixed base order. Ordenar_Dados_Configuracao_Usuario then
            ' gets the bound source.
            Dim Cmd_Select As String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_OCORRENCIAS " &
                         "WHERE " &
                         "(" & Str_Pesquisar & ") " &
                         "ORDER BY CD_ID"

            ' DoEvents repaints the status text before the query blocks the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Loading_Inicia(False)

            ' The table name given here must match the one read back on the next lines, or
            ' Tables.Item returns Nothing and the DataMember line throws.
            Set_Data_Pesquisa(Cmd_Select, Ds_Pesquisa, "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", 0L)
            Source_Pesquisa.DataSource = Ds_Pesquisa
            Source_Pesquisa.DataMember = Ds_Pesquisa.Tables.Item("TBL_FINANCEIRO_BOLETOS_OCORRENCIAS").TableName
            ' The user's saved ordering is applied to the source before it is bound.
            Ordenar_Dados_Configuracao_Usuario(Source_Pesquisa)

            ' The grid and the navigator share one BindingSource, so moving in either one moves
            ' the current row of both.
            Nav_Bar.BindingSource = Source_Pesquisa
            dgv_Pesquisa.DataSource = Source_Pesquisa

            ' When rows were found, focus goes to the grid, so Enter or a double-click can select
            ' straight away.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." &
                       vbCr & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            Str_Pesquisar = String.Empty
            Cmd_Select = String.Empty

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the caller's cmb_Boleto index into an extra " AND NR_BANCO = n" clause. When the
    ''' caller is another form, for indexes without a Case such as 19, or on error, the result is
    ''' "".
    ''' </summary>
    Private Function Verifica_Banco() As String
        Dim RetVal As String = ""

        Try
            Select Case frm_Chamou
                Case "frm_Financeiro_Convenios_Ocorrencias"
                    Select Case frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex
                        Case 0
                            RetVal = " AND NR_BANCO = 001"

                        Case 1
                            RetVal = " AND NR_BANCO = 237"

                        ' Indexes 2 and 11 both give NR_BANCO 104.
                        Case 2, 11
                            RetVal = " AND NR_BANCO = 104"

                        Case 3
                            RetVal = " AND NR_BANCO = 399"

                        Case 4
                            RetVal = " AND NR_BANCO = 341"

                        Case 5
                            RetVal = " AND NR_BANCO = 033"

                        Case 6
                            RetVal = " AND NR_BANCO = 748"

                        Case 7
                            RetVal = " AND NR_BANCO = 409"

                        Case 8
                            RetVal = " AND NR_BANCO = 041"

                        Case 9
                            RetVal = " AND NR_BANCO = 756"

                        Case 10
                            RetVal = " AND NR_BANCO = 356"

                        Case 12
                            RetVal = " AND NR_BANCO = 389"

                        Case 13
                            RetVal = " AND NR_BANCO = 422"

                        Case 14
                            RetVal = " AND NR_BANCO = 745"

                        Case 15
                            RetVal = " AND NR_BANCO = 254"

                        Case 16
                            RetVal = " AND NR_BANCO = 707"

                        Case 17
                            RetVal = " AND NR_BANCO = 085"

                        Case 18
                            RetVal = " AND NR_BANCO = 637"

                        Case 20
                            RetVal = " AND NR_BANCO = 085"

                        Case 21
                            RetVal = " AND NR_BANCO = 237"

                        Case 22
                            RetVal = " AND NR_BANCO = 004"

                        Case 23
                            RetVal = " AND NR_BANCO = 756"

                        ' An index of -1 (nothing selected) lands here too and adds no bank
                        ' condition.
                        Case Else
                            RetVal = ""
                    End Select

                Case Else
                    RetVal = ""
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            RetVal = ""
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Returns early when the grid has no rows. Otherwise it sets the status text and closes the
    ''' form.
    ''' </summary>
    Private Sub Multi_Selecao()
        Try
            ' With no rows there is nothing to select, so the form stays open.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case ""
            End Select

            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Answers the caller with the current grid row, then closes.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            ' Only this caller name gets a result. With any other name the form closes without
            ' writing anything.
            Select Case frm_Chamou
                Case "frm_Financeiro_Convenios_Ocorrencias"
                    ' CD_ID is read from the current row into the shared Codigo_Pesquisado, for
                    ' the caller to use once this form closes.
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value
                    ' This must run before Close, because it reads NR_BANCO from the same current
                    ' row.
                    Verifica_Tipo_Boleto()
            End Select

            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Load, before any data is bound, so the CD_OCORRENCIA column must already exist in
    ''' the designer.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns.Item("CD_OCORRENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turning off auto-generation keeps binding the SELECT * result from adding a column
            ' for every table field; only the designed columns show.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of the index-to-bank mapping: the row's NR_BANCO picks the caller's cmb_Boleto
    ''' index.
    ''' </summary>
    Private Sub Verifica_Tipo_Boleto()
        Try
            ' Select Case stops at the first matching Case, so a value listed twice, such as
            ' "085", "237" or "756", always gets the index of its earlier Case (17, 1 and 9). A
            ' value not listed leaves the combo as it was.
            Select Case dgv_Pesquisa.CurrentRow.Cells("NR_BANCO").Value
                Case "001"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 0

                Case "237"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 1

                Case "104"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 2

                Case "399"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 3

                Case "341"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 4

                Case "033"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 5

                Case "748"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 6

                Case "409"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 7

                Case "041"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 8

                Case "756"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 9

                Case "356"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 10

                Case "389"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 12

                Case "422"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 13

                Case "745"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 14

                Case "254"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 15

                Case "707"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 16

                Case "085"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 17

                Case "637"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 18

                Case "085"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 20

                Case "237"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 21

                Case "004"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 22

                Case "756"
                    frm_Financeiro_Convenios_Ocorrencias.cmb_Boleto.SelectedIndex = 23
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the box through ComFocus and puts a hint for the chosen field in the status bar.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código da Ocorrência."
                Case 1
                    st_Pesquisa.Text = "Descrição da Ocorrência."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared caller names, so the next search form opened starts with no caller and
    ''' takes frm_Nome again on Shown.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Boletos_Carteiras_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search shortcut runs only without Shift. Setting e.Handled to False leaves the key free
    ''' for other handlers.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Boletos_Carteiras_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter (13) is marked handled at form level, and Escape (27) closes the form without
    ''' selecting.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Boletos_Carteiras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the text box searches directly. On the grid, the same key selects instead.
    ''' </summary>
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by what Numeros returns (for the code field) or Letras
    ''' returns (for the description field).
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0  'Código
                    ' Numeros takes and returns a character code, so the character goes to Int32
                    ' and back to Char.
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 1  'Descrição
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changing between prefix and contains re-runs an existing search. Nothing happens while the
    ''' box is blank.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            If Trim$(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The method combo only affects description searches, so it is disabled for the code field
    ''' (index 0).
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0  'Código
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            ' Old text is cleared because it may not suit the new field's key filter. Focusing
            ' then fires GotFocus, which updates the status hint.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Try
            SemFocus(Me, txt_Texto, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The header alignment runs here, early enough for the first bind in Pesquisar to use the
    ''' designed columns.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Boletos_Carteiras_Load(sender As Object, e As EventArgs) Handles Me.Load
        Alinha_Header()
    End Sub

    ''' <summary>
    ''' Initial setup runs after the form is on screen: icons, tooltips, saved form settings, caller
    ''' name and the starting search field and method.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Convenios_Ocorrencias_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            ' If no caller has been set, the form records its own name, frm_Nome, as the caller.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' The field is set before the method. If the index changes, the field handler clears
            ' the text, so the next line's method change finds a blank box and does not start a
            ' search.
            cmb_Campos.SelectedIndex = Codigo_Campo
            ' X_Metodo is converted to Int32 to give the method index; a value that cannot be
            ' converted throws into the Catch below.
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The button sends the key configured as Cd_Pesquisar, so clicks and the shortcut share one
    ''' path into Pesquisar through the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(CInt(Cd_Pesquisar)) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The multi-selection button runs the same single-row Selecionar as a double-click or Enter on
    ''' the grid.
    ''' </summary>
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            Selecionar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one has no Try block of its own; errors rely on the Try
    ''' inside Selecionar.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Selecionar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the table name and a second object name to Informacao_Tabelas for the information
    ''' window.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            Informacao_Tabelas(Me, "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "SEL_FINANCEIRO_BOLETOS_OCORRENCIAS")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
