' Runs the financial maintenance screen, where a per-user temporary table
' (TMP_FINANCEIRO_MANUTENCAO, filtered by CD_USUARIO) holds the titles or cheques found by a
' search and the X_ATUALIZAR flag marking rows for a bulk field update. Load clears that user's
' rows, reads company, branch, portfolio and current-account settings into shared fields, and the
' toolbar buttons replay their shortcut keys so every action flows through the form's KeyDown
' dispatch. The select-all, select-none and clear buttons change the temporary table first and
' then reload the grid with Carrega_Grid, keeping a running selected-balance label in step. The
' txt_Para handlers filter and validate the new value by the column type held in Tipo_Dados, and
' the group and portfolio boxes open lookup forms on the search key.
Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Central shortcut dispatcher: the search key runs the query that matches the text chosen in
    ''' cmb_Exibir, the table-info key shows the temporary table's details, and the exit key closes
    ''' the form. Each branch needs Shift to be up.
    ''' </summary>
    Private Sub frm_Financeiro_Manutencao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If ((e.KeyCode = Cd_Pesquisar) And (e.Shift = 0)) Then
                e.Handled = False
                ' An unmatched cmb_Exibir text (for example an empty combo) runs no query.
                Select Case cmb_Exibir.Text
                    Case "TÍTULOS À RECEBER" : Call Contas_AReceber()
                    Case "TÍTULOS À PAGAR" : Call Contas_APagar()
                    Case "CHEQUES EMITIDOS" : Call Cheques_Emitidos()
                    Case "CHEQUES RECEBIDOS" : Call Cheques_Recebidos()
                    Case "TÍTULOS A RECEBER BAIXAS" : Call ContasAReceberBaixas()
                    Case "TÍTULOS A PAGAR BAIXAS" : Call ContasAPagarBaixas()
                End Select
            End If
            ' All statements after Then belong to this single-line If, so Exit Try runs only when
            ' the info key matched and skips the exit-key test.
            If ((e.KeyCode = Cd_InfoTab) And (e.Shift = 0)) Then e.Handled = False : Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_MANUTENCAO", "") : Exit Try
            If ((e.KeyCode = Cd_Sair) And (e.Shift = 0)) Then e.Handled = False : Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Manutencao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Enter_Tab receives every key typed anywhere on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the search shortcut as a keystroke so a click takes the same path as pressing
            ' the key; the braces turn the key description into SendKeys syntax.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Same keystroke replay as the other buttons, using the help shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Replays the table-info shortcut handled in the KeyDown dispatcher.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Replays the exit shortcut, so closing goes through the KeyDown branch that calls
            ' Me.Close.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Manutencao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions and menu tips are applied before the combos, images and saved layout are
            ' loaded and before the header is aligned.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Configura_Combo()
            btnConfigurarColunasGrid.Visible = X_Permitir_Configurar_Colunas
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Call Alinha_Header()
            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial
            ' Descriptions are fetched only for numeric codes; the branch lookup also needs a
            ' numeric company, because it filters on both keys.
            If IsNumeric(ed_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text, "", "")
                End If
            End If

            ' The portfolio requirement is read only when a configuration row exists for this
            ' company and branch; with no row it defaults to False.
            If Busca_Count("SEL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                X_Obriga_Informar_Carteira_Manutencao_Dados = Busca_Campo_Tabela("frm_Financeiro_Manutencao_Load", Me.Name, "X_OBRIGA_INFORMAR_CARTEIRA_MANUTENCAO_DADOS", "SEL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            Else
                X_Obriga_Informar_Carteira_Manutencao_Dados = False
            End If
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Removes rows this user left in the temporary table, so a new session starts with an
            ' empty grid and no stale X_ATUALIZAR marks.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            ' A numeric group code decides which table is checked: with a group, the group's
            ' current-account access rows; otherwise the user's own rows. Any matching row sets
            ' the control flag to 1, none sets it to 0.
            If IsNumeric(Cod_Grupo_Usuario) Then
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

            Me.validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the chosen value into the temporary table rows; the Try handling, if any, is inside
    ''' Atualiza_Tabela_Temporaria.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click
        Call Atualiza_Tabela_Temporaria()
    End Sub

    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click
        Try
            ' Does nothing on an empty grid, leaving the total label unchanged.
            If dgv_Pesquisa.RowCount > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
                Application.DoEvents()
                ' Marks every row of this user in the database at once; the loop below still reads
                ' the grid as it was before this update, which is why Carrega_Grid runs only after
                ' it.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO SET X_ATUALIZAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)
                ' Adds to the selected total only the rows that were unchecked, so rows already
                ' counted are not added twice. The value used is the first non-DBNull of VL_SALDO,
                ' VL_PARCELA, _VL_TITULO. Example: total 100, an unchecked row with VL_SALDO 150
                ' and a checked row with 80 gives 250.
                For i = 0 To dgv_Pesquisa.RowCount - 1
                    If Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value) AndAlso dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value = False Then
                        ' A VL_SALDO that is not DBNull but Nothing adds nothing and does not fall
                        ' through to VL_PARCELA.
                        If Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("VL_SALDO").Value) Then
                            If Not dgv_Pesquisa.Rows(i).Cells("VL_SALDO").Value Is Nothing Then
                                lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + CDbl(dgv_Pesquisa.Rows(i).Cells("VL_SALDO").Value)
                            End If
                        ElseIf Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("VL_PARCELA").Value) Then
                            If Not dgv_Pesquisa.Rows(i).Cells("VL_PARCELA").Value Is Nothing Then
                                lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + CDbl(dgv_Pesquisa.Rows(i).Cells("VL_PARCELA").Value)
                            End If
                        ElseIf Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("_VL_TITULO").Value) AndAlso Not dgv_Pesquisa.Rows(i).Cells("_VL_TITULO").Value Is Nothing Then
                            lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + CDbl(dgv_Pesquisa.Rows(i).Cells("_VL_TITULO").Value)
                        End If
                    End If
                Next i
                ' Reloads the grid so its check boxes show the flags just written.
                Call Carrega_Grid()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            If dgv_Pesquisa.RowCount > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
                Application.DoEvents()
                ' Clears every mark of this user in one statement, so the selected total is reset
                ' to 0 rather than recomputed.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_MANUTENCAO SET X_ATUALIZAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)
                lbl_VlSaldo_Total_Selecionado.Text = 0
                ' Formata_Campos runs after the label is reset and before the grid reloads.
                Call Formata_Campos()
                Call Carrega_Grid()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Deletes this user's temporary rows, which empties the grid once Carrega_Grid reloads
            ' it.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)
            ' Type_Cast receives the whole form; after it the total is set to 0 and formatted.
            Call Type_Cast(Me)

            lbl_VlSaldo_Total_Selecionado.Text = 0
            Call Formata_Campos()
            Call Carrega_Grid()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Para_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Para.GotFocus
        Call ComFocus(Me, txt_Para, "Dados para Atualizar Campo do Título.", 0)
    End Sub

    Private Sub txt_Para_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Para.KeyPress
        Try
            Select Case Tipo_Dados
                ' Filters each typed character by the target column type from Tipo_Dados: text
                ' rules for varchar and unknown types, decimal rules (which also see the current
                ' text) for decimal, numeric and datetime, integer rules for int.
                Case "varchar" : e.KeyChar = Letras(e.KeyChar, False)
                ' Dates share the decimal filter and are only checked as dates when the field is
                ' validated.
                Case "decimal", "numeric", "datetime" : e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
                Case "int" : e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else : e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Para_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Para.LostFocus
        Call SemFocus(Me, txt_Para, 1)
    End Sub

    Private Sub txt_Para_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Para.Validating
        Try
            ' Only the datetime branch can block leaving the field; the other types just clear any
            ' error icon, and decimal or numeric also reformat the fields.
            Select Case Tipo_Dados
                Case "varchar" : Call Provider_Erro(frm_Principal.ErrorProvider, txt_Para, "", ErrorIconAlignment.MiddleLeft)
                Case "decimal", "numeric" : Call Provider_Erro(frm_Principal.ErrorProvider, txt_Para, "", ErrorIconAlignment.MiddleLeft) : Call Formata_Campos()
                Case "int" : Call Provider_Erro(frm_Principal.ErrorProvider, txt_Para, "", ErrorIconAlignment.MiddleLeft)
                Case "datetime"
                    Select Case cmb_Campos.Text
                        Case "DATA DE PAGAMENTO"
                            ' An empty payment date is accepted without checks and leaves the
                            ' existing error icon as it is.
                            If String.IsNullOrWhiteSpace(txt_Para.Text) Then
                                Exit Sub
                            End If

                            ' Format_Data must accept the text; if not, the focus stays in the
                            ' box.
                            If Not Format_Data(Me.txt_Para, Me.txt_Para.Text) Then
                                e.Cancel = True
                                Exit Sub
                            End If

                            ' Compares the new payment date with the emission date of each grid
                            ' row, stopping at the first marked row whose emission date is later.
                            For i = 0 To dgv_Pesquisa.RowCount - 1
                                Dim linha As DataGridViewRow = dgv_Pesquisa.Rows(i)
                                Call Format_Data(Me.txt_Para, Me.txt_Para.Text)
                                ' Date.Parse uses the text as Format_Data left it, so the
                                ' comparison runs on the formatted value.
                                Dim novaDataPagamento As Date = Date.Parse(Me.txt_Para.Text)
                                ' Only rows marked in X_ATUALIZAR are checked against their
                                ' DT_EMISSAO. This is a warning only: e.Cancel is not set by this check,
                                ' so focus can still leave the field. Exit Select stops at the
                                ' first offending row, so only that row is selected and flagged.
                                If (linha.Cells("X_ATUALIZAR").Value AndAlso novaDataPagamento < Date.Parse(linha.Cells("DT_EMISSAO").Value)) Then
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Para, "Data informada é anterior à Data de Emissão", ErrorIconAlignment.MiddleLeft)
                                    ' Selecting the row and pumping messages makes the offending
                                    ' row visible to the user while the warning icon is shown.
                                    linha.Selected = True
                                    Application.DoEvents()
                                    Exit Select
                                End If
                            Next
                        Case Else

                            ' Other date fields may also be blank; a non-blank value that
                            ' Format_Data rejects cancels validation.
                            If Trim(txt_Para.Text) <> "" AndAlso Not Format_Data(Me.txt_Para, Me.txt_Para.Text) Then
                                e.Cancel = True
                                Exit Sub
                            End If
                    End Select
                Case Else : Call Provider_Erro(frm_Principal.ErrorProvider, txt_Para, "", ErrorIconAlignment.MiddleLeft)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The lookup key opens the group search, the same as the button next to the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Only characters allowed by Letras are kept, with the same filter used for text values.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            ' Text equal to txt_DescCampo is skipped with no query and no change to the error
            ' icon.
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub
            ' A non-numeric or empty code clears the description and the error and is accepted;
            ' only numeric codes hit the database.
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidades."
                Application.DoEvents()
                Dim TbGrupos As New ADODB.Recordset
                Dim Sql As String
                With TbGrupos
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbGrupos, Sql)
                    Sql = String.Empty
                    ' An unknown code shows the error and cancels, keeping focus in the box; a
                    ' found code shows its DS_GRUPO and clears the error.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both the found and not-found paths.
                    .Close()
                End With
                TbGrupos = Nothing
            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome is set before Centra_Pesquisa so the value, the form name plus "_Grupos",
            ' is in place when the group lookup opens.
            frm_Nome = Me.Name & "_Grupos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Allows only the characters that Numeros lets through, since the portfolio code is
        ' numeric.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The lookup key opens the portfolio search through btn_Carteira_Click, as the group
            ' box does for groups.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
