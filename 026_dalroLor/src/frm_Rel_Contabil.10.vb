' Drives an accounting report screen: the user picks a report and filters (company, branch,
' entity, date range, accounting account), and printing or closing is always handled by the form's
' KeyDown. The Exit and Run buttons only send the matching key, so every exit or print path passes
' through the same handler. Load reads financial, branch and system settings into shared variables
' such as X_Custos_Parcelas and Nr_Regime_Apuracao_Custo, which later decide which filter controls
' are enabled or visible. Each filter field follows one pattern: focus hints, character filtering
' on KeyPress, a lookup on the search key, and a database check on Validating that marks errors on
' frm_Principal.ErrorProvider.
Imports Mivorio.Empresarial


Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Central key dispatcher for the form. The exit and print codes come from Variaveis, and each
    ''' branch runs only when Shift is not held. Handled stays False so the key keeps propagating to
    ''' other handlers.
    ''' </summary>
    Private Sub frm_Rel_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Try
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()

                    ' Chooses the report routine by the exact text of cmb_Relatorio. Any text not
                    ' listed here falls through and nothing is printed.
                    Select Case cmb_Relatorio.Text
                        Case "Custos"
                            Custos()

                        Case "Balancete"
                            Balancete()

                        Case "Razão"
                            Razao()

                        Case "Lançamentos Contábeis"
                            Lancamentos_Contabeis()

                        Case "DRE"
                            Contabil_DRE()

                    End Select

                    Cursor.Current = Cursors.Default
                    Application.DoEvents()

                Catch ex As Exception
                    ' Every handler in this form reports failures the same way: the exception
                    ' message plus the current method name, tagged with the form name, go to
                    ' Trata_Erros.
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
                End Try
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Rel_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Rel_Contabil_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The tab-order manager is built before the Try, so an exception from its constructor is
        ' not routed to Trata_Erros.
        Dim obj As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim Tb_Custos1, Tb_Custos2 As DataSet

        Try

            ' AcrossFirst orders tab stops across a row of controls before moving down to the next
            ' row.
            obj.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Carrega_Imagens()
            Dicas_BarraMenu(Me, bar_Menu)

            ' This inner Try has an empty Catch, so any failure while reading the financial
            ' settings is swallowed. X_Custos_Parcelas then keeps whatever value it already had,
            ' and Load carries on.
            Try

                Tb_Custos1 = New DataSet

                Tb_Custos1 = Get_Configuracoes_Financeiras()

                ' Both the table count and the row count are checked, so an empty result leaves
                ' the setting untouched instead of throwing.
                If Tb_Custos1.Tables.Count > 0 Then
                    If Tb_Custos1.Tables(0).Rows.Count > 0 Then
                        X_Custos_Parcelas = Tb_Custos1.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString()
                    End If
                End If

            Catch
            End Try

            Call Carrega_Configuracoes_Formulario(Me)

            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' When splitting costs by installment is off, the write-off competence date is
            ' disabled and X_Nao_Filtrar_Data is hidden. The date Validating handlers only ever
            ' make it visible again when X_Custos_Parcelas is on.
            If Not X_Custos_Parcelas Then
                lab_DtCompentecia_Baixas.Enabled = False
                txt_DtCompetencia_Baixa.Enabled = False
                X_Nao_Filtrar_Data.Visible = False
            End If


            ' The period is read by position from the main form's status text: characters 1–10
            ' give the start date and the text from character 14 gives the end date, so the three
            ' characters in between are skipped. For the accumulated budget layout both dates are
            ' reduced to month/year.
            If cmb_Layout.Text = "Orçado Realizado - Acumulado" Then
                txt_DtInicial.Text = Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "MM/yyyy")
                txt_DtFinal.Text = Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "MM/yyyy")
            Else
                txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
                txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)
            End If

            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial

            ' The codes are only looked up when numeric, because they are concatenated directly
            ' into the WHERE clause. The branch lookup also needs a numeric company, since the
            ' branch filter uses both codes.
            If IsNumeric(ed_Empresa.Text) Then

                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                      "DS_EMPRESA", "TBL_EMPRESAS",
                                                      "CD_EMPRESA = " & ed_Empresa.Text)
                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                         "DS_FILIAL", "TBL_EMPRESAS_FILIAIS",
                                                         "CD_FILIAL = " & ed_Filial.Text & " AND " &
                                                         "CD_EMPRESA = " & ed_Empresa.Text)

                End If

            End If

            ' Both selectors are locked after loading, so the report and layout picked before the
            ' form opened cannot be changed by the user here.
            cmb_Layout.Enabled = False
            cmb_Relatorio.Enabled = False


            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            'Verifica se o Usuário tem Permissão de Leitura da opção de Conta Corrente
            If IsNumeric(Cod_Grupo_Usuario) Then
                ' A numeric group code makes the group-level table decide the permission;
                ' otherwise the per-user table is used. In either case a single matching row sets
                ' the flag to 1, and no rows sets it to 0.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            Tb_Custos2 = New DataSet
            ' The branch settings supply Nr_Regime_Apuracao_Custo, which Monta_Origem_Custos reads
            ' a few lines below, so this read must come first.
            Tb_Custos2 = Get_Configuracoes_Filial()

            If Tb_Custos2.Tables.Count > 0 Then
                If Tb_Custos2.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = Tb_Custos2.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString()
                End If
            End If

            ' Reads a Boolean from the system default settings table. The query has no WHERE
            ' clause, so the first row returned is the one that is used.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)(
                $"SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA")


            Monta_Origem_Custos()

            ' The period selector starts hidden and is shown only for the "Orçado Realizado"
            ' layout, with its first item preselected.
            labPeriodo.Visible = False
            cmbPeriodo.Visible = False

            Select Case cmb_Layout.Text
                Case "Orçado Realizado"
                    labPeriodo.Visible = True
                    cmbPeriodo.Visible = True
                    cmbPeriodo.SelectedIndex = 0
            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Branches on the cost regime (1, 2 or 3) that Load reads from the branch settings, so it must
    ''' run after Nr_Regime_Apuracao_Custo has been set.
    ''' </summary>
    Private Sub Monta_Origem_Custos()

        Try

            Select Case Nr_Regime_Apuracao_Custo

                Case 3

                Case 1

                Case 2

            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Busca_Descricao_Tecla turns the exit key code into its SendKeys name, wrapped in
            ' braces. Closing therefore happens in the form's KeyDown, exactly as if the user had
            ' pressed the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub ed_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.GotFocus

        ' Hands the field and its hint text to ComFocus on entry; SemFocus is called on exit to
        ' undo whatever ComFocus did.
        Call ComFocus(Me, ed_Empresa, "Código da Empresa.")
    End Sub

    Private Sub ed_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.LostFocus

        Call SemFocus(Me, ed_Empresa)
    End Sub

    Private Sub ed_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress

        ' Each typed character is replaced with the character whose code Numeros returns for the
        ' original code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown

        Try

            ' The search key opens the same company lookup as the button, passing on the
            ' KeyEventArgs as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub ed_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating

        Try

            ' Returns without querying when the text equals txt_DescCampo.
            If ed_Empresa.Text = txt_DescCampo Then Exit Sub

            ' The numeric check protects the SQL below, where the code is concatenated into the
            ' WHERE clause unquoted.
            If IsNumeric(ed_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tb_Localiza As New ADODB.Recordset
                Dim Sql As String

                With Tb_Localiza

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount a real row count. With a server
                    ' cursor ADO can report -1, which would break the zero test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    Sql = "SELECT CD_EMPRESA, " &
                          "DS_EMPRESA " &
                          "FROM DBO.TBL_EMPRESAS " &
                          "WHERE CD_EMPRESA = " & ed_Empresa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                         0, Tb_Localiza, Sql)
                    Sql = String.Empty

                    ' With no match, an error icon is shown and e.Cancel keeps focus in the field.
                    ' With a match, the description is shown and the error is cleared.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa,
                                           "Nenhum Registro com este Código.",
                                           ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Tb_Localiza = Nothing

                End With
            Else
                ' Non-numeric text, including an empty field, clears the description and the error
                ' and lets focus leave.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try
            ' Mid(Me.Name, 1, 16) on "frm_Rel_Contabil", which is exactly 16 characters, yields
            ' the whole name. This tells the lookup form which form called it.
            frm_Nome = Mid(Me.Name, 1, 16)
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus

        Call ComFocus(Me, txt_Entidade, "Código da Entidade.")
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus

        Call SemFocus(Me, txt_Entidade)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            ' Same as the company field: text equal to txt_DescCampo skips validation.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Tb_Localiza As New ADODB.Recordset
                Dim Sql As String

                With Tb_Localiza

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' The entity filter from Get_Filtro_Entidade_Filial is appended straight after
                    ' the code, so it has to start with its own SQL connector.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txt_Entidade.Text & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                         0, Tb_Localiza, Sql)
                    Sql = String.Empty

                    ' No matching entity, including one excluded by the branch filter, leaves an
                    ' error and cancels; a match shows DS_ENTIDADE.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade,
                                           "Nenhum Registro com este Código.",
                                           ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Tb_Localiza = Nothing

                End With
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try
            frm_Nome = Mid(Me.Name, 1, 16)
            ' Opens the entity lookup form, passing "frm_Clientes" as its second argument, after
            ' recording this form's name in frm_Nome.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        Try
            ' Sends the print key so report generation runs through the KeyDown dispatcher, just
            ' as for the Exit button.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Relatorio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged

        ' The layout combo is rebuilt before the filters are set up, so Configura_Filtros sees the
        ' layout that matches the new report.
        Call Configura_Layout_Combo_Relatorios()
        Call Configura_Filtros()
    End Sub

    Private Sub cmb_Layout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged

        ' A change of layout only reconfigures the filters; the report list stays as it is.
        Call Configura_Filtros()
    End Sub

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ' Date fields pass an extra 0 to ComFocus, unlike the code fields.
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            ' An empty date shows an error but does not cancel, so focus can still leave the field
            ' with the icon visible.
            If txt_DtInicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial,
                                   "A Data Inicial é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            Else
                ' Text made only of spaces passes neither branch, so it gets no error and no
                ' formatting.
                If Trim(txt_DtInicial.Text) <> "" Then
                    ' When Format_Data rejects the text, e.Cancel keeps focus in the field.
                    If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                        e.Cancel = True
                    Else

                        ' For the accumulated budget layout the validated date is cut to
                        ' month/year, its error is cleared, and X_Nao_Filtrar_Data is shown if
                        ' installment splitting is on.
                        If cmb_Layout.Text = "Orçado Realizado - Acumulado" Then
                            txt_DtInicial.Text = Format(CDate(txt_DtInicial.Text), "MM/yyyy")

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)

                            If X_Custos_Parcelas Then
                                X_Nao_Filtrar_Data.Visible = True
                            End If

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try
            ' Same rules as the start date: empty shows an error without cancelling, a failed
            ' Format_Data cancels, and the accumulated layout reduces the date to MM/yyyy.
            If txt_DtFinal.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal,
                                   "A Data Final é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                        e.Cancel = True
                    Else

                        If cmb_Layout.Text = "Orçado Realizado - Acumulado" Then
                            txt_DtFinal.Text = Format(CDate(txt_DtFinal.Text), "MM/yyyy")

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

                            If X_Custos_Parcelas Then
                                X_Nao_Filtrar_Data.Visible = True
                            End If

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus
        ' The hint shown on entry describes this field as the credit accounting account.
        Call ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil para Crédito.")
    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus
        Call SemFocus(Me, txt_Conta_Contabil)
    End Sub

    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            ' The search key opens the accounting-account lookup through its button's click
            ' handler.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        ' Characters are replaced through Numeros, the same way as in the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
