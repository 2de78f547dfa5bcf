' Looks up and validates a company code and a branch code on this form against the database, then
' exports the output sales documents for the chosen range. All queries go through ADODB Commands
' on the shared connection CnBanco, and Adiciona_Parametro binds each value to a positional
' placeholder. Every validation failure is recorded on frm_Principal.ErrorProvider.
' Gerar_Arquivo_Saidas_Vendas re-checks the fields and relies on Verifica_ErrorProvider to block
' the export while any mark remains. It then reads distinct document hashes and hands each one to
' Mivorio_Tributario.LctoFisSai_Faturamento, updating the progress bar and the Nr_Registro
' counters as it goes.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    '
    '------------------------------------------------------
    '
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same company search as clicking the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            ' The error text is passed on with the current method's name appended, so the report
            ' shows which handler failed.
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '
    Private Sub Adiciona_Parametro(ByVal Cmd As Command, ByVal Valor As String)
        ' Parameters are unnamed, so the order of Append calls must match the order of the ? marks
        ' in the SQL. The declared size is the text length but never below 1. For example, "12"
        ' gets size 2 and "" gets size 1, so an empty value still has a positive length.
        Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(Len(Valor), 1), Valor))
    End Sub
    '
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Empresa.Validating

        Dim SQL As String
        Dim Rst As Recordset
        Dim Cmd As Command

        Try

            ' When the text equals txt_DescCampo, validation returns at once and leaves the label
            ' and the error mark unchanged.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) Then
                Rst = New Recordset
                With Rst
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' zero-row test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "Select NM_RAZAO_SOCIAL From Empresas Where CD_EMPRESA = ?"
                    Cmd = New Command
                    Cmd.ActiveConnection = CnBanco
                    Cmd.CommandText = SQL
                    Adiciona_Parametro(Cmd, txt_Empresa.Text)
                    .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    SQL = ""

                    ' With no matching company, the field is marked, e.Cancel keeps focus in the
                    ' field, and the jump to Saida_ still closes the recordset.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa Inválida!")
                        e.Cancel = True
                        GoTo Saida_
                    End If

                    ' A match shows the company name, and an empty message clears any earlier
                    ' error mark on the field.
                    lbl_Empresa.Text = .Fields("NM_RAZAO_SOCIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "")
Saida_:
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text never reaches the database. The label is cleared and the field
                ' is marked invalid, but focus is allowed to leave.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa Inválida!")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    '
    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the company search
            ' with the key "EMPRESA".
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "EMPRESA")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '      
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "", 1)
    End Sub
    '
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub
    '
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character's code goes through Numeros, and the returned code replaces the
        ' keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    '
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Filial.Validating
        Dim SQL As String
        Dim Rst As Recordset
        Dim Cmd As Command
        Try

            ' An empty branch field is marked invalid and the handler returns without setting
            ' e.Cancel.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial Inválida!")
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                Rst = New Recordset
                With Rst
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only the branch code is bound as a parameter. The company comes from
                    ' Codigo_Empresa and is joined into the SQL text, so the command has exactly
                    ' one placeholder.
                    SQL = "Select NM_ABREVIATURA From FILIAIS Where CD_FILIAL = ? AND CD_EMPRESA = " & CStr(Codigo_Empresa)
                    Cmd = New Command
                    Cmd.ActiveConnection = CnBanco
                    Cmd.CommandText = SQL
                    Adiciona_Parametro(Cmd, txt_Filial.Text)
                    .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    SQL = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial Inválida!")
                        e.Cancel = True
                        GoTo Saida_
                    End If
                    ' On a match the label shows the branch abbreviation and the error mark is
                    ' cleared.
                    lbl_Filial.Text = .Fields("NM_ABREVIATURA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "")

Saida_:
                    .Close()
                    Rst = Nothing
                End With

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial Inválida!")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "FILIAL")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '
    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ComFocus(Me, txt_NrDocumento_Inicial, "", 0)
    End Sub
    '
    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Document number keystrokes are filtered through NumerosP instead of Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    '
    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub
    '
    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ComFocus(Me, txt_NrDocumento_Final, "", 0)
    End Sub
    '
    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    '
    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    ''' <summary>
    ''' Runs the export in a fixed order: ask for confirmation, validate the fields, build the
    ''' filtered query, then process each distinct hash while reporting progress.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Vendas()
        Dim SQL_Arquivo_Base As String
        Dim SQL As String
        Dim Rst As Recordset
        Dim Cmd As Command
        Dim Obj_Mivorio_Tributario As Mivorio_Tributario

        Try

            If MsgBox("Confirma a Exportação dos Documentos de " & vbNewLine & "Saída para a Base do IBPT ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Each check only marks its own field and does not stop. This lets every invalid field
            ' be marked before the single decision below.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Inválida!")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Inválida!")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa Inválida!")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial Inválida!")
            End If

            ' The export halts if any field on the form still carries an error mark, including
            ' marks left by the Validating handlers. Focus then moves to the first marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Dados Inválidos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The inner join keeps only documents that have item rows, matching on company,
            ' branch, customer/supplier, document number, CFOP and series.
            SQL_Arquivo_Base = "SELECT SAIDAS_VENDAS.NR_HASH_IBPT FROM SAIDAS_VENDAS INNER JOIN ITENS_SAIDAS_VENDAS ON SAIDAS_VENDAS.CD_EMPRESA = ITENS_SAIDAS_VENDAS.CD_EMPRESA AND SAIDAS_VENDAS.CD_FILIAL = ITENS_SAIDAS_VENDAS.CD_FILIAL AND SAIDAS_VENDAS.CD_CLIENTE_FORNECEDOR = ITENS_SAIDAS_VENDAS.CD_CLIENTE_FORNECEDOR AND SAIDAS_VENDAS.NR_DOCUMENTO = ITENS_SAIDAS_VENDAS.NR_DOCUMENTO AND SAIDAS_VENDAS.CD_CFOP = ITENS_SAIDAS_VENDAS.CD_CFOP AND SAIDAS_VENDAS.CD_SERIE_NF = ITENS_SAIDAS_VENDAS.CD_SERIE_NF"

            SQL_Arquivo_Base = SQL_Arquivo_Base & " WHERE SAIDAS_VENDAS.CD_FILIAL = ? AND SAIDAS_VENDAS.CD_EMPRESA = ?"
            SQL_Arquivo_Base = SQL_Arquivo_Base & " And SAIDAS_VENDAS.DT_EMISSAO_NF Between ? And ?"

            ' The series filter is optional. The same IsNumeric test must guard the matching
            ' parameter further down, or the count of placeholders and parameters would differ.
            If IsNumeric(txt_SerieNF.Text) Then SQL_Arquivo_Base = SQL_Arquivo_Base & " AND SAIDAS_VENDAS.CD_SERIE_NF = ?"

            Rst = New Recordset
            With Rst
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The outer query takes DISTINCT hashes from SAIDAS_VENDAS_IBPT that appear in the
                ' base query. A document with many item rows is therefore processed only once.
                SQL = "SELECT DISTINCT NR_HASH_IBPT FROM SAIDAS_VENDAS_IBPT WHERE NR_HASH_IBPT IN (" & SQL_Arquivo_Base & ")"
                Cmd = New Command
                Cmd.ActiveConnection = CnBanco
                Cmd.CommandText = SQL
                ' The parameters follow the placeholder order: branch, company, start date, end
                ' date, then the optional series.
                Adiciona_Parametro(Cmd, txt_Filial.Text)
                Adiciona_Parametro(Cmd, txt_Empresa.Text)
                ' The escaped slash forces a literal "/" whatever the culture's date separator is.
                ' The fifth of March, for example, is sent as "03/05/" followed by the year.
                Adiciona_Parametro(Cmd, Format(CDate(txt_DtInicial.Text), "MM\/dd\/yyyy"))
                Adiciona_Parametro(Cmd, Format(CDate(txt_DtFinal.Text), "MM\/dd\/yyyy"))
                If IsNumeric(txt_SerieNF.Text) Then Adiciona_Parametro(Cmd, txt_SerieNF.Text)
                .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQL = ""

                If .RecordCount > 0 Then

                    ' Nr_Registro holds the total and Nr_Registro_Atual counts from 1. Both are
                    ' shared with the rest of the form.
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1

                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ' Maximum equals the row count, so the bar reaches the end after exactly one
                    ' increment per row.
                    ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Obj_Mivorio_Tributario = New Mivorio_Tributario

                    .MoveFirst()

                    While Not .EOF

                        ' The percentage is computed before the current row is processed. For row
                        ' 3 of 8 it is 37.5, shown as "037.50 %", and the last row shows "100.00
                        ' %".
                        Me.Text = "Processando... " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "000.00") & " %"

                        txt_Processados.Text = "Registro nº " & Nr_Registro_Atual & " de " & Nr_Registro & " - " & .Fields("NR_HASH_IBPT").Value

                        ' DoEvents repaints the caption and status text before the possibly long
                        ' per-record call.
                        Application.DoEvents()

                        ' Each hash is passed with False as the second argument. Any exception
                        ' here ends the loop and goes to the error handler.
                        Obj_Mivorio_Tributario.LctoFisSai_Faturamento(.Fields("NR_HASH_IBPT").Value, False)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        Application.DoEvents()
                        'Incrementa o Ponteiro do Recordset
                        .MoveNext()

                    End While

                    MsgBox("Importação Concluída com Sucesso !", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    ' A filter that matches no hash only shows a warning, and nothing is
                    ' processed.
                    MsgBox("NÃO Existem Registros com estes Parâmetros !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

                .Close()
                Rst = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' Finally closes the recordset only if an exception left it open. On the normal path
            ' it is already closed and set to Nothing, so this test is skipped.
            If Rst IsNot Nothing AndAlso Rst.State = ObjectStateEnum.adStateOpen Then Rst.Close()
        End Try
    End Sub

End Class
