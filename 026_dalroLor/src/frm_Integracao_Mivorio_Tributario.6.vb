' Three routines that each ask for confirmation, validate the period, company and branch fields,
' and then open a client-side ADODB recordset on CnBanco. Each one walks every row and passes its
' key to a new Mivorio_Tributario object, showing progress in the form title, txt_Processados and
' ProgressBar. Purchase entries are filtered by branch, main company and entry date, and each one
' goes to LctoFisEnt_Compras. Client and supplier codes are read from their whole tables and go to
' Pessoa_Conta_Ctb. Nr_Registro and Nr_Registro_Atual hold the total and current row for the
' progress text.
Imports ADODB
Imports jalneMex.dalroLor
Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends each purchase entry of the chosen branch, main company and date range to
    ''' LctoFisEnt_Compras, in entry date order.
    ''' </summary>
    Private Sub Gerar_Arquivo_Entradas_Compras()
        Dim Rst As ADODB.Recordset = Nothing
        Try
            ' Answering No leaves before any field is validated or any query runs.
            If MsgBox("Confirma Geração do Arquivo de Entradas de Compras?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Each failed check only marks its field, so every invalid field is flagged before the
            ' single check below.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Preencha uma Data Válida !")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Preencha uma Data Válida !")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Preencha o Código da Empresa !")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Preencha o Código da Filial da Empresa !")
            End If

            ' Verifica_ErrorProvider decides whether any field is still flagged. If one is, focus
            ' moves to a flagged field and nothing is queried.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Necessário informar dado(s) incorretamente(s).", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The filter is built from the raw text box values, which have already passed
            ' IsNumeric and IsDate. This keeps CDate below from failing on the date fields.
            Dim WHC As String = "WHERE "
            WHC = WHC & "FILIAL = " & txt_Filial.Text & " AND EMPRESA_PRINCIPAL = " & txt_Empresa.Text & ""
            ' Both bounds use >= and <=, so entries on the start date and the end date are both
            ' included.
            WHC = WHC & " AND DATA_ENTRADA >= " & Format(CDate(txt_DtInicial.Text), "@") & " AND DATA_ENTRADA <= " & Format(CDate(txt_DtFinal.Text), "@") & ""

            Rst = New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount hold the real row count, which the empty
                ' check and the progress bar need.
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim sSql As String
                sSql = "SELECT * FROM X04_COMPRASC " & WHC & " ORDER BY DATA_ENTRADA"
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                sSql = ""
                ' With no rows, the loop and the progress bar are skipped and only a warning is
                ' shown.
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    Me.ProgressBar.Visible = True
                    Me.ProgressBar.Value = 0
                    ' Maximum equals the row count and Value grows by one per row, so the bar
                    ' reaches Maximum exactly on the last row.
                    Me.ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Dim objMivorio_Tributario As New Mivorio_Tributario
                    .MoveFirst()
                    Do While Not .EOF
                        ' Percentage uses the row being processed, so the first row already shows
                        ' progress. For example, row 3 of 8 gives (3/8)*100 = 37.50%.
                        Me.Text = "Integração Mivorio Tributario " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.00") & "%"
                        Me.txt_Processados.Text = "Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - N° Seq.Entrada: " & .Fields("SEQ_ENTRADA").Value
                        Application.DoEvents()
                        ' One Mivorio_Tributario instance is reused for every entry. The two False
                        ' arguments are passed unchanged on each call.
                        objMivorio_Tributario.LctoFisEnt_Compras(.Fields("SEQ_ENTRADA").Value, False, False)
                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        ' DoEvents after each row lets the form repaint the title, text box and
                        ' bar during a long loop.
                        Application.DoEvents()
                        .MoveNext()
                    Loop
                    MsgBox("Processamento Finalizado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Não existem registros a serem processados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                ' On the normal path the recordset is closed and set to Nothing here, so the Catch
                ' block only closes it when the failure happened earlier.
                .Close()
                Rst = Nothing
            End With

        Catch ex As Exception
            ' Checking State first avoids calling Close on a recordset that was created but never
            ' opened.
            If Rst IsNot Nothing AndAlso Rst.State <> ObjectStateEnum.adStateClosed Then Rst.Close()
            ' The method name is added to the message, so Trata_Erros can tell which of the three
            ' routines failed.
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends every code in X04_CLIENTE, in code order, to Pessoa_Conta_Ctb, with True as the second
    ''' argument.
    ''' </summary>
    Private Sub Gerar_Arquivo_Pessoa_Conta_Ctb_Cliente()
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If MsgBox("Confirma Geração do Arquivo de Clientes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Preencha uma Data Válida !")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Preencha uma Data Válida !")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Preencha o Código da Empresa !")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Preencha o Código da Filial da Empresa !")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Necessário informar dado(s) incorretamente(s).", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' WHC holds a table name here, not a WHERE clause, so every client row is read. The
            ' date, company and branch fields are still validated above.
            Dim WHC As String = "X04_CLIENTE"

            Rst = New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim sSql As String
                sSql = "SELECT CODIGO FROM " & WHC & " ORDER BY CODIGO"
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                sSql = ""
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    Me.ProgressBar.Visible = True
                    Me.ProgressBar.Value = 0
                    Me.ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Dim objMivorio_Tributario As New Mivorio_Tributario
                    .MoveFirst()
                    Do While Not .EOF
                        Me.Text = "Integração Mivorio Tributario " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.00") & "%"
                        Me.txt_Processados.Text = "Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - Cód. Cliente: " & .Fields("CODIGO").Value
                        Application.DoEvents()
                        ' True in the second argument is the only value that differs from the
                        ' supplier routine, which passes False for the same position.
                        objMivorio_Tributario.Pessoa_Conta_Ctb(.Fields("CODIGO").Value, True, False)
                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        Application.DoEvents()
                        .MoveNext()
                    Loop
                    ' The completion message appears only after every row has been passed on. An
                    ' exception on any row ends the loop early through the Catch block.
                    MsgBox("Processamento Finalizado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Não existem registros a serem processados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                .Close()
                Rst = Nothing
            End With

        Catch ex As Exception
            If Rst IsNot Nothing AndAlso Rst.State <> ObjectStateEnum.adStateClosed Then Rst.Close()
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the client routine, but reading X04_FORNECEDOR and passing False as the second
    ''' argument to Pessoa_Conta_Ctb.
    ''' </summary>
    Private Sub Gerar_Arquivo_Pessoa_Conta_Ctb_Fornecedor()
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If MsgBox("Confirma Geração do Arquivo de Clientes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Preencha uma Data Válida !")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Preencha uma Data Válida !")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Preencha o Código da Empresa !")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Preencha o Código da Filial da Empresa !")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Necessário informar dado(s) incorretamente(s).", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A table name with no filter, so all supplier codes are processed in ascending code
            ' order.
            Dim WHC As String = "X04_FORNECEDOR"

            Rst = New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim sSql As String
                sSql = "SELECT CODIGO FROM " & WHC & " ORDER BY CODIGO"
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                sSql = ""
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    Me.ProgressBar.Visible = True
                    Me.ProgressBar.Value = 0
                    Me.ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Dim objMivorio_Tributario As New Mivorio_Tributario
                    .MoveFirst()
                    Do While Not .EOF
                        Me.Text = "Integração Mivorio Tributario " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.00") & "%"
                        Me.txt_Processados.Text = "Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - Cód. Fornecedor: " & .Fields("CODIGO").Value
                        Application.DoEvents()
                        ' False in the second argument is what separates this supplier pass from
                        ' the client pass, since both call Pessoa_Conta_Ctb.
                        objMivorio_Tributario.Pessoa_Conta_Ctb(.Fields("CODIGO").Value, False, False)
                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        Application.DoEvents()
                        .MoveNext()
                    Loop
                    MsgBox("Processamento Finalizado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Não existem registros a serem processados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                .Close()
                ' Setting Rst to Nothing after Close means the Catch block skips the close step
                ' when an error comes later in this routine.
                Rst = Nothing
            End With

        Catch ex As Exception
            ' The recordset is closed only if it is still open. The error then goes to Trata_Erros
            ' tagged with this method's name.
            If Rst IsNot Nothing AndAlso Rst.State <> ObjectStateEnum.adStateClosed Then Rst.Close()
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
