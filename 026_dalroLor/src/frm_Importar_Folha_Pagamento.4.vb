' Loads a payroll text file into a grid and imports it, pre-filling the accounting fields from the
' current branch's import configuration. Load sets the branch and decides whether current-account
' access control applies to this user. Shown then checks that the branch has a configuration,
' copies its accounts, history, cost center and management account into the fields, and reads
' whether the configured portfolio generates DDA. Only after that does it align the grid headers,
' because Alinha_Header uses that DDA flag. Grid buttons delete a staged employee row from
' TMP_IMPORTAR_FOLHA_PAGAMENTO or update its account, and most handlers report exceptions to
' Trata_Erros along with the method name.
Imports System.IO
Imports ADODB


Partial Public Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Centers the code, checkbox and button headers and right-aligns the credit, debit and balance
    ''' headers. Columns are looked up by name, so a renamed designer column throws here; the catch
    ''' then skips every later line, including the visibility settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_FUNCIONARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_CREDITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_DEBITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_IMPORTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("BTN_EXCLUIR_FUNCIONARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ID_CONTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("BTN_CONTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With this off, rebinding the grid keeps only the designer-defined columns instead of
            ' adding one for each source field.
            dgv_Pesquisa.AutoGenerateColumns = False

            ' The account column and its button are shown only when the configured portfolio
            ' generates DDA, so this must run after Shown has read xGeraDDA.
            dgv_Pesquisa.Columns("CD_ID_CONTA").Visible = xGeraDDA
            dgv_Pesquisa.Columns("BTN_CONTA").Visible = xGeraDDA
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Folha_Pagamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Folha_Pagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is a Boolean, so comparing it to 0 means Shift is not held; Shift plus the
            ' same key is ignored. The info key shows details of the staging table that backs the
            ' grid.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_IMPORTAR_FOLHA_PAGAMENTO", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Folha_Pagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The button sends the configured info key as a keystroke, so a click runs the same
            ' KeyDown branch as the keyboard shortcut.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' As with the info button, the exit button sends the exit key so the form closes
            ' through its KeyDown handler.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Folha_Pagamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' DoEvents lets the status bar repaint before the database calls block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Configuração Importação Folha."
            Application.DoEvents()

            ' A branch with zero configuration rows cannot import, so the configuration form is
            ' opened in the main MDI window instead and this form is disposed before any field is
            ' filled.
            If Busca_Count("TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & ed_Filial.Text) = 0 Then
                MsgBox("Atenção! Nenhuma Configuração de Importação de Folha de Pagamento para a Filial Atual.", 48, My.Application.Info.Title)

                Call CentraMDIFilho(frm_Principal, frm_Filial_Configuracoes_Importar_Folha_Pagamento, 0)
                Me.Dispose()
                Exit Sub
            End If

            ' A non-numeric branch skips loading the configuration, and the fields keep their
            ' designer values.
            If IsNumeric(ed_Filial.Text) Then
                Dim Rst_Configuracao As New Recordset
                Dim SQL As String

                With Rst_Configuracao
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives ADO an actual RecordCount; a server-side
                    ' forward-only cursor would report -1 and the check below would fail.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT * FROM DBO.SEL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO WHERE CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & ed_Filial.Text

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Configuracao, SQL)

                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        ' Each optional code and description is copied only when it is not null,
                        ' so a null column leaves that control's text as it was.
                        If Not (IsDBNull(.Fields("CD_CONTA_CREDITO").Value)) Then txt_Conta_Credito.Text = .Fields("CD_CONTA_CREDITO").Value
                        If Not (IsDBNull(.Fields("DS_CONTA_CREDITO").Value)) Then lbl_Conta_Credito.Text = .Fields("DS_CONTA_CREDITO").Value
                        If Not (IsDBNull(.Fields("CD_CONTA_DEBITO").Value)) Then txt_Conta_Debito.Text = .Fields("CD_CONTA_DEBITO").Value
                        If Not (IsDBNull(.Fields("DS_CONTA_DEBITO").Value)) Then lbl_Conta_Debito.Text = .Fields("DS_CONTA_DEBITO").Value
                        If Not (IsDBNull(.Fields("CD_HISTORICO").Value)) Then txt_Historico.Text = .Fields("CD_HISTORICO").Value
                        If Not (IsDBNull(.Fields("DS_HISTORICO").Value)) Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        If Not (IsDBNull(.Fields("CD_CENTRO_CUSTO").Value)) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                        If Not (IsDBNull(.Fields("DS_CENTRO_CUSTO").Value)) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        If Not (IsDBNull(.Fields("CD_CONTA_GERENCIAL").Value)) Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value
                        If Not (IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value)) Then lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        ed_Configuracao.Text = .Fields("CD_CONFIGURACAO").Value
                        If Not (IsDBNull(.Fields("DS_TEXTO").Value)) Then lbl_Configuracao.Text = .Fields("DS_TEXTO").Value

                        X_Desdobrar_Custo_Parcela_CP = .Fields("X_DESDOBRAR_CUSTO_PARCELA_CP").Value

                        ' The DDA flag is read from the financial portfolio named by the
                        ' configuration's CD_CARTEIRA. Alinha_Header later uses it to show or hide
                        ' the account columns.
                        xGeraDDA = Busca_Campo_Tabela("frm_Importar_Folha_Pagamento_Load", Me.Name, "X_GERA_DDA", "TBL_FINANCEIRO_CARTEIRA", $"CD_CARTEIRA = {Rst_Configuracao.Fields("CD_CARTEIRA").Value}", "", "")
                    Else
                        ' This branch runs when the count table has a row but the configuration
                        ' view returns none for this company and branch. The recordset is closed
                        ' before the form is disposed.
                        MsgBox("Nenhuma Configuração de Importação de Folha de Pagamento para a Filial Atual.", 48, My.Application.Info.Title)

                        .Close()
                        Me.Dispose()
                        Exit Sub
                    End If

                    .Close()
                End With

                Rst_Configuracao = Nothing

                txt_DescCampo = ""
            End If

            ' These run only after the configuration checks pass, because both failure paths above
            ' exit first. The split panel stays disabled until later code enables it.
            Call Alinha_Header()
            Call Habilita_Campo(1, Me)

            gb_Desdobramentos.Enabled = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the menu tips, images, saved form settings and focus helper. It then sets the
    ''' branch code and its description from the session's company and branch.
    ''' </summary>
    Private Sub frm_Importar_Folha_Pagamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ed_Filial.Text = Codigo_Filial

            If IsNumeric(Codigo_Empresa) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Filial."
                Application.DoEvents()

                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A user who belongs to a numeric group is checked at group level; otherwise the
            ' per-user table is used. For example, group 5 with two access rows gives 1, and a
            ' user with no group and no per-user rows gives 0.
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            ' A blank path returns without a message, while a path to a missing file shows an
            ' error. Only an existing file reaches Ler_Arquivo, which fills the grid.
            If Trim(ed_Arquivo.Text) = "" Then Exit Sub

            If Not File.Exists(ed_Arquivo.Text) Then
                MsgBox("Arquivo NF-e para Importação não Existe.", 16, My.Application.Info.Title)
                Exit Sub
            End If

            Call Ler_Arquivo()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Arquivo_XML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Arquivo_XML.Click
        Try
            ' Picking a file only stores its path, and nothing is read until Executar is clicked.
            ' The filter accepts .txt and .fun files, and the dialog starts in the application
            ' folder.
            Dim OpenArquivo As New OpenFileDialog()

            OpenArquivo.Title = "Selecione o Arquivo Folha de Pagamento"
            OpenArquivo.InitialDirectory = My.Application.Info.DirectoryPath
            OpenArquivo.Filter = "Arq. Folha Pagto. | *.txt;*.fun"
            If OpenArquivo.ShowDialog() = DialogResult.OK Then
                Dim Arquivo As String

                Arquivo = OpenArquivo.FileName

                ed_Arquivo.Text = Arquivo
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar.Click
        Try
            ' With no staged rows there is nothing to import. Otherwise a Tab keystroke is queued
            ' and Importar_Folha runs.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            SendKeys.Send("{TAB}")

            Call Importar_Folha()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Try
            ' Style 36 is a Yes/No question box, and answering No leaves the row untouched. The
            ' row is deleted from the staging table by the current row's CD_ID, and Carrega_Grid
            ' reloads the grid so it matches the table.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_FUNCIONARIO" Then
                If MsgBox("Confirma Remover o Funcionário: " & dgv_Pesquisa.CurrentRow.Cells("DS_FUNCIONARIO").Value & " ?", 36, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                'Remove o Funcionário da Grid e Recarrega a Mesma.

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Funcionário."
                Application.DoEvents()

                CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO WHERE CD_ID = " & dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value)

                Call Carrega_Grid()
            ElseIf dgv_Pesquisa.Columns(e.ColumnIndex).Name = "BTN_CONTA" Then
                If Not String.IsNullOrWhiteSpace(dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_ID_CONTA").Value.ToString()) Then
                    frm_Nome = $"{Me.Name}_Conta"

                    Call Centra_Pesquisa(frm_PesqPadrao, "frm_PesqPadrao", False, False)

                    CnBanco.Execute($"UPDATE DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO SET CD_ID_CONTA = {dgv_Pesquisa.CurrentRow.Cells("CD_ID_CONTA").Value} WHERE CD_ID = {dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value}")
                Else
                    MessageBox.Show("Este funcionário não possui nenhuma CC Análise de Crédito vinculada.", "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' The text passed to ComFocus describes the field while it has focus; SemFocus undoes this
        ' when focus leaves.
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The configured search key opens the current-account lookup, just as clicking its
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it, so the field accepts
        ' only what that filter lets through.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

End Class
