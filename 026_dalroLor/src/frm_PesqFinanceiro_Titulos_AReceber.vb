' A search form for receivable titles. Pesquisar builds a SQL WHERE clause from several sources:
' the field chosen in cmb_Campos, the match method in cmb_Metodo, the typed text, the period shown
' in the main form's status bar, and the logged user's company and branch. It loads the matching
' rows into dgv_Pesquisa. The detail grids then cascade from that result: Pesquisar_Parcelas loads
' the installments of the master grid's current row, and that in turn calls
' Pesquisar_Baixa_Parcelas for the payments of the installment grid's current row. Each step
' therefore depends on the grid above it already holding a current row. Selecting a row writes
' CD_LANCAMENTO into the shared Codigo_Pesquisado and closes the form, and closing clears the
' shared Frm_Nome and Frm_Chamou.
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios

Public Class frm_PesqFinanceiro_Titulos_AReceber
    ''' <summary>
    ''' Takes every toolbar image from the main form's shared image list by index. If an index is
    ''' missing, the catch reports it and the later buttons stay without an image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            'Barra de Ferramentas Principal.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch EX As Exception
            ' Every handler reports errors the same way: the exception message plus the current
            ' method's name, found by reflection, passed to Trata_Erros with this form's name.
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the filter step by step, runs the query into a new DataSet and BindingSource, and
    ''' binds it to both the navigator and the master grid. It then always refreshes the installment
    ''' grid, whether or not rows were found.
    ''' </summary>
    Private Sub Pesquisar()
        Dim Msg As String
        Dim Complemento As String
        Dim Ds_Dados As New DataSet
        Dim Bds_Dados As New BindingSource
        Dim Filtro As String

        Try
            ' Defaults the caller name to this form's own name, so the Select Case in Selecionar
            ' always has a non-empty value to compare.
            If Frm_Chamou = "" Then
                Frm_Chamou = Frm_Nome
            End If

            ' When Get_Texto_Pesquisa rejects the text, the search ends before any query, and all
            ' three grids keep whatever they showed before.
            If Get_Texto_Pesquisa(txt_Texto, True) = False Then
                Exit Sub
            End If

            ' Every positive code matches this base predicate, so every later clause can simply be
            ' appended starting with " AND ".
            Filtro = "(CD_LANCAMENTO > 0)"

            ' The period is read by position: characters 1 to 10 hold the start date and the text
            ' from character 14 holds the end date. If either part does not parse as a date, no
            ' period restriction is added.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                ' Dates travel as yyyy-MM-dd text and are converted on the server with CONVERT
                ' style 102, so the filter does not depend on the client's date format.
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") + "', 102))"
            End If

            ' A user code of 0 adds no company or branch restriction at all. Otherwise the user
            ' record is loaded again on every search.
            If Codigo_Usuario <> 0 Then
                Dim usuarioLogado As Usuario = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(Codigo_Usuario)

                ' Administrators are limited only by company; everyone else is also limited by
                ' branch. With Codigo_Filial 2 and Codigo_Empresa 1, a non-administrator gets "
                ' AND (CD_FILIAL = 2) AND (CD_EMPRESA = 1)", while an administrator gets only the
                ' company clause.
                Filtro = Filtro & $" {If(usuarioLogado.Administrador = True, "", $"AND (CD_FILIAL = {Codigo_Filial})")} AND (CD_EMPRESA = {Codigo_Empresa})"
            End If

            'Tipo de Pesquisa
            If Trim(txt_Texto.Text) <> "" Then
                ' Doubles each single quote so that quoted text clauses stay inside their string
                ' literal. For example, O'NEIL becomes O''NEIL.
                Dim Texto As String = Replace(txt_Texto.Text, "'", "''")

                ' Each combo index maps to one view column. Cases 0, 13 and 14 pass the raw text
                ' through CLng, so non-numeric text raises an exception; the catch reports it and
                ' no query runs.
                Select Case cmb_Campos.SelectedIndex
                    Case 0
                        Filtro = Filtro + " AND (CD_LANCAMENTO =" & CLng(txt_Texto.Text) & ")"
                    Case 1
                        Filtro = Filtro & " AND (NR_DOCUMENTO = '" & Texto & "')"
                    Case 2
                        If Format_Data(txt_Texto, txt_Texto.Text) = False Then
                            Exit Sub
                        End If
                        Filtro = Filtro & " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    Case 3
                        If Format_Data(txt_Texto, txt_Texto.Text) = False Then
                            Exit Sub
                        End If
                        Filtro = Filtro + " AND DT_LANCAMENTO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    Case 4
                        ' Method index 0 matches from the start of the value and any other index
                        ' matches anywhere. Typing SILVA produces 'SILVA%' in the first case and
                        ' '%SILVA%' in the second. The fields 5 to 12 below follow the same
                        ' pattern.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro & " AND (DS_CLIENTE Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro & " AND (DS_CLIENTE Like '%" & Texto & "%')"
                        End If
                    Case 5
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro & " AND (DS_CARTEIRA Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro & " AND (DS_CARTEIRA Like '%" & Texto & "%')"
                        End If
                    Case 6
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_FORMA_PAGAMENTO Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_FORMA_PAGAMENTO Like '%" & Texto & "%')"
                        End If
                    Case 7
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_EMPRESA Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_EMPRESA Like '%" & Texto & "%')"
                        End If
                    Case 8
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_FILIAL Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_FILIAL Like '%" & Texto & "%')"
                        End If
                    Case 9
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_OBS Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_OBS Like '%" & Texto & "%')"
                        End If
                    Case 10
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_REFERENTE Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_REFERENTE Like '%" & Texto & "%')"
                        End If
                    Case 11
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_PORTADOR Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_PORTADOR Like '%" & Texto & "%')"
                        End If
                    Case 12
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Filtro = Filtro + " AND (DS_FANTASIA_CLIENTE Like '" & Texto & "%')"
                        Else
                            Filtro = Filtro + " AND (DS_FANTASIA_CLIENTE Like '%" & Texto & "%')"
                        End If
                    ' NFS-e number and client code are compared as unquoted numbers, while NSU
                    ' (case 15) is compared as quoted text.
                    Case 13
                        Filtro = Filtro + " AND (NR_NUMERO_NFSE = " & CLng(txt_Texto.Text) & ")"
                    Case 14
                        Filtro = Filtro + " AND (CD_CLIENTE =" & CLng(txt_Texto.Text) & ")"
                    Case 15
                        Filtro = Filtro & $" AND (DS_NSU = '{Texto}')"
                End Select
            End If

            ' Whenever the method is index 1, Monta_Filtro_Like receives the whole filter built so
            ' far together with the text box, and its result replaces the filter. This happens
            ' even for the equality fields.
            If cmb_Metodo.SelectedIndex = 1 Then
                Filtro = Monta_Filtro_Like(Filtro, txt_Texto)
            End If

            ' The filter is passed through Filtro_Binding_Source_Pesquisa, and its returned text
            ' replaces it before the last clause is added.
            Filtro = Filtro_Binding_Source_Pesquisa(Filtro)

            ' Whatever Get_Filtro_Entidade_Filial returns is appended exactly as given, straight
            ' after the existing filter.
            Filtro = Filtro + Get_Filtro_Entidade_Filial(Me)

            ' The whole filter is wrapped in one pair of parentheses, and the results are ordered
            ' newest launch code first.
            Complemento = "SELECT * FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER" + _
                                " WHERE " +
                                "(" + Filtro + ")" + _
                            " ORDER BY CD_LANCAMENTO DESC"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            ' This call is paired with Loading_Fim after the grids are bound.
            Loading_Inicia(False)

            ' Set_Data_Pesquisa fills the DataSet under the given table name. The next lines look
            ' the table up by that same name, so the two strings must match.
            Set_Data_Pesquisa(Complemento, Ds_Dados, "SEL_FINANCEIRO_TITULOS_ARECEBER", 0)

            Bds_Dados.DataSource = Ds_Dados
            Bds_Dados.DataMember = Ds_Dados.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER").TableName

            ' Reapplies the user's saved sort order to the binding source before the grid shows
            ' it.
            Ordenar_Dados_Configuracao_Usuario(Bds_Dados)

            ' The navigator and the grid share one BindingSource, so moving with either one moves
            ' the same current row.
            Nav_Bar.BindingSource = Bds_Dados
            dgv_Pesquisa.DataSource = Bds_Dados

            ' With no rows, Pesquisar_Parcelas filters on CD_LANCAMENTO = 0. This rebinds the
            ' installment grid and does not leave the previous title's installments showing.
            If dgv_Pesquisa.RowCount = 0 Then
                Pesquisar_Parcelas()
                Msg = "Nenhum Registro Localizado." + vbCr + "Verifique seus Critérios de Pesquisa."
                MsgBox(Msg, vbInformation, My.Application.Info.Title)
            Else
                ' Focusing the grid lets Enter go straight to dgv_Pesquisa_KeyDown, which selects
                ' the row.
                dgv_Pesquisa.Focus()

                Pesquisar_Parcelas()
            End If

            Loading_Fim(False)

            Filtro = String.Empty
            Complemento = String.Empty
            st_Pesquisa.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the installments of the master grid's current title. It then reloads the payments for
    ''' whatever installment becomes current in the refreshed grid.
    ''' </summary>
    Private Sub Pesquisar_Parcelas()
        Dim Filtro As String
        Dim Complemento As String
        Dim Ds_Dados As New DataSet
        Dim Bds_Dados As New BindingSource

        Try
            If dgv_Pesquisa.RowCount > 0 Then
                ' Uses the current row's CD_LANCAMENTO, concatenated as a number. When the grid
                ' has rows, CurrentRow is expected to be set.
                Filtro = "(CD_LANCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value & ")"
            Else
                Filtro = "(CD_LANCAMENTO = 0)"
            End If

            'Pesquisa a Parcela.
            st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."

            Application.DoEvents()

            ' Grouping by every selected column works like DISTINCT: identical rows returned by
            ' the view appear only once in the installment grid.
            Complemento = "SELECT CD_LANCAMENTO, " +
                            "DT_VENCIMENTO, " +
                            "NR_PARCELA, " +
                            "VL_PARCELA, " +
                            "VL_SALDO, " +
                            "DS_CODIGO_BARRA_LINHA_DIGITAVEL " +
                        "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA" +
                        " WHERE " +
                        "(" + Filtro + ")" +
                        " GROUP BY CD_LANCAMENTO, " +
                                "DT_VENCIMENTO, " +
                                "NR_PARCELA, " +
                                "VL_PARCELA, " +
                                "VL_SALDO, " +
                                "DS_CODIGO_BARRA_LINHA_DIGITAVEL"

            Set_Data_Pesquisa(Complemento, Ds_Dados, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", 0)

            Bds_Dados.DataSource = Ds_Dados
            Bds_Dados.DataMember = Ds_Dados.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName
            ' The grid is bound to a brand-new BindingSource on each call, so its current row
            ' resets to the first installment. The payment query below then uses that installment.
            dgv_Pesquisa_Parcela.DataSource = Bds_Dados

            Filtro = String.Empty
            Complemento = String.Empty

            'Pesquisa as Baixas da Parcelas.
            Pesquisar_Baixa_Parcelas()

            ' This also replaces the "Pronto." status text left by Pesquisar_Baixa_Parcelas.
            st_Pesquisa.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Payments are keyed by two values: the master grid's current CD_LANCAMENTO and the
    ''' installment grid's current NR_PARCELA. That installment number is read through the grid
    ''' column named NR_PARCELA_PARCELAS, not the data column name.
    ''' </summary>
    Private Sub Pesquisar_Baixa_Parcelas()
        Dim Filtro As String
        Dim SQL As String
        Dim Ds_Dados As New DataSet
        Dim Bds_Dados As New BindingSource

        Try
            ' When there are no installments, the payment grid is unbound and nothing is queried.
            If dgv_Pesquisa_Parcela.RowCount > 0 Then
                Filtro = "(CD_LANCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value &
                        ") AND (NR_PARCELA = " & dgv_Pesquisa_Parcela.CurrentRow.Cells("NR_PARCELA_PARCELAS").Value & ")"

                st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."

                Application.DoEvents()

                ' The tabs and line breaks only lay out the SQL text; the server ignores them.
                Dim SB As New StringBuilder()

                SB.AppendLine("SELECT DT_PAGAMENTO, ")
                SB.AppendLine(vbTab & vbTab & "VL_PAGAMENTO,")
                SB.AppendLine(vbTab & vbTab & "VL_DESCONTO, ")
                SB.AppendLine(vbTab & vbTab & "VL_JURO, ")
                SB.AppendLine("              ")
                ' The subquery picks one account from the current-account table whose Bacen code
                ' belongs to NR_BANCO 237. Payments into that account get VL_PAGAMENTO −
                ' VL_DESCONTO; all others get VL_PAGAMENTO + VL_JURO − VL_DESCONTO. With payment
                ' 100, interest 5 and discount 2, the results are 98 and 103. If the subquery
                ' finds no account, the comparison is NULL and the ELSE branch applies.
                SB.AppendLine(vbTab & vbTab & "CASE WHEN (" & vbTab & "SELECT TOP 1 CD_CONTA_CORRENTE")
                SB.AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "FROM TBL_FINANCEIRO_CONTA_CORRENTE ")
                SB.AppendLine(vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CD_BACEN IN (SELECT CD_BACEN FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE NR_BANCO = 237)) = B.CD_CONTA_CORRENTE")
                SB.AppendLine(vbTab & vbTab & vbTab & " THEN VL_PAGAMENTO - VL_DESCONTO")
                SB.AppendLine(vbTab & vbTab & vbTab & " ELSE VL_PAGAMENTO + VL_JURO - VL_DESCONTO")
                SB.AppendLine(vbTab & vbTab & vbTab & " END AS VL_LIQUIDO,")
                SB.AppendLine(vbTab & vbTab & "                                ")
                SB.AppendLine(vbTab & vbTab & "DS_CODIGO_BARRA_LINHA_DIGITAVEL,")
                SB.AppendLine(vbTab & vbTab & "B.CD_CONTA_CORRENTE")
                SB.AppendLine("FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS  AS B")
                ' The inner join keeps only payments whose account exists in
                ' TBL_FINANCEIRO_CONTA_CORRENTE. The alias C is not used anywhere else.
                SB.AppendLine("JOIN TBL_FINANCEIRO_CONTA_CORRENTE AS C ON C.CD_CONTA_CORRENTE = B.CD_CONTA_CORRENTE")
                SB.AppendLine($"WHERE ({Filtro})")

                SQL = SB.ToString()

                Set_Data_Pesquisa(SQL, Ds_Dados, "SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", 0)

                Bds_Dados.DataSource = Ds_Dados
                Bds_Dados.DataMember = Ds_Dados.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS").TableName
                dgv_Pesquisa_Parcela_Baixa.DataSource = Bds_Dados

                st_Pesquisa.Text = "Pronto."
            Else
                ' Setting DataSource to Nothing clears the payment rows left from the previous
                ' installment.
                dgv_Pesquisa_Parcela_Baixa.DataSource = Nothing
                Exit Sub
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Returns at once when there are no results. Otherwise it closes the form for every caller
    ''' without writing Codigo_Pesquisado.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case Frm_Chamou
                Case Else
                    Me.Close()
            End Select
            Exit Sub

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the current launch code only for the two named callers, then closes the form. For any
    ''' other caller, Codigo_Pesquisado keeps whatever value it already had.
    ''' </summary>
    Private Sub Selecionar()

        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case Frm_Chamou
                Case "frm_Financeiro_Titulos_AReceber"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
                Case "frm_Custos_Desdobramentos"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
            End Select

            ' Close must come after the assignment: FormClosed clears Frm_Chamou, and the caller
            ' reads Codigo_Pesquisado once this form is gone.
            Me.Close()

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on Load. Each column name must exist among the grid's designer columns; the first
    ''' missing name throws, and every alignment after it is skipped.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Pesquisa.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TITULO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Pesquisa a Parcelas Grid.
            dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Pesquisa_Parcela.Columns("DT_VENCIMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("NR_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("VL_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela.Columns("VL_SALDO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela.Columns("DS_CODIGO_BARRA_LINHA_DIGITAVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Pesquisar a Baixa Parcelas Grid.
            dgv_Pesquisa_Parcela.AutoGenerateColumns = False
            dgv_Pesquisa_Parcela_Baixa.Columns("DT_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_JURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela_Baixa.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela_Baixa.AutoGenerateColumns = False

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus

        Try
            ' ComFocus runs before the status text is set. The status bar then shows a hint for
            ' the chosen field; an index without a case here leaves the previous text in place.
            ComFocus(Me, txt_Texto, "", 0)

            'Mensagens de ajuda no rodape do form.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    'Lançamento
                    st_Pesquisa.Text = "Código do Lançamento."
                Case 1
                    'Documento
                    st_Pesquisa.Text = "Numero do Documento."
                Case 2
                    'Dt. Emissao
                    st_Pesquisa.Text = "Data de Emissão."
                Case 3
                    'Dt. Lançamento
                    st_Pesquisa.Text = "Data de Lançamento."
                Case 4
                    'Entidade
                    st_Pesquisa.Text = "Nome do Cliente."
                Case 5
                    'Carteira
                    st_Pesquisa.Text = "Nome da Carteira."
                Case 6
                    'Forma de Pagamento
                    st_Pesquisa.Text = "Nome da Forma de Pagamento."
                Case 7
                    'Empresa
                    st_Pesquisa.Text = "Nome da Empresa."
                Case 8
                    'Filial
                    st_Pesquisa.Text = "Nome da Filial."
                Case 9
                    'Observação
                    st_Pesquisa.Text = "Observações do Lançamento."
                Case 10
                    'Referente
                    st_Pesquisa.Text = "Referência do Lançamento."
                Case 11
                    'Portador
                    st_Pesquisa.Text = "Portador do Título."
                Case 12
                    'Fantasia
                    st_Pesquisa.Text = "Nome Fantasia da Entidade."
                Case 13
                    'Documento NFS-e
                    st_Pesquisa.Text = "Número Documento NFS-e."
                Case 14
                    'Codigo Entidade
                    st_Pesquisa.Text = "Código do Cliente."
            End Select

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Clears the shared caller names so the next search form opened starts without them.
    ''' Selecionar has already read Frm_Chamou before closing.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Titulos_AReceber_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            Frm_Nome = ""
            Frm_Chamou = ""

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_PesqFinanceiro_Titulos_AReceber_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' The configured search key starts a search, but only without Shift. btn_Pesquisar
            ' sends this same key, so the button and the keyboard both end up here.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_PesqFinanceiro_Titulos_AReceber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            Select Case Asc(e.KeyChar)
                ' Swallowing the Enter character stops it from being processed further once
                ' txt_Texto_KeyDown or dgv_Pesquisa_KeyDown has already acted on Enter.
                Case 13
                    e.Handled = True
                ' Esc closes this form only; the rest of the application keeps running.
                Case 27
                    'Encerra a aplicação
                    Me.Close()
            End Select

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Aligns the headers on Load, before Shown sets the field and method combos.
    ''' </summary>
    Private Sub frm_PesqEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Alinha_Header()

    End Sub
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown

        Try
            ' Enter in the text box searches directly, without going through the configured search
            ' key.
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Filters each typed character by the current field. Code, number, date and NSU fields (0–3
    ''' and 13–15) go through Numeros, using the character's code; every other field goes through
    ''' Letras.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress

        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0, 1, 2, 3, 13, 14, 15
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged

        Try
            ' Changing the match method reruns the search only when text is present. With an empty
            ' box, nothing is queried.
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged

        Try
            ' The method combo is disabled for fields 0, 1, 2, 3 and 13 and enabled for all
            ' others.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 1, 2, 3, 13
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            ' Clearing the text means the next input is typed fresh under the new field's KeyPress
            ' filter.
            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        ' Pairs with the ComFocus call in txt_Texto_GotFocus.
        SemFocus(Me, txt_Texto, 1)
    End Sub
    ''' <summary>
    ''' Sets up the images, toolbar tips and saved form settings, then applies the caller's field
    ''' and method. The order matters: setting cmb_Campos first clears the text, so the
    ''' SelectedIndexChanged on cmb_Metodo that follows finds an empty box and starts no search.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Titulos_AReceber_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Me.Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)

            If Frm_Chamou = "" Then
                Frm_Chamou = Frm_Nome
            End If

            ' Codigo_Campo and X_Metodo are shared values left by the caller. An index outside a
            ' combo's range throws, and the catch reports it.
            Me.cmb_Campos.SelectedIndex = Codigo_Campo
            Me.cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try
            ' Sends the configured search key, written in SendKeys brace syntax, so the form's
            ' KeyDown handler runs Pesquisar.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click

        Try
            ' The multi-selection button runs the same single-row selection as a double-click or
            ' Enter.
            Selecionar()

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            Me.Close()

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub
    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown

        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter on the result grid selects the current row and closes the form.
                Selecionar()
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Installments are reloaded only while the tab captioned "Parcelas" is selected. The match is
    ''' on the caption text, so renaming the tab stops this refresh.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click

        If dgv_Pesquisa.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Pesquisar_Parcelas()
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Uses KeyUp, so arrow-key navigation has already moved the current row before the
    ''' installments are read.
    ''' </summary>
    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp

        If dgv_Pesquisa.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Pesquisar_Parcelas()
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Clicking an installment reloads its payments, again only while the "Parcelas" tab is
    ''' selected.
    ''' </summary>
    Private Sub dgv_Pesquisa_Parcela_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa_Parcela.Click

        If dgv_Pesquisa_Parcela.RowCount > 0 Then

            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Pesquisar_Baixa_Parcelas()
            End Select
        End If

    End Sub
    ''' <summary>
    ''' KeyUp reads the installment row after navigation has already moved it.
    ''' </summary>
    Private Sub dgv_Pesquisa_Parcela_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa_Parcela.KeyUp

        If dgv_Pesquisa_Parcela.RowCount > 0 Then

            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Pesquisar_Baixa_Parcelas()
            End Select
        End If

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            ' Passes both the base table and the view name to Informacao_Tabelas for the
            ' information display.
            Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER", "SEL_FINANCEIRO_TITULOS_ARECEBER")

        Catch EX As Exception
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Switching to the "Parcelas" tab loads the installments of the current title, which are
    ''' otherwise only refreshed by a search or a click on the grid.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click

        If dgv_Pesquisa.RowCount > 0 Then
            Select Case tab_Principal.SelectedTab.Text
                Case "Parcelas"
                    Pesquisar_Parcelas()
            End Select
        End If

    End Sub
End Class
