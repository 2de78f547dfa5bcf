' Three form routines export accounting data one record at a time through the Mivorio_Tributario
' class: purchase entries, clients and suppliers. Each one asks for confirmation and validates the
' date, company and branch fields with the ErrorProvider helpers. It then opens a read-only ADO
' recordset on CnBanco that lists the keys to send and walks it, passing each key to a
' Mivorio_Tributario method. While it walks, it updates the caption, txt_Processados and
' ProgressBar, with Loading_Inicia and Loading_Fim around the loop. Nr_Registro and
' Nr_Registro_Atual are counters that each routine resets, and errors go to Trata_Erros with the
' method name added.
Imports System.Xml.Schema
Imports System.Xml.XPath

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Exports purchase entries: it selects the COD_LAN values of lanc_fis_cpv rows for the chosen
    ''' company and branch whose DENT_FIS lies in the date range, optionally limited to a range of
    ''' document numbers, and sends each one through LctoFisEnt_Compras.
    ''' </summary>
    Private Sub Gerar_Arquivo_Entradas_Compras()
        Try

            ' Answering No leaves before any field is checked, so no ErrorProvider mark is set.
            If MsgBox("Deseja Gerar os Dados de Entradas de Compras ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' A failed check only flags its field. All four checks run before the single
            ' Verifica_ErrorProvider test, so the user sees every bad field at once and not just
            ' the first.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtInicial, "Favor Informar uma Data Válida.")
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtFinal, "Favor Informar uma Data Válida.")
            End If

            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Empresa, "Informe o Número da Empresa a ser Exportada.")
            End If
            If IsNumeric(txt_Filial.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Filial, "Informe o Número da Filial a ser Exportada.")
            End If

            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox("Existem Campos que Precisam ser Preenchidos, Verifique !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Focus moves to a flagged control before the routine leaves, so the user lands on
                ' something to correct.
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            ' Company and branch text reach the query only after the IsNumeric checks above have
            ' passed.
            Dim Sql As String = "where cli_for.codi_emp = " & txt_Empresa.Text & " AND cli_for.codi_fil = " & txt_Filial.Text
            ' CDate parses the typed dates with the current culture, and Format rewrites them as
            ' month/day/year for the SQL literal. Both bounds are inclusive.
            Sql = Sql & " AND lfc.DENT_FIS >= '" & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & "' and lfc.DENT_FIS <= '" & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & "'"

            ' The number filter is added only when both bounds are numeric. If either one is blank
            ' or not numeric, every document number in the date range is taken.
            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                Sql = Sql & " and lfc.NDOC_FIS >= " & txt_NrDocumento_Inicial.Text & " and lfc.NDOC_FIS <=" & txt_NrDocumento_Final.Text
            End If

            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' counters and the progress bar below depend on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Only the key COD_LAN is read. Ordering by it makes records go out, and progress
                ' show, in ascending COD_LAN order.
                Dim Consulta As String = "Select lfc.COD_LAN from lanc_fis_cpv lfc inner join CLI_FOR cli_for on (lfc.COD_CLI = cli_for.COD_CLI)" & Sql & " order by lfc.COD_LAN"

                .Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                ' Open sits outside this Try, so a failing query goes straight to the outer Catch
                ' and never reaches this Finally.
                Try
                Dim Inf_Adicional As String = String.Empty
                If .RecordCount > 0 Then

                    Nr_Registro = .RecordCount
                    ' The counter starts at 1 because the caption is written before each record is
                    ' processed, so it shows the record about to be sent.
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0

                    ' Maximum equals the row count and Value gains 1 per record, so the bar is
                    ' full exactly after the last record.
                    ProgressBar.Maximum = .RecordCount
                    System.Windows.Forms.Application.DoEvents()
                    Dim QTributario As New Mivorio_Tributario
                    .MoveFirst()
                    Call Loading_Inicia()
                    Do While Not .EOF()
                        ' Example: with 8 records, the third pass shows 3/8*100 = 37.5 as "37.5".
                        ' With 3 records, the first pass gives 33.333…, which "##0.##" shows as
                        ' "33.33".
                        Me.Text = "Progresso: " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "##0.##") & "% Concluído ("
                        txt_Processados.Text = "Registro Nº: " & Nr_Registro_Atual & " de " & Nr_Registro & "   Lançamento Nº: " & .Fields("COD_LAN").Value
                        ' DoEvents lets the caption and counter repaint before the call, which may
                        ' take a while. It also processes any other queued input during the run.
                        System.Windows.Forms.Application.DoEvents()
                        ' Records are sent one per call. If a call throws, the loop stops and
                        ' control goes to the Catch. Records already sent stay sent, and
                        ' Trata_Erros ends the loading.
                        Call QTributario.LctoFisEnt_Compras(.Fields("COD_LAN").Value, False, True)
                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        System.Windows.Forms.Application.DoEvents()
                        .MoveNext()
                    Loop
                    ' Reached only when every record went through without an exception.
                    Call Loading_Fim()
                    MsgBox("Arquivo Gerado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    ' An empty result still counts as a normal exit; the Finally below closes the
                    ' recordset.
                    MsgBox("Não Existe Informações para Integração.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                Finally
                ' Runs both on normal exit and when a call in the loop throws, closing the
                ' recordset before the outer Catch handles the error.
                .Close()
                End Try
                Rst = Nothing
            End With
        Catch ex As Exception
            ' The current method's name, taken by reflection, is added so the log shows which
            ' export failed.
            Call Trata_Erros(ex.Message & " - Módulo: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Client export: the query has no filter, so every distinct client code with rows in
    ''' NOM_FIS_CLI is sent. The date, company and branch fields must still pass the checks below
    ''' but do not narrow the query.
    ''' </summary>
    Private Sub Gerar_Arquivo_Pessoa_Conta_Ctb_Cliente()
        Try
            If MsgBox("Deseja Gerar os Dados de Clientes ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtInicial, "Favor Informar uma Data Válida.")
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtFinal, "Favor Informar uma Data Válida.")
            End If

            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Empresa, "Informe o Número da Empresa a ser Exportada.")
            End If
            If IsNumeric(txt_Filial.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Filial, "Informe o Número da Filial a ser Exportada.")
            End If

            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox("Existem Campos que Precisam ser Preenchidos, Verifique !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            ' A condition that is always true, so the query returns every row of the join.
            Dim Sql As String = " where 1 = 1"

            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The inner join lists only cli_for codes with at least one NOM_FIS_CLI row.
                ' DISTINCT sends a code once even when it has many such rows.
                Dim Consulta As String = "select distinct Cli.cod_cli from NOM_FIS_CLI NFC inner join cli_for cli on (cli.cod_cli = nfc.cod_cli)" & Sql & " order by cli.cod_cli"

                .Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                Dim Inf_Adicional As String = String.Empty
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    System.Windows.Forms.Application.DoEvents()
                    Dim QTributario As New Mivorio_Tributario
                    .MoveFirst()
                    Call Loading_Inicia()
                    Do While Not .EOF()
                        Me.Text = "Progresso: " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "##0.##") & "% Concluído ("
                        txt_Processados.Text = "Registro Nº: " & Nr_Registro_Atual & " de " & Nr_Registro & "   Cod. Cliente: " & .Fields("COD_CLI").Value
                        System.Windows.Forms.Application.DoEvents()

                        ' The True second argument is the only call difference from the supplier
                        ' routine, which passes False with the same other arguments.
                        Call QTributario.Pessoa_Conta_Ctb(.Fields("COD_CLI").Value, True, False, True)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        System.Windows.Forms.Application.DoEvents()
                        .MoveNext()
                    Loop
                    Call Loading_Fim()
                    MsgBox("Arquivo Gerado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Não Existe Informações para Integração.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                Finally
                .Close()
                End Try
                ' The reference is dropped after the Finally has already closed the recordset.
                Rst = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & " - Módulo: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Supplier export: it runs the same query as the client export over cli_for codes found in
    ''' NOM_FIS_CLI. It differs only in its messages and in passing False as the second argument of
    ''' Pessoa_Conta_Ctb.
    ''' </summary>
    Private Sub Gerar_Arquivo_Pessoa_Conta_Ctb_Fornecedor()
        Try
            If MsgBox("Deseja Gerar os Dados de Fornecedores ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtInicial, "Favor Informar uma Data Válida.")
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtFinal, "Favor Informar uma Data Válida.")
            End If

            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Empresa, "Informe o Número da Empresa a ser Exportada.")
            End If
            If IsNumeric(txt_Filial.Text) = False Then
                Call Provider_Erro(ErrorProvider, txt_Filial, "Informe o Número da Filial a ser Exportada.")
            End If


            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox("Existem Campos que Precisam ser Preenchidos, Verifique !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            Dim Sql As String = ""

            ' Same always-true filter as the client export, so the two routines read identical key
            ' lists.
            Sql = " WHERE 1 = 1"

            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' This query matches the client one exactly, so clients and suppliers are told
                ' apart only by the argument passed to Pessoa_Conta_Ctb.
                Dim Consulta As String = "select distinct Cli.cod_cli from NOM_FIS_CLI NFC inner join cli_for cli on (cli.cod_cli = nfc.cod_cli)" & Sql & " order by cli.cod_cli"

                .Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                Dim Inf_Adicional As String = String.Empty
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    System.Windows.Forms.Application.DoEvents()
                    Dim QTributario As New Mivorio_Tributario
                    .MoveFirst()
                    Call Loading_Inicia()
                    Do While Not .EOF()
                        Me.Text = "Progresso: " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "##0.##") & "% Concluído ("
                        txt_Processados.Text = "Registro Nº: " & Nr_Registro_Atual & " de " & Nr_Registro & "   Cod. Fornecedor: " & .Fields("COD_CLI").Value
                        System.Windows.Forms.Application.DoEvents()

                        ' False in the second position, where the client export passes True; the
                        ' key still comes from the COD_CLI column.
                        Call QTributario.Pessoa_Conta_Ctb(.Fields("COD_CLI").Value, False, False, True)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        System.Windows.Forms.Application.DoEvents()
                        .MoveNext()
                    Loop
                    ' Skipped when a call throws, since the exception jumps past it to the Finally
                    ' and then the outer Catch.
                    Call Loading_Fim()
                    MsgBox("Arquivo Gerado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Não Existe Informações para Integração.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                Finally
                .Close()
                End Try
                Rst = Nothing
            End With
        Catch ex As Exception
            ' Same error path as the other exports, naming this method in the message.
            Call Trata_Erros(ex.Message & " - Módulo: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
