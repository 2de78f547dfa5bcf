''' <summary>
''' Searches projected financial entries by building a SQL WHERE clause from several sources: the
''' main window's period, the session's branch and company, the chosen field and the matching
''' method. It binds the resulting SEL_FINANCEIRO_PROJECOES rows to the main grid. While the
''' "Parcelas" tab is selected, the current entry's instalments are loaded into the second grid, so
''' Pesquisar_Parcelas relies on dgv_Pesquisa already holding rows. The form exchanges data with its
''' caller only through shared Variaveis fields: Shown reads Codigo_Campo and X_Metodo, Selecionar
''' writes Codigo_Pesquisado, and closing clears frm_Nome and frm_Chamou. A search starts from Enter
''' in the text box, from the configured search key, from the search button (which sends that key),
''' or from changing the method while text is present.
''' </summary>
Public Class frm_PesqFinanceiro_Projecoes

    '==================================================================================================================================================================================================================================
    '== ROTINA.: Pesquisa Lançamentos do Financeiro.
    '==================================================================================================================================================================================================================================

#Region "Variaveis"

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Takes every toolbar icon by position from the main form's shared ImageList, so these indices
    ''' must follow that list's order; it runs from Shown, after the designer has created the
    ''' controls.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            '=== Diciona o ImageList ao ToolBar.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            '=== Mensagem de Erro.
        Catch ex As Exception
            ' Any failure, such as an index past the end of the image list, is handed to
            ' Trata_Erros with this method's name appended rather than escaping the event.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the criterion in a fixed order: the base clause, then the period, then branch and
    ''' company, then the field filter, then the Like rewrite, and finally
    ''' Filtro_Binding_Source_Pesquisa. The base clause keeps the string non-empty so every later
    ''' piece can be joined with AND.
    ''' </summary>
    Private Sub Pesquisar()

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            Dim s_Criterio As String
            Dim s_Uf As String
            Dim s_SQL As String
            Dim s_Texto As String
            ' A new DataSet and BindingSource are made on each run, so the grid and navigator are
            ' rebound to fresh objects rather than refilled.
            Dim ds_Dados As New DataSet
            Dim bs_Dados As New BindingSource

            '=== Chamado.
            If Variaveis.frm_Chamou = "" Then
                ' When no caller was recorded, frm_Chamou falls back to frm_Nome, the value
                ' Selecionar later compares against.
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If

            '=== Obtem o Texto a ser Pesquisado.
            If Funcoes.Get_Texto_Pesquisa(Me.txt_Texto, True) = False Then
                ' When Get_Texto_Pesquisa returns False, the search ends before any query and the
                ' status text is left as it was.
                Exit Sub
            End If

            '=== Inicia o Massa de dados.
            s_Criterio = "(CD_LANCAMENTO > 0)"

            '=== Periodo.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) = True And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) = True Then
                ' The status-bar period is read as two dates: characters 1 to 10 and everything
                ' from character 14 on, so the three characters between them act as a separator.
                ' Both parts must parse as dates or no period filter is added; each is rewritten
                ' as yyyy-MM-dd text for the SQL CONVERT calls.
                s_Criterio = s_Criterio & " AND " &
                                          "(DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If

            '=== Usuario.
            If Variaveis.Codigo_Usuario <> 0 Then
                ' Only when a user code is set are rows limited to the session's branch and
                ' company; with Codigo_Usuario equal to 0, every branch and company is searched.
                s_Criterio = s_Criterio & " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            '=== Monta o Criterio da Pesquisa.
            If Trim(Me.txt_Texto.Text) = "" Then
            Else

                '=== Texto com Aspas Duplicadas.
                s_Texto = Replace(Me.txt_Texto.Text, "'", "''")

                '=== Com o Texto..
                '=== Verificar o Uso dos Parenteses.
                Select Case Me.cmb_Campos.SelectedIndex

                    '=== Lançamento.
                    Case 0
                        ' CLng throws on text that is not a whole number, and the Catch ends the
                        ' search before any query runs. The key filter for fields 0 and 1 goes
                        ' through Funcoes.Numeros.
                        s_Criterio = s_Criterio & " AND " &
                                             "(" &
                                             "CD_LANCAMENTO =" & CLng(Me.txt_Texto.Text) &
                                             ")"

                    '=== Dt. Lancamento.
                    Case 1
                        ' Format_Data has to accept the text before CDate runs on it; if it does
                        ' not, the search ends without a query.
                        If Funcoes.Format_Data(Me.txt_Texto, Me.txt_Texto.Text) = False Then
                            Exit Sub
                        End If
                        ' The date is matched by equality on DT_LANCAMENTO, not by a range.
                        s_Criterio = s_Criterio & " AND " &
                                             "DT_LANCAMENTO = CONVERT(DATETIME, '" & Format(CDate(Me.txt_Texto.Text), "yyyy-MM-dd") & "', 102)"

                    '=== Entidade.
                    Case 2
                        ' Method index 0 gives a starts-with match and any other index a contains
                        ' match. Because s_Texto has its single quotes doubled, typing ab with
                        ' index 1 yields (DS_ENTIDADE Like '%ab%').
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_ENTIDADE Like '" & s_Texto & "%')"
                        Else
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_ENTIDADE Like '%" & s_Texto & "%')"
                        End If

                    '=== Filial.
                    Case 3
                        ' Uses the same starts-with or contains choice as the entity case, applied
                        ' to the branch description.
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_FILIAL Like '" & s_Texto & "%')"
                        Else
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_FILIAL Like '%" & s_Texto & "%')"
                        End If

                    '=== Usuario Cadastrou.
                    Case 4
                        ' Uses the same starts-with or contains choice, applied to the login that
                        ' created the entry.
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_LOGIN Like '" & s_Texto & "%')"
                        Else
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_LOGIN Like '%" & s_Texto & "%')"
                        End If

                    '=== Usuario alterou.
                    Case 5
                        ' Uses the same starts-with or contains choice, applied to the login that
                        ' last changed the entry. A field index outside 0 to 5 adds no field
                        ' filter.
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_LOGINAT Like '" & s_Texto & "%')"
                        Else
                            s_Criterio = s_Criterio & " AND " &
                                                 "(DS_LOGINAT Like '%" & s_Texto & "%')"
                        End If
                End Select

            End If

            '=== Verifica Se Existe Like na Pesquisa.
            If Me.cmb_Metodo.SelectedIndex = 1 Then
                ' This rewrite runs whenever the method index is 1, even for fields 0 and 1: there
                ' the method combo is disabled but keeps its last selected index.
                s_Criterio = Funcoes.Monta_Filtro_Like(s_Criterio, Me.txt_Texto)
            End If

            '=== Concatena.
            s_Criterio = Filtro_Binding_Source_Pesquisa(s_Criterio)

            '=== Monta a Sql de Pesquisa.
            s_SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_PROJECOES WHERE (" & s_Criterio & ") ORDER BY CD_LANCAMENTO DESC"

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Me.st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            ' Pairs with Loading_Fim further down; both take False.
            Call Loading_Inicia(False)

            '=== Atualiza o DataSet.
            Call Set_Data_Pesquisa(s_SQL, ds_Dados, "SEL_FINANCEIRO_PROJECOES", 0)

            '=== Define a Fonte de Dados do BindingSource com base no DataSet.
            bs_Dados.DataSource = ds_Dados
            ' The table name passed to Set_Data_Pesquisa must match the one read here; if no such
            ' table exists, Tables returns Nothing and reading TableName throws into the Catch.
            bs_Dados.DataMember = ds_Dados.Tables("SEL_FINANCEIRO_PROJECOES").TableName

            '=== Ordena Pesquisa Conforme Configuração Usuario.
            Call Ordenar_Dados_Configuracao_Usuario(bs_Dados)

            '=== Define o BindingSource como fonte de dados para o BindingNavigator.
            Me.Nav_Bar.BindingSource = bs_Dados
            ' The grid is bound after the user's saved ordering has been applied, so rows appear
            ' in that order; binding can also raise SelectionChanged, which loads instalments.
            Me.dgv_Pesquisa.DataSource = bs_Dados

            ' RowCount is read after binding; zero shows a message and skips the instalment
            ' lookup.
            If Me.dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Me.dgv_Pesquisa.Focus()
                '=== Pesquisa Parcelas.
                Select Case Me.tab_Principal.SelectedTab.Text
                    ' Instalments are refreshed only while their tab is selected, matched by the
                    ' tab's caption text.
                    Case "Parcelas"
                        Call Pesquisar_Parcelas()
                End Select
            End If

            Call Loading_Fim(False)

            '=== Limpar Variaveis.
            s_Criterio = ""
            s_Uf = ""

            Me.st_Pesquisa.Text = "Pronto."

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the instalments of the main grid's current entry into dgv_Pesquisa_Parcela, rebinding
    ''' it to a fresh DataSet on each call. With an empty grid it queries code 0, which the main
    ''' search never returns because it requires CD_LANCAMENTO &gt; 0, so the second grid is rebound
    ''' instead of keeping the previous entry's rows.
    ''' </summary>
    Private Sub Pesquisar_Parcelas()

        Dim s_Criterio As String
        Dim ds_Dados As New DataSet
        Dim bs_Dados As New BindingSource

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            '=== Inicia o Massa de dados.
            If Me.dgv_Pesquisa.RowCount <= 0 Then
                s_Criterio = "(CD_LANCAMENTO = 0)"
            Else
                ' The cell value is concatenated as it stands, so a code of 57 gives
                ' (CD_LANCAMENTO = 57).
                s_Criterio = "(CD_LANCAMENTO = " &
                    Me.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value &
                    ")"
            End If

            Me.st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."
            ' Repaints the status text before the query runs.
            System.Windows.Forms.Application.DoEvents()

            '=== Atualiza o DataSet.
            Call Set_Data_Pesquisa("SELECT CD_LANCAMENTO, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA FROM DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS WHERE (" & s_Criterio & ")", ds_Dados, "TBL_FINANCEIRO_PROJECOES_PARCELAS", 0)

            '=== Define a Fonte de Dados do BindingSource com base no DataSet.
            bs_Dados.DataSource = ds_Dados
            bs_Dados.DataMember = ds_Dados.Tables("TBL_FINANCEIRO_PROJECOES_PARCELAS").TableName

            ' AutoGenerateColumns was switched off in Alinha_Header, so only the designer's
            ' columns display the bound fields.
            Me.dgv_Pesquisa_Parcela.DataSource = bs_Dados

            '=== Limpar Variaveis.
            s_Criterio = ""

            Me.st_Pesquisa.Text = "Pronto."

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Multi_Selecao()

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            If Me.dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case Variaveis.frm_Chamou
                Case "frm_Rel_Materiais"
            End Select

            Me.Close()

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Hands the current row's code back to the caller and closes the form. Only a caller recorded
    ''' as frm_Financeiro_Projecoes receives a value; for any other caller the form simply closes.
    ''' With an empty grid the method returns and the form stays open.
    ''' </summary>
    Private Sub Selecionar()

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            If Me.dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            '=== Atribui o Codigo Pesquisado.
            Select Case Variaveis.frm_Chamou
                Case "frm_Financeiro_Projecoes"
                    Variaveis.Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
            End Select

            ' Close has to come after the assignment, because FormClosed clears frm_Nome and
            ' frm_Chamou.
            Me.Close()

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region

#Region "Funções"

    ''' <summary>
    ''' Called from Load. Columns are looked up by their designer names, so a renamed column throws,
    ''' and the Catch then skips the remaining lines, including switching off AutoGenerateColumns.
    ''' </summary>
    Private Sub Alinha_Header()

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            Me.dgv_Pesquisa.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("VL_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            '=== Auto Gera Colunas do DataGridView como Falso.
            Me.dgv_Pesquisa.AutoGenerateColumns = False

            ' Parcelas.
            Me.dgv_Pesquisa_Parcela.Columns("DT_VENCIMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The instalment grid's columns carry a _PARCELAS suffix and are found by those names,
            ' not by the SQL field names.
            Me.dgv_Pesquisa_Parcela.Columns("NR_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa_Parcela.Columns("VL_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            '=== Auto Gera Colunas do DataGridView como Falso.
            Me.dgv_Pesquisa_Parcela.AutoGenerateColumns = False

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos"

    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Status hints exist only for fields 0 and 1; for other fields the previous status
            ' text stays.
            Call ComFocus(Me, Me.txt_Texto, "", 0)

            Select Case Me.cmb_Campos.SelectedIndex
                Case 0
                    Me.st_Pesquisa.Text = "Código do Lançamento."
                Case 1
                    Me.st_Pesquisa.Text = "Numero do Documento."
            End Select

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clearing both shared names means the next search form opened starts with no caller and falls
    ''' back to frm_Nome in Shown.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Projecoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            Variaveis.frm_Nome = ""
            Variaveis.frm_Chamou = ""

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqFinanceiro_Projecoes_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Only the configured search key pressed without Shift starts a search; e.Shift is a
            ' Boolean, and 0 here stands for False.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
                Exit Sub
            End If

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqFinanceiro_Projecoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Asc of the typed character is compared with Keys values because Enter and Escape
            ' share their character codes, 13 and 27. Escape closes the form, which runs the
            ' FormClosed reset.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    e.Handled = True
                Case Keys.Escape
                    Me.Close()
            End Select

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_PesqEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Headers are aligned on Load, before Shown sets the icons and applies the user's form
        ' configuration.
        Call Alinha_Header()

    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Enter in the text box runs the search directly, whatever key is configured for
            ' searching.
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
                Exit Sub
            End If

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            '=== Somente Números.
            Select Case Me.cmb_Campos.SelectedIndex
                ' Fields 0 and 1 pass each character through Funcoes.Numeros by its numeric code
                ' and convert the result back to a Char; other fields go through Funcoes.Letras.
                ' Whatever those return replaces the typed key.
                Case 0, 1
                    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
                 '=== Somente Letras.
                Case Else
                    e.KeyChar = Funcoes.Letras(e.KeyChar, False)
            End Select

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Changing the method searches again only when there is text, since empty text adds no
            ' field filter anyway.
            If Trim(Me.txt_Texto.Text) <> "" Then
                Call Pesquisar()
                Exit Sub
            End If

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged

        '=== Chama a Procedure de Tratamento de Erros.
        Try
            ' Fields 0 and 1 match exactly by code or date, so the starts-with or contains choice
            ' is disabled for them.
            Select Case Me.cmb_Campos.SelectedIndex
                Case 0, 1
                    Me.cmb_Metodo.Enabled = False
                Case Else
                    Me.cmb_Metodo.Enabled = True
            End Select

            ' The text is cleared because text typed under one field may not suit the next field's
            ' character filter.
            Me.txt_Texto.Text = ""
            Me.txt_Texto.Focus()

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            Call SemFocus(Me, Me.txt_Texto, 1)

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Setting cmb_Campos raises its change handler, which clears the text,
    ''' toggles the method combo and focuses the text box. Setting cmb_Metodo afterwards raises its
    ''' own handler, which finds the text empty and does not search.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Projecoes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Me.Nav_Bar)

            '=== Carrega Configuração do Formulário Conforme Usuario.
            Call Carrega_Configuracoes_Formulario(Me)

            '=== Chamado.
            If Variaveis.frm_Chamou = "" Then
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If

            '=== Campo.
            Me.cmb_Campos.SelectedIndex = Variaveis.Codigo_Campo
            ' A stored index outside a combo's range throws into the Catch; if it is Codigo_Campo,
            ' cmb_Metodo is left unset.
            Me.cmb_Metodo.SelectedIndex = Variaveis.X_Metodo

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Instead of calling Pesquisar, the button sends the configured key's name in braces,
            ' so the form's KeyDown handler runs the search through the same path as the keyboard.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' The multi-selection button performs a single-row selection through Selecionar.
            Call Selecionar()

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            Me.Close()

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick

        ' Has no Try of its own; errors are handled inside Selecionar.
        Call Selecionar()

    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Enter in the grid selects the current row and closes the form instead of moving to
            ' the next row.
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
                Exit Sub
            End If

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        '=== Chama a Procedure de Tratamento de Erros.
        Try

            ' Passes both the base table name and the view this form queries.
            Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_PROJECOES", "SEL_FINANCEIRO_PROJECOES")

            '=== Mensagem de Erro.
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click

        ' Refreshes instalments on a click only when the Parcelas tab is selected and the grid has
        ' rows.
        If Me.dgv_Pesquisa.RowCount > 0 Then
            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Call Pesquisar_Parcelas()
            End Select
        End If

    End Sub


    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged

        ' SelectionChanged can also fire while Pesquisar rebinds the grid, so instalments may load
        ' before Pesquisar's own call; the RowCount check skips empty grids.
        If Me.dgv_Pesquisa.RowCount > 0 Then
            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Call Pesquisar_Parcelas()
            End Select
        End If

    End Sub

End Class
