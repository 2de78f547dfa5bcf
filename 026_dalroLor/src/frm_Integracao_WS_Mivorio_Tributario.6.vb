' Generates export data for three routines by fetching a set of pending rows and handing each one,
' in order, to a single Mivorio_Tributario instance. Each method asks the user to confirm, then
' checks the date range, company and branch boxes through the shared frm_Principal.ErrorProvider,
' and stops if any field is flagged. The client and supplier routines read their rows from a
' stored procedure named after the routine. The inventory routine first rebuilds this user's rows
' in ImportacaoTemp and reads them back. Progress goes through the form-level counters Nr_Registro
' and Nr_Registro_Atual, the progress bar, the window title and txt_Processados.
Imports ADODB
Imports System.Reflection
Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

#Region "Procedimentos - Internos"

    ''' <summary>
    ''' Processes each ID returned by Sp_Gera_Arquivo_Pessoa_Conta_Ctb_Cliente. It differs from the
    ''' supplier routine only in the routine name and in passing True as the second argument to
    ''' Pessoa_Conta_Ctb.
    ''' </summary>
    Private Sub Gerar_Arquivo_Pessoa_Conta_Ctb_Cliente()
        ' Declared outside the Try so the Catch block can still reach the recordset and close it
        ' when a failure happens after Open.
        Dim _RecordSet As ADODB.Recordset = Nothing
        Try
            Dim _MsgBox As MsgBoxResult
            Dim _Select As String
            Dim _Table As String
            Dim _Rotina As String
            Dim Arquivo As Mivorio_Tributario

            ' Answering No ends the routine before any validation or database work.
            If MsgBox("Confirma a criação do arquivo ?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Each check only marks its control and does not exit, so every invalid field is
            ' flagged together before the single check below.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe Data Inicial.")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe Data Final.")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe o Código da Empresa.")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe o Código da Filial.")

            ' When Verifica_ErrorProvider returns True, focus moves to a flagged control and
            ' nothing is read from the database.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                _MsgBox = MsgBox("Existem campos que precisam ser verificados. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            _Rotina = "Pessoa_Conta_Ctb_Cliente"

            ' With a client-side cursor, ADO returns the real row count in RecordCount, which
            ' sizes the progress bar. A server-side cursor can report -1. ADO also turns a client
            ' cursor into a static one, whatever cursor type is passed to Open.
            _RecordSet = New ADODB.Recordset
            With _RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The command is built from _Rotina, so it becomes "Exec
            ' Sp_Gera_Arquivo_Pessoa_Conta_Ctb_Cliente", with no arguments.
            _Select = "Exec Sp_Gera_Arquivo_" + _Rotina + ""
            _RecordSet.Open(_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            _Select = String.Empty

            ' With zero rows, only the "nothing pending" message is shown, and the recordset is
            ' still closed below.
            If _RecordSet.RecordCount > 0 Then
                Nr_Registro = _RecordSet.RecordCount
                ' The counter starts at 1, so the title shows the share including the current row.
                ' With 4 rows, the first shows 25.00 % and the last shows 100.00 %.
                Nr_Registro_Atual = 1
                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = _RecordSet.RecordCount
                ' The loop runs on the UI thread, so DoEvents is what lets the bar and labels
                ' repaint. It also lets other UI events run mid-loop.
                Application.DoEvents()

                ' One instance serves every row of the loop.
                Arquivo = New Mivorio_Tributario

                _RecordSet.MoveFirst()

                Do While Not _RecordSet.EOF
                    Me.Text = "nMivorio - " + Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.00") + " %"
                    txt_Processados.Text = "Processando registro " & Nr_Registro_Atual & " de " & Nr_Registro & ". Código: " & _RecordSet.Fields("ID").Value
                    Application.DoEvents()

                    ' A Null or non-integer ID makes CInt throw. Control then jumps to the Catch
                    ' block, so the remaining rows are skipped while the earlier rows have already
                    ' been handed over.
                    Call Arquivo.Pessoa_Conta_Ctb(CInt(_RecordSet.Fields("ID").Value), True, False)

                    ' Maximum equals RecordCount, so Value reaches Maximum exactly on the last
                    ' row.
                    ProgressBar.Value += 1
                    Nr_Registro_Atual += 1
                    Application.DoEvents()
                    _RecordSet.MoveNext()
                Loop

                _MsgBox = MsgBox("Processamento concluído.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Nenhum registro pendente para processamento. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' On the normal path the recordset is still open here. The Catch block closes it only
            ' when its state is not closed, so a failure before Open does not call Close on a
            ' closed recordset.
            _RecordSet.Close()
            _RecordSet = Nothing
        Catch Ex As Exception
            If _RecordSet IsNot Nothing AndAlso _RecordSet.State <> CInt(ObjectStateEnum.adStateClosed) Then _RecordSet.Close()
            Call Trata_Erros(Ex.Message + " - " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the client routine, but over Sp_Gera_Arquivo_Pessoa_Conta_Ctb_Fornecedor, with
    ''' False as the second argument to Pessoa_Conta_Ctb.
    ''' </summary>
    Private Sub Gerar_Arquivo_Pessoa_Conta_Ctb_Fornecedor()
        Dim _RecordSet As ADODB.Recordset = Nothing
        Try
            Dim _MsgBox As MsgBoxResult
            Dim _Select As String
            Dim _Table As String
            Dim _Rotina As String
            Dim Arquivo As Mivorio_Tributario

            If MsgBox("Confirma a criação do arquivo ?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe Data Inicial.")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe Data Final.")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe o Código da Empresa.")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe o Código da Filial.")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                _MsgBox = MsgBox("Existem campos que precisam ser verificados. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            _Rotina = "Pessoa_Conta_Ctb_Fornecedor"

            _RecordSet = New ADODB.Recordset
            With _RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            _Select = "Exec Sp_Gera_Arquivo_" + _Rotina + ""
            _RecordSet.Open(_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            _Select = String.Empty

            If _RecordSet.RecordCount > 0 Then
                Nr_Registro = _RecordSet.RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = _RecordSet.RecordCount
                Application.DoEvents()

                Arquivo = New Mivorio_Tributario

                _RecordSet.MoveFirst()

                Do While Not _RecordSet.EOF
                    Me.Text = "nMivorio - " + Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.00") + " %"
                    txt_Processados.Text = "Processando registro " & Nr_Registro_Atual & " de " & Nr_Registro & ". Código: " & _RecordSet.Fields("ID").Value
                    Application.DoEvents()

                    ' The second argument, False, is the only difference from the client loop's
                    ' call.
                    Call Arquivo.Pessoa_Conta_Ctb(CInt(_RecordSet.Fields("ID").Value), False, False)

                    ProgressBar.Value += 1
                    Nr_Registro_Atual += 1
                    Application.DoEvents()
                    _RecordSet.MoveNext()
                Loop

                MsgBox("Processamento concluído.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                _MsgBox = MsgBox("Nenhum registro pendente para processamento. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            _RecordSet.Close()
            _RecordSet = Nothing
        Catch Ex As Exception
            If _RecordSet IsNot Nothing AndAlso _RecordSet.State <> CInt(ObjectStateEnum.adStateClosed) Then _RecordSet.Close()
            Call Trata_Erros(Ex.Message + " - " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other two routines, this one uses the entered dates, company and branch to build
    ''' its own row set in ImportacaoTemp before looping.
    ''' </summary>
    Private Sub Gerar_Arquivo_Inventario()
        Dim _RecordSet As ADODB.Recordset = Nothing
        Try
            Dim _MsgBox As MsgBoxResult
            Dim _Select As String
            Dim _Table As String
            Dim _Rotina As String
            Dim _Contabilista As String
            Dim Arquivo As Mivorio_Tributario

            If MsgBox("Confirma a criação do arquivo ?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe Data Inicial.")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe Data Final.")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe o Código da Empresa.")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe o Código da Filial.")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem campos que precisam ser verificados. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The message and DoEvents run before the blocking Execute calls so the user sees the
            ' status while the temp rows are rebuilt.
            frm_Principal.st_Status.Text = "Aguarde! Preparando Ambiente..."
            Application.DoEvents()

            ' Removing this user's earlier rows makes the insert below replace the previous run
            ' rather than add to it. Rows of other users, keyed by Codigo_Usuario, stay untouched.
            CnBanco.Execute("Delete from ImportacaoTemp where Codigo_Usuario = " + CStr(Codigo_Usuario) + "")
            ' Adds one row per distinct Finalidade, NotaFiscalID and IDInventario. IDInventario is
            ' read as a dd/mm/yyyy date (style 103) and must fall inclusively between the two
            ' entered dates, which are sent as yyyy-MM-dd. UF must match the branch box and
            ' NotaFiscalID the company box, with single quotes doubled. Every row gets 'N' in
            ' EFD_Bloco_H_Gera_Arquivo.
            CnBanco.Execute("Insert into ImportacaoTemp(Codigo_Usuario, ID, Data_Inventario, NF_Escrita_Fiscal, Situacao_Item, EFD_Bloco_H_Gera_Arquivo) select " + CStr(Codigo_Usuario) + ", IDInventario, Max(IDInventario)DtInventario, NotaFiscalID, Finalidade, 'N' from Inventario where Convert (Date, IDInventario, 103) <=  '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "' and Convert (Date, IDInventario, 103) >= '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "' and UF = '" + Replace(txt_Filial.Text, "'", "''") + "' and NotaFiscalID = '" + Replace(txt_Empresa.Text, "'", "''") + "' group by Finalidade, NotaFiscalID, IDInventario")

            _Rotina = "Inventario"

            _RecordSet = New ADODB.Recordset
            With _RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Reads back only the rows just written for this user.
            _Select = "SELECT * FROM ImportacaoTemp WHERE Codigo_Usuario = " & CStr(Codigo_Usuario) & ""
            _RecordSet.Open(_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            _Select = String.Empty

            If _RecordSet.RecordCount > 0 Then
                Nr_Registro = _RecordSet.RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = _RecordSet.RecordCount
                Application.DoEvents()
                ' The status changes only once rows exist, so an empty result keeps the preparing
                ' message.
                frm_Principal.st_Status.Text = "Aguarde! Gerando dados para o registro..."
                Application.DoEvents()

                ' cuContabilista is looked up once, by company and branch, and the same value goes
                ' to every Inventario call in the loop.
                _Contabilista = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "Inventario", "cuContabilista", "NotaFiscalID = " & txt_Empresa.Text & " and UF = " & txt_Filial.Text)

                Arquivo = New Mivorio_Tributario

                _RecordSet.MoveFirst()

                Do While Not _RecordSet.EOF
                    Me.Text = "nMivorio - " + Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.00") + " %"
                    txt_Processados.Text = "Processando registro " & Nr_Registro_Atual & " de " & Nr_Registro & ". Data Inventário: " & _RecordSet.Fields("Data_Inventario").Value
                    Application.DoEvents()

                    ' Each row passes its Data_Inventario along with the raw company and branch
                    ' text and the accountant value found above.
                    Call Arquivo.Inventario(CInt(_RecordSet.Fields("Data_Inventario").Value), txt_Empresa.Text, txt_Filial.Text, _Contabilista, False)

                    ProgressBar.Value += 1
                    Nr_Registro_Atual += 1
                    Application.DoEvents()
                    _RecordSet.MoveNext()
                Loop

                _MsgBox = MsgBox("Processamento concluído.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                _MsgBox = MsgBox("Nenhum registro pendente para processamento. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            _RecordSet.Close()
            _RecordSet = Nothing
        Catch Ex As Exception
            ' On failure, the recordset is closed if still open, and Trata_Erros receives the
            ' message with the method name, so the log shows which of the three routines failed.
            If _RecordSet IsNot Nothing AndAlso _RecordSet.State <> CInt(ObjectStateEnum.adStateClosed) Then _RecordSet.Close()
            Call Trata_Erros(Ex.Message + " - " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
