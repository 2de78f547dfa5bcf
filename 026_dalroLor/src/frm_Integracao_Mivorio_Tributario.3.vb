' Sends the accounting entries of a chosen date range and company group to the tax integration,
' one row at a time. On load, the form fills the company, branch and date fields from shared
' session values and from the main form's period text. The date and company boxes filter
' keystrokes, and the two date boxes fill each other in when validated. Both export routines
' follow the same steps: confirm, validate through the main form's ErrorProvider, read a
' client-side recordset, then pass each row's IdLancamento to one Mivorio_Tributario instance
' while updating the caption, text box and ProgressBar. Double-clicking an error node opens the
' file it names.
Imports ADODB

Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the fields before the user sees them; an exception from any lookup is only reported
    ''' through Trata_Erros, and the form still opens with whatever fields were already set.
    ''' </summary>
    Private Sub frm_Integracao_Mivorio_Tributario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            ' Codigo_Empresa and Codigo_Filial are shared session values; the lookups below use
            ' them only when numeric, because they are concatenated unquoted into the SQL filter.
            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial

            If IsNumeric(txt_Empresa.Text) = True Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "Tabela_Grupos_Empresas", "Nome_Empresa", "Codigo_Empresa_Grupo = " & txt_Empresa.Text)

                ' The branch name needs both codes, so it is looked up only inside the group
                ' check; a numeric branch with a non-numeric group leaves lbl_Filial unchanged.
                If IsNumeric(txt_Filial.Text) = True Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "Tabela_Empresas", "Nome_Empresa", "Codigo_Empresa_Filial = " & txt_Filial.Text & " AND Codigo_Empresa_Grupo = " & txt_Empresa.Text)
                End If
            End If

            ' The period text is cut by position: characters 1–10 become the start date, 11–13 are
            ' skipped, and from 14 onward (at most 24 characters) become the end date, so the main
            ' form's period text must keep that layout.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The icons come from the main form's shared image list, so these index positions follow the
    ''' order of that list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the daily accounting entries of the chosen period; nothing is read or sent until the
    ''' user confirms and all three fields pass validation.
    ''' </summary>
    Private Sub Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Diarios()
        Dim rst_Query As Recordset = Nothing
        Try
            Dim Tabela_Dados As String
            Dim strSql As String

            If MsgBox("Confirma Integração Mivorio | Tributário = Lançamentos Contábeis [Lançamentos Diários] ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Each check only marks its control on the shared ErrorProvider; the decision to stop
            ' comes afterwards, so every invalid field is flagged at once.
            If IsDate(txt_DtInicial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial do processamento Mivorio | Tributário!")
            If IsDate(txt_DtFinal.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final do processamento Mivorio | Tributário!")
            If IsNumeric(txt_Empresa.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe o Grupo Empresarial onde será executada a Carga das Informações do Mivorio | Tributário!")

            ' Verifica_ErrorProvider reports whether any control on this form still carries an
            ' error; if so, focus moves to a flagged control and no query runs.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Dim intRet As MsgBoxResult = MsgBox("Existem Campos obrigatórios não informados...Verifique!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Tabela_Dados = "Tabela_Mivorio_IntTrib_Lctos_CtbLancDiarios"

            ' The source text is the table name, the company group and the WHERE clause joined by
            ' semicolons; with group 3 it reads
            ' Tabela_Mivorio_IntTrib_Lctos_CtbLancDiarios;3;WHERE DtLancamento BETWEEN '<start>'
            ' AND '<end>'; with both dates written as yyyy-MM-dd so the text does not depend on
            ' the regional date format.
            Tabela_Dados &= ";" & txt_Empresa.Text & ";"
            Tabela_Dados = Tabela_Dados & "WHERE DtLancamento BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "' AND '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "';"

            rst_Query = New ADODB.Recordset

            With rst_Query
                .ActiveConnection = CnBanco
                ' A client-side cursor is what makes RecordCount hold the real row count, which
                ' the progress bar maximum and the percentage both depend on.
                .CursorLocation = CursorLocationEnum.adUseClient

                strSql = "SELECT * FROM " & Tabela_Dados

                .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                strSql = String.Empty

                If .RecordCount > 0 Then
                    ' Nr_Registro and Nr_Registro_Atual are counters shared outside this form; the
                    ' current counter starts at 1, so the first row already shows a non-zero
                    ' percentage.
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1

                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    ' The loop runs on the UI thread, so DoEvents is what lets the caption, text
                    ' box and progress bar repaint between rows.
                    Application.DoEvents()

                    ' A single instance serves every row of the loop.
                    Dim Mivorio_Tributario As New Mivorio_Tributario

                    .MoveFirst()

                    While Not .EOF
                        ' The percentage is current over total times 100: row 3 of 8 shows 37.50%,
                        ' and the last row shows 100.00%.
                        Me.Text = "Integração Mivorio | Tributário -> " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "#,##0.00") & "% Concluido..."
                        txt_Processados.Text = "Registro: " & Nr_Registro_Atual & "/" & Nr_Registro & vbNewLine & "Data Movto " & .Fields("DtLancamento").Value
                        Application.DoEvents()

                        ' CInt raises on a null or non-numeric IdLancamento, which ends the loop
                        ' through the Catch, leaving later rows unsent.
                        Mivorio_Tributario.LctoCtb_Lancamentos_Diarios(CInt(.Fields("IdLancamento").Value), False)

                        ' The bar advances after the call returns, so it reaches Maximum exactly
                        ' when the last row has been handed over.
                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1
                        Application.DoEvents()

                        .MoveNext()
                    End While

                    MsgBox("Procedimento terminado com Sucesso!!", vbInformation, My.Application.Info.Title)
                Else
                    Dim intRet As MsgBoxResult = MsgBox("Nenhum dado foi encontrado com os parametros informados!", vbExclamation, My.Application.Info.Title)
                End If

                ' If an exception is raised inside the loop, this Close is skipped, the Catch
                ' closes the recordset and the rows already handled stay handled.
                .Close()
            End With

            rst_Query = Nothing
        Catch ex As Exception
            ' Close is called only on a recordset that exists and is still open, so a failure
            ' before Open does not raise a second error inside the handler.
            If rst_Query IsNot Nothing AndAlso rst_Query.State <> ObjectStateEnum.adStateClosed Then rst_Query.Close()
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the daily load, but the filter and the progress text use IdLancamento, and
    ''' each row goes to the transfer call.
    ''' </summary>
    Private Sub Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Transferencias()
        Dim rst_Query As Recordset = Nothing
        Try
            Dim Tabela_Dados As String
            Dim strSql As String

            If MsgBox("Confirma Integração Mivorio | Tributário = Lançamentos Contábeis [Lançamentos Diários Transferências] ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            If IsDate(txt_DtInicial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial do processamento Mivorio | Tributário!")
            If IsDate(txt_DtFinal.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final do processamento Mivorio | Tributário!")
            If IsNumeric(txt_Empresa.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe o Grupo Empresarial onde será executada a Carga das Informações do Mivorio | Tributário!")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos obrigatórios não informados...Verifique!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Tabela_Dados = "Tabela_Mivorio_IntTrib_Lctos_CtbLancDiariosTransf"

            Tabela_Dados &= ";" & txt_Empresa.Text & ";"
            Tabela_Dados = Tabela_Dados & "WHERE IdLancamento BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "' AND '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "';"

            rst_Query = New ADODB.Recordset

            With rst_Query
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                strSql = "SELECT * FROM " & Tabela_Dados

                .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                strSql = String.Empty

                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1

                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Dim Mivorio_Tributario As New Mivorio_Tributario

                    .MoveFirst()

                    While Not .EOF
                        Me.Text = "Integração Mivorio | Tributário -> " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "#,##0.00") & "% Concluido..."
                        txt_Processados.Text = "Registro: " & Nr_Registro_Atual & "/" & Nr_Registro & vbNewLine & "Data Movto " & .Fields("IdLancamento").Value
                        Application.DoEvents()

                        ' Each row's IdLancamento goes to the transfer variant; as in the daily
                        ' routine, an exception on one row stops the rows after it.
                        Mivorio_Tributario.LctoCtb_Lancamentos_Diarios_Transferencias(CInt(.Fields("IdLancamento").Value), False)

                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1
                        Application.DoEvents()

                        .MoveNext()
                    End While

                    MsgBox("Procedimento terminado com Sucesso!!", vbInformation, My.Application.Info.Title)
                Else
                    Dim intRet As MsgBoxResult = MsgBox("Nenhum dado foi encontrado com os parametros informados!", vbExclamation, My.Application.Info.Title)
                End If

                .Close()
            End With

            rst_Query = Nothing
        Catch ex As Exception
            If rst_Query IsNot Nothing AndAlso rst_Query.State <> ObjectStateEnum.adStateClosed Then rst_Query.Close()
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only node text beginning with the 16-character marker "Arquivo C/ Erro:" is handled;
    ''' everything after the marker is treated as the path of the file to open.
    ''' </summary>
    Private Sub TreeView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView.DoubleClick
        If TreeView.SelectedNode Is Nothing Then Exit Sub

        If Mid(TreeView.Nodes(TreeView.SelectedNode.Index).Text, 1, 16) <> "Arquivo C/ Erro:" Then Exit Sub

        ' Splitting on the marker leaves an empty first element, so element 1 holds the path; for
        ' example "Arquivo C/ Erro:log.txt" gives "log.txt".
        Dim Erro As String() = Split(TreeView.Nodes(TreeView.SelectedNode.Index).Text, "Arquivo C/ Erro:")
        Dim Arquivo As String = Erro(1)

        ' Process.Start opens the path with the program the system associates with it; the text is
        ' passed as it stands, so a space right after the marker stays part of the path.
        Dim arquivoErro As Process = Process.Start(Arquivo)
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Instead of closing directly, the exit shortcut is replayed as keystrokes (Alt, the
            ' key text Busca_Descricao_Tecla returns for Cd_Sair, then Alt again), so leaving goes
            ' through whatever handles that shortcut.
            SendKeys.Send(Chr(Keys.Menu) & Busca_Descricao_Tecla(Cd_Sair) & Chr(Keys.Menu))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Txt_DtInicial"
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' The typed character is replaced by the one Numeros returns for its code, so Numeros
        ' alone decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty box is flagged but not cancelled, so focus can still leave; a value Format_Data
    ''' rejects cancels validation and keeps focus in the box.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If txt_DtInicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe sua Data de Encerramento!")
                Exit Sub
            Else
                If Trim(txt_DtInicial.Text) <> "" Then
                    If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                        e.Cancel = True
                        Exit Sub
                    Else
                        ' Once the start date is valid, a missing or invalid end date is set to
                        ' the same day, giving a one-day period by default.
                        If IsDate(txt_DtFinal.Text) = False Then
                            txt_DtFinal.Text = txt_DtInicial.Text
                        End If
                    End If
                Else
                    ' Reached only when the text is spaces only, and it clears the end date rather
                    ' than the start date.
                    txt_DtFinal.Text = ""
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Txt_DtFinal"
    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Mirrors the start-date rules: a valid end date fills an invalid start date, and a
    ''' Format_Data failure keeps focus here.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If txt_DtFinal.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe sua Data de Referência!")
                Exit Sub
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                        e.Cancel = True
                        Exit Sub
                    Else
                        If Not IsDate(txt_DtInicial.Text) Then
                            txt_DtInicial.Text = txt_DtFinal.Text
                        End If
                    End If
                Else
                    ' For a spaces-only value this clears the end-date box itself.
                    txt_DtFinal.Text = ""
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "txt_Empresa"
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Try
            Call ComFocus(Me, txt_Empresa, "Grupo Empresarial", 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Try
            Call SemFocus(Me, txt_Empresa, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Numeros filter as the date boxes; the exports still check IsNumeric before the
    ''' code is placed into the query.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
