' Lets the user pick one column of DBO.TBL_GRADE_TRIBUTARIA_ITENS from a combo, type a value in
' txt_Para, tick rows in dgv_Pesquisa and write that value to every ticked row. Load fills the
' combo with column choices, and the update routine confirms the tick count, looks up the column's
' SQL type, then runs one UPDATE and one log INSERT per ticked row before reloading the grid. The
' routines share the X_ATUALIZAR grid column and Grade_Atual, whose Descricao, Ds_Campo_Tabela and
' Tipo_De_Dado steer both the update and Formata_Campos. Toolbar buttons send their shortcut key,
' so the buttons and the keyboard both run through the KeyDown handler.
Imports ADODB

Partial Public Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the txt_Para value into the selected column for each ticked row, one statement per
    ''' row. Rows are not grouped in one unit of work, so an Exit Sub or exception partway through
    ''' leaves the rows already processed updated and skips the grid reload and the success message.
    ''' </summary>
    Private Sub Atualizar_Grade_Tributaria()
        Try
            ' Stops at once when the helper finds no ticked row in the X_ATUALIZAR column of the
            ' grid's data.
            If Tem_Itens_Selecionados(dgv_Pesquisa, Ds_Pesquisa, "X_ATUALIZAR") = False Then
                MsgBox("Nenhum registro foi selecionado para Atualizar.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Carregando Dados à Atualizar."
                Application.DoEvents()

                Dim Campo_Selecionado As String = cmb_Campos.Text

                ' A current field described as "Nenhum" means no column is chosen, so the run ends
                ' before any confirmation or write.
                If Grade_Atual.Descricao = "Nenhum" Then
                    MsgBox("Nenhum Campo a Atualizar.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    dgv_Pesquisa.Focus()
                    Exit Sub
                End If

                ' Counts ticked rows only to show the total in the confirmation prompt; a cell
                ' equal to 1 counts and 0 or an empty cell does not, so 3 ticked rows out of 10
                ' shows 3.
                Dim Cont As Long = 0
                For I = 0 To dgv_Pesquisa.RowCount - 1
                    If dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = 1 Then
                        Cont += 1
                    End If
                Next

                If MsgBox("CONFIRMA ATUALIZAR DADOS SELECIONADOS?" & vbCrLf & _
                          "QUANTIDADE DE GRADES A ATUALIZAR: " & CStr(Cont), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then
                    dgv_Pesquisa.Focus()
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Dados do Campo."
                Application.DoEvents()

                ' Queries INFORMATION_SCHEMA.COLUMNS for the SQL type name of the selected column;
                ' the lookup is skipped only when the combo shows the sale/cost values text, and
                ' the per-row switch below branches on Grade_Atual.Tipo_De_Dado.
                If cmb_Campos.Text <> "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]" Then
                    Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_GRADE_TRIBUTARIA_ITENS' AND COLUMN_NAME = '" & Grade_Atual.Ds_Campo_Tabela & "'", "", "")
                End If

                ' Uses the same tick test as the count above, so the rows updated match the number
                ' the user confirmed.
                For I = 0 To dgv_Pesquisa.RowCount - 1

                    If dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = 1 Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados: " & dgv_Pesquisa.Rows(I).Cells("CD_ID").Value & "."
                        Application.DoEvents()

                        Select Case Grade_Atual.Tipo_De_Dado
                            Case "varchar"

                                ' Text columns get the value quoted with each single quote
                                ' doubled, so D'AGUA is written as 'D''AGUA'; every branch also
                                ' stamps DT_ATUALIZACAO and CD_USUARIOAT.
                                CnBanco.Execute("UPDATE DBO.TBL_GRADE_TRIBUTARIA_ITENS SET DT_ATUALIZACAO = GETDATE(), " & Grade_Atual.Ds_Campo_Tabela & " = '" & Replace(txt_Para.Text, "'", "''") & "', CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_ID = " & dgv_Pesquisa.Rows(I).Cells("CD_ID").Value)

                            Case "decimal", "numeric"

                                ' txt_Para is the same for every row, so a non-numeric value fails
                                ' on the first ticked row, before anything has been written.
                                If IsNumeric(txt_Para.Text) = False Then
                                    MsgBox("Valor de Atualização deve ser Numérico! Atualização não pode Continuar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    dgv_Pesquisa.Focus()
                                    Exit Sub
                                End If

                                ' The 0.00 format rounds to two decimals in the current culture,
                                ' with no thousands separator, and the comma is swapped for a dot
                                ' so SQL reads it as the decimal point. For example, 1234,5
                                ' becomes 1234,50 and then 1234.50.
                                CnBanco.Execute("UPDATE DBO.TBL_GRADE_TRIBUTARIA_ITENS SET DT_ATUALIZACAO = GETDATE(), " & Grade_Atual.Ds_Campo_Tabela & " = " & Replace(Format(CDbl(txt_Para.Text), "0.00"), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_ID = " & dgv_Pesquisa.Rows(I).Cells("CD_ID").Value)

                            ' S and N are mapped to 1 and 0 for flag columns; any other text goes
                            ' through CInt, so "7" writes 7 and a non-numeric value throws into
                            ' the Catch on the first ticked row.
                            Case "int", "bit"
                                Dim Valor_De_Atualizacao As Integer = 0

                                If txt_Para.Text = "S" Then
                                    Valor_De_Atualizacao = 1
                                ElseIf txt_Para.Text = "N" Then
                                    Valor_De_Atualizacao = 0
                                Else
                                    Valor_De_Atualizacao = CInt(txt_Para.Text)
                                End If

                                CnBanco.Execute("UPDATE DBO.TBL_GRADE_TRIBUTARIA_ITENS SET DT_ATUALIZACAO = GETDATE(), " & Grade_Atual.Ds_Campo_Tabela & " = " & Valor_De_Atualizacao & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_ID = " & dgv_Pesquisa.Rows(I).Cells("CD_ID").Value)
                            ' Any other type needs numeric text; non-numeric text ends the run
                            ' silently with no message.
                            Case Else
                                If IsNumeric(txt_Para.Text) = False Then
                                    Exit Sub
                                Else
                                    Select Case cmb_Campos.Text
                                        Case "GÊNERO"

                                            ' For the GÊNERO choice the typed code must exist in
                                            ' TBL_CME before any write; a count of zero aborts the
                                            ' run.
                                            If Busca_Count("TBL_CME", "CD_CME = " & txt_Para.Text) <= 0 Then
                                                MsgBox("Nenhum Gênero Localizado com o Código Informado para Atualização.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                                Exit Sub
                                            End If
                                    End Select
                                End If

                                ' Other numeric columns (smallint, bigint, money, float...) take the value as typed.
                                Executar_Consulta("UPDATE DBO.TBL_GRADE_TRIBUTARIA_ITENS SET DT_ATUALIZACAO = GETDATE(), " & Grade_Atual.Ds_Campo_Tabela & " = ?, CD_USUARIOAT = ? WHERE CD_ID = ?",
                                                  CDbl(txt_Para.Text), Codigo_Usuario, CLng(dgv_Pesquisa.Rows(I).Cells("CD_ID").Value))

                        End Select

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                        Application.DoEvents()

                        ' Finds the numeric code of the items form so the log entry is filed under
                        ' that form rather than this one; the lookup is repeated for each ticked
                        ' row.
                        Dim Cd_Formulario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Grade_Tributaria_Itens'", "", "")

                        ' Logging happens only when that code is numeric and the log connection is
                        ' open (ADODB state 1); otherwise the update stands with no log row.
                        If IsNumeric(Cd_Formulario) = True Then
                            'LOG DE ALTERAÇÕES
                            If CnBanco_Log.State = 1 Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                                Application.DoEvents()

                                ' DS_CAMPO gets the column name prefixed with an underscore,
                                ' DS_NOMEFORM gets this form's caption, and both the current and
                                ' previous data columns get the fixed MANUTENCAO_GRADE_TRIBUTARIA
                                ' marker instead of the actual values.
                                CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " & _
                                                    "(    CD_USUARIO,             CD_CHAVE_TABELA,                                             CD_FORMULARIO,       DS_FORMULARIO,                     DS_NOMEFORM,       DS_DATABASE_LOG,              DT_LOG,          DS_CAMPO,                          DS_DADOS_ATUAIS,               DS_DADOS_ANTERIORES,            DS_TABELA,                        DS_LOGIN)" & _
                                                    "VALUES                  (" & Codigo_Usuario & ", " & dgv_Pesquisa.Rows(I).Cells("CD_ID").Value & ", " & Cd_Formulario & ", 'frm_Grade_Tributaria_Itens',  '" & Text & "', '" & CnBanco.DefaultDatabase & "', GETDATE(), '_" & Grade_Atual.Ds_Campo_Tabela & "', 'MANUTENCAO_GRADE_TRIBUTARIA', 'MANUTENCAO_GRADE_TRIBUTARIA',  'TBL_GRADE_TRIBUTARIA_ITENS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                            End If
                        End If
                    End If
                Next

                ' Reached only after the loop finishes every row, so the grid shows the new
                ' values.
                Carrega_Grid()
                MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                dgv_Pesquisa.Focus()
            End If
        Catch ex As Exception
            ' Conversion failures from CInt or CDbl also land here, and the updates already
            ' executed are kept.
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Right-aligns the headers of the numeric tax columns; each named column must already exist in
    ''' the grid, which Load ensures by calling this after the form configuration helpers.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("AL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_ICMS_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_ICMS_MARGEM_LUCRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_LUCRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_PAUTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turned off so binding a data source shows only the grid's defined columns instead of
            ' adding one for every field in the result.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalises txt_Para for the chosen column's type so it reads back cleanly in the update
    ''' routine.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            Select Case Grade_Atual.Tipo_De_Dado
                ' With comma decimals and dot grouping, 1234.5 is shown as 1.234,500; the update
                ' later parses that with CDbl in the same culture and writes 1234.50. Non-numeric
                ' text becomes "0".
                Case "decimal", "numeric"
                    If IsNumeric(txt_Para.Text) Then
                        txt_Para.Text = Format(CDbl(txt_Para.Text), "#,####0.000")
                    Else
                        txt_Para.Text = 0
                    End If
                ' Flag input accepts 1/S and 0/N and shows S or N; anything else leaves the text
                ' as typed, warns and returns focus. Empty text is left as it is.
                Case "bit"
                    If Not String.IsNullOrEmpty(txt_Para.Text) Then
                        Select Case txt_Para.Text
                            Case "1", "S" : txt_Para.Text = "S"
                            Case "0", "N" : txt_Para.Text = "N"
                            Case Else
                                MsgBox("Este campo permite apenas [S/N]." & vbCrLf & _
                                       "Digite novamente.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                txt_Para.Focus()
                        End Select
                    End If
            End Select

            ' Reset only on the normal path; after an exception the status keeps the "Formatando"
            ' message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Grade_Tributaria_Manutencao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts act only without Shift; the search key falls through to the later checks, while
    ''' the table-info key exits after opening its view.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_Manutencao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If Not e.Shift Then
                If e.KeyCode = Cd_Pesquisar Then e.Handled = False : Call Carrega_Grid()
                If e.KeyCode = Cd_InfoTab Then e.Handled = False : Informacao_Tabelas(Me, "SEL_GRADE_TRIBUTARIA_ITENS", "") : Exit Sub
                If e.KeyCode = Cd_Sair Then e.Handled = False : Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Grade_Tributaria_Manutencao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press is passed to Enter_Tab with this form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' Sends the shortcut key's name in braces through SendKeys, so the button goes through the
        ' same KeyDown path as the keyboard.
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}") : Catch ex As Exception : Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}") : Catch ex As Exception : Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}") : Catch ex As Exception : Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}") : Catch ex As Exception : Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub frm_Grade_Tributaria_Manutencao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Maps the combo's display text to the table column it updates; the keys must stay
        ' distinct because Dictionary.Add throws on a duplicate.
        Dim Campos As New Dictionary(Of String, String)
        Dim Codigo_Campo As Integer = 0

        Try
            Campos.Add("ALÍQUOTA ICMS", "AL_ICMS")
            Campos.Add("ALÍQUOTA ICMS ST", "AL_ICMS_SUBST")
            Campos.Add("MARGEM ST - MVA", "NR_MARGEM_SITUACAO_TRIBUTARIA")
            Campos.Add("MARGEM ST - AJUSTÁVEL", "NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL")
            Campos.Add("% REDUÇÃO ICMS", "NR_PERCENTUAL_RED_ICMS")
            Campos.Add("% REDUÇÃO ICMS ST", "NR_PERCENTUAL_RED_ICMSST")
            Campos.Add("VALOR PAUTA", "VL_PAUTA")
            Campos.Add("MARGEM LUCRO - % ICMS", "AL_ICMS_MARGEM_LUCRO")
            Campos.Add("MARGEM LUCRO - % MARGEM", "NR_MARGEM_LUCRO")
            Campos.Add("FILIAL", "CD_FILIAL")
            Campos.Add("UF", "CD_ESTADO")
            Campos.Add("NATUREZA DE ESTOQUE SAÍDAS", "CD_CME_SAIDA")
            Campos.Add("NATUREZA DE ESTOQUE ENTRADAS", "CD_CME_ENTRADA")
            Campos.Add("NATUREZA DE ESTOQUE SIMPLES REMESSA", "CD_CME_SIMPLES_REMESSA")
            Campos.Add("CLASSIFICAÇÃO", "CD_CLASSIFICACAO")
            Campos.Add("TIPO DE DOCUMENTO", "CD_TIPODOCUMENTO")
            Campos.Add("CALCULAR VALORES GERAR GNRE NF ENTRADA [S/N]", "X_GERAR_GNRE_ST")
            Campos.Add("OBSERVAÇÕES", "DS_OBSERVACOES")

            Dim Lista As List(Of String) = Campos.Keys.ToList

            ' Sorting happens before codes are assigned, so codes follow alphabetical order: "%
            ' REDUÇÃO ICMS" sorts ahead of the letters and gets 1, and "% REDUÇÃO ICMS ST" gets 2.
            Lista.Sort()

            ' The entry built with the parameterless constructor goes in first, at index 0, ahead
            ' of the coded entries, so the combo opens on it.
            Lista_De_Campos.Add(New Grade_Tributaria_Manutencao)

            For Each ListaCampos In Lista
                Codigo_Campo = Codigo_Campo + 1
                Lista_De_Campos.Add(New Grade_Tributaria_Manutencao(Codigo_Campo, ListaCampos, Campos.Item(ListaCampos), ""))
            Next

            ' Binding to Lista_De_Campos makes the selected value the column name in
            ' Ds_Campo_Tabela while the list shows Descricao.
            cmb_Campos.DataSource = Lista_De_Campos
            cmb_Campos.DisplayMember = "Descricao"
            cmb_Campos.ValueMember = "Ds_Campo_Tabela"

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Call Alinha_Header()

            ' When this form is opened from frm_Grade_Tributaria, that form's code and description
            ' are copied into the header fields.
            Select Case Variaveis.frm_Nome
                Case "frm_Grade_Tributaria"
                    txt_Grade_Tributaria.Text = frm_Grade_Tributaria.lbl_Cod.Text
                    lbl_Grade_Tributaria.Text = frm_Grade_Tributaria.txt_Grade.Text
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Call Atualiza_Tabela_Temporaria(False)
    End Sub

    ''' <summary>
    ''' Ticks every row by setting X_ATUALIZAR to 1, the exact value the update routine tests; an
    ''' empty grid is left alone.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            For I = 0 To dgv_Pesquisa.RowCount - 1
                dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = 1
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every tick by setting X_ATUALIZAR to 0, so the update routine then finds no rows to
    ''' update.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            For I = 0 To dgv_Pesquisa.RowCount - 1
                dgv_Pesquisa.Rows(I).Cells("X_ATUALIZAR").Value = 0
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Type_Cast runs on this form before the grid is reloaded.
            Call Type_Cast(Me)
            Call Carrega_Grid()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Para_GotFocus(sender As Object, e As EventArgs) Handles txt_Para.GotFocus
        ' Shows the hint text for the update value field when it gains focus.
        Call ComFocus(Me, txt_Para, "Dados para Atualizar Campo da Grade.", 0)
    End Sub
End Class
