' Lets the user choose a company, branch and date range, then generates accounting entries by
' walking the rows of a database view and passing each entry number to a Mivorio_Tributario
' object. Load fills the fields from the current company, branch and the main form's period text.
' The two Gerar_Arquivo routines share one pattern: confirm, validate, query, then loop with
' progress feedback. They differ only in the view they read and the Mivorio_Tributario method they
' call, and both reset the shared counters Nr_Registro and Nr_Registro_Atual before looping. The
' Validating handlers keep the two dates paired, so filling one copies it into the other while
' that one is still empty.
Imports System.ComponentModel
Imports System.Diagnostics.Process
Imports ADODB
Imports System.Xml.Serialization

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub frm_Integracao_WS_Mivorio_Tributario_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial

            ' Names are looked up only when the code is numeric, because it is concatenated
            ' straight into the filter text.
            If IsNumeric(txt_Empresa.Text) = True Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                Me.Name,
                "tb_empresa",
                "nm_empresa",
                "id_empresa = " & txt_Empresa.Text)

                ' The branch lookup needs both codes in its filter, so it only runs inside the
                ' numeric-company branch.
                If IsNumeric(txt_Filial.Text) = True Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                    Me.Name,
                    "tb_empresa_filial",
                    "nm_filial",
                    "id_filial = " & txt_Filial.Text & " AND id_empresa = " & txt_Empresa.Text)
                End If
            End If

            ' The period text is read by position: characters 1 to 10 are the start date, 11 to 13
            ' are a separator, and up to 24 characters from position 14 are the end date. A change
            ' to that text's layout shifts both dates.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Imagens()
        Try

            ' Icons are taken by index from the main form's shared image list, so reordering that
            ' list changes these buttons.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Diarios()

        Dim vSQL As String
        Dim vComando As String

        Dim rs_Dados As ADODB.Recordset
        Dim rsDados As Recordset

        Dim Mivorio_Tributario As Mivorio_Tributario

        Try

            If MsgBox("Deseja Gerar os Lançamentos Contabeis de Lançamentos Diários ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' All three checks run before the error test, so every bad field is marked at once
            ' rather than stopping at the first.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Invalida")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Invalida")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa Invalida")
            End If

            ' Any error set on the ErrorProvider for this form stops the run and moves focus to a
            ' flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Possível erro dos Paramétros Informados...", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' vSQL holds only the FROM, WHERE and ORDER BY parts. Dates are formatted yyyy-MM-dd
            ' so the comparison does not depend on the display format, and both ends of the range
            ' are inclusive.
            vSQL = "FROM vi_caixa_transferencia_filial "
            vSQL = vSQL & "WHERE id_empresa = " & txt_Empresa.Text & " "
            vSQL = vSQL & "AND dt_lancamento >= '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "' AND dt_lancamento <= '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "' ORDER BY dt_lancamento, nr_lancamento "

            rs_Dados = New ADODB.Recordset
            ' rsDados and rs_Dados refer to the same recordset object.
            rsDados = rs_Dados

            rsDados.ActiveConnection = CnBanco
            ' A client-side cursor lets ADO report RecordCount, which sizes the progress bar and
            ' the percentage below.
            rsDados.CursorLocation = CursorLocationEnum.adUseClient

            vComando = "SELECT * " & vSQL
            rsDados.Open(vComando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            vComando = ""

            ' With no rows, only a message is shown and nothing is generated, but the recordset is
            ' still closed afterwards.
            If rsDados.RecordCount > 0 Then

                Nr_Registro = rsDados.RecordCount
                ' The counter starts at 1 so the first title already counts the row in progress:
                ' with 4 rows it shows 25.00 %.
                Nr_Registro_Atual = 1

                Me.ProgressBar.Visible = True
                Me.ProgressBar.Value = 0
                Me.ProgressBar.Maximum = rsDados.RecordCount
                ' DoEvents lets the form repaint, and also process user input, while the loop
                ' holds the UI thread.
                Application.DoEvents()

                Mivorio_Tributario = New Mivorio_Tributario
                rsDados.MoveFirst()

                Do While Not rsDados.EOF
                    ' Percentage is current over total times 100. Row 3 of 8 shows 37.50 %.
                    Me.Text = "Gerando Arquivo ... [ " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "0.00") & " % ]"
                    Me.txt_Processados.Text = "Processados " & Nr_Registro_Atual & " de " & Nr_Registro & " - Lançamento: " & rsDados.Fields("nr_lancamento").Value
                    Application.DoEvents()

                    ' Each row's nr_lancamento is converted with CInt and handed on one at a time,
                    ' in date then entry-number order.
                    Mivorio_Tributario.LctoCtb_Lancamentos_Diarios(CInt(rsDados.Fields("nr_lancamento").Value), False)

                    ' ------------------------------------------------------------------------
                    ' Incrementa Mensagens Processamento
                    Me.ProgressBar.Value = Me.ProgressBar.Value + 1
                    ' Both the bar and the counter advance after the entry is processed, so a
                    ' failure leaves them on the row that failed.
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Application.DoEvents()
                    ' ------------------------------------------------------------------------

                    rsDados.MoveNext()
                Loop

                MsgBox("Arquivos Gerados com Sucesso !", vbInformation, My.Application.Info.Title)
            Else
                MsgBox("Não há informações para serem geradas !", vbExclamation, My.Application.Info.Title)
            End If

            ' Reached on both the data and no-data paths, since the recordset was opened in either
            ' case.
            rsDados.Close()
            rs_Dados = Nothing
            rsDados = Nothing

        Catch ex As Exception
            ' State is a bit mask, so only the open bit is tested before closing on the error
            ' path.
            If rsDados IsNot Nothing AndAlso (rsDados.State And ObjectStateEnum.adStateOpen) <> 0 Then rsDados.Close()
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the daily-entries routine, but it reads the transfer-entries view and calls the
    ''' transfers method for each entry.
    ''' </summary>
    Private Sub Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Transferencias()

        Dim vSQL As String
        Dim vComando As String

        Dim rs_Dados As ADODB.Recordset
        Dim rsDados As Recordset

        Dim Mivorio_Tributario As Mivorio_Tributario

        Try

            If MsgBox("Deseja Exportar Lançamentos Contabeis de transferencias ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Invalida")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Invalida")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa Invalida")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Possível erro dos Paramétros Informados...", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Only the view name differs from the daily-entries query; the filter and ordering are
            ' identical.
            vSQL = "FROM vi_caixa_transferencia_filial_entradas "
            vSQL = vSQL & "WHERE id_empresa = " & txt_Empresa.Text & " "
            vSQL = vSQL & "AND dt_lancamento >= '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "' AND dt_lancamento <= '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "' ORDER BY dt_lancamento, nr_lancamento "

            rs_Dados = New ADODB.Recordset
            rsDados = rs_Dados

            rsDados.ActiveConnection = CnBanco
            rsDados.CursorLocation = CursorLocationEnum.adUseClient

            vComando = "SELECT * " & vSQL
            rsDados.Open(vComando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            vComando = ""

            If rsDados.RecordCount > 0 Then

                Nr_Registro = rsDados.RecordCount
                Nr_Registro_Atual = 1

                Me.ProgressBar.Visible = True
                Me.ProgressBar.Value = 0
                Me.ProgressBar.Maximum = rsDados.RecordCount
                Application.DoEvents()

                Mivorio_Tributario = New Mivorio_Tributario
                rsDados.MoveFirst()

                Do While Not rsDados.EOF
                    Me.Text = "Gerando Arquivo ... [ " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "0.00") & " % ]"
                    Me.txt_Processados.Text = "Processados " & Nr_Registro_Atual & " de " & Nr_Registro & " - Lançamento: " & rsDados.Fields("nr_lancamento").Value
                    Application.DoEvents()

                    ' Each entry number goes to the transfers routine instead of the daily one,
                    ' again with False as the second argument.
                    Mivorio_Tributario.LctoCtb_Lancamentos_Diarios_Transferencias(CInt(rsDados.Fields("nr_lancamento").Value), False)

                    ' ------------------------------------------------------------------------
                    ' Incrementa Mensagens Processamento
                    Me.ProgressBar.Value = Me.ProgressBar.Value + 1
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Application.DoEvents()
                    ' ------------------------------------------------------------------------

                    rsDados.MoveNext()
                Loop

                MsgBox("Arquivos Gerados com Sucesso !", vbInformation, My.Application.Info.Title)
            Else
                MsgBox("Não há informações para serem geradas !", vbExclamation, My.Application.Info.Title)
            End If

            rsDados.Close()
            rs_Dados = Nothing
            rsDados = Nothing

        Catch ex As Exception
            If rsDados IsNot Nothing AndAlso (rsDados.State And ObjectStateEnum.adStateOpen) <> 0 Then rsDados.Close()
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub TreeView_DoubleClick(sender As Object, e As System.EventArgs) Handles TreeView.DoubleClick

        ' Only nodes whose text starts with the 16-character prefix "Arquivo Gerado: " are treated
        ' as file links. The node is fetched from the root collection by the selected node's
        ' index.
        If Mid(Me.TreeView.Nodes(Me.TreeView.SelectedNode.Index).Text, 1, 16) = "Arquivo Gerado: " Then
            ' Splitting on the prefix leaves an empty X(0) and the path after the prefix in X(1).
            Dim X() As String = Split(Me.TreeView.Nodes(Me.TreeView.SelectedNode.Index).Text, "Arquivo Gerado: ")
            Dim Nm_Arquivo As String = X(1)
            Dim myProcess As Process
            ' Process.Start opens the path with whatever program the shell associates with the
            ' file type.
            myProcess = Process.Start(Nm_Arquivo)
        End If

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Simulates the keystroke described for Cd_Sair through SendKeys, where "+" is the
            ' Shift modifier.
            SendKeys.Send("+" & Busca_Descricao_Tecla(Cd_Sair) & "+")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, Me.txt_DtInicial, "Informe a Data Inicial", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, Me.txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each typed character is replaced by the character Numeros returns for its code, so
        ' Numeros decides which keys reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' An empty date is flagged on the ErrorProvider but not cancelled, so focus may still
            ' leave the field.
            If txt_DtInicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "A primeira data do intervalo é obrigatória !")
            Else
                If Trim(txt_DtInicial.Text) <> "" Then
                    ' A date Format_Data rejects cancels validation, keeping focus in the field
                    ' until it is corrected.
                    If Format_Data(txt_DtInicial, Me.txt_DtInicial.Text) = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' If the final date is not yet valid, it takes the initial date, turning the
                    ' range into a single day.
                    If IsDate(txt_DtFinal.Text) = False Then
                        txt_DtFinal.Text = txt_DtInicial.Text
                    End If
                Else
                    ' Reached only for whitespace-only text, which clears the final date.
                    txt_DtFinal.Text = ""
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, Me.txt_DtFinal, "Informe a Data Final", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, Me.txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Mirrors the initial-date validation, with the copy going the other way.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Me.txt_DtFinal.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A última data do intervalo é obrigatória !")
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' An invalid initial date is replaced by the final date, again giving a
                    ' one-day range.
                    If IsDate(txt_DtInicial.Text) = False Then
                        txt_DtInicial.Text = txt_DtFinal.Text
                    End If
                Else
                    ' Whitespace-only text in the final date clears the field itself.
                    txt_DtFinal.Text = ""
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.GotFocus
        Try
            ' Company code uses 1 as the last ComFocus argument, where the date fields pass 0.
            Call ComFocus(Me, Me.txt_Empresa, "Informe o Código da Empresa", 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.LostFocus
        Try
            Call SemFocus(Me, Me.txt_Empresa, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Same Numeros filter as the date fields, applied to the company code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
