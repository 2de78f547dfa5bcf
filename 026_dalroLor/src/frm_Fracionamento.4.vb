' Finalizes a fractioning production entry. After validation and a user confirmation, it opens a
' transaction and sets the header status to 2. Still inside that transaction, it reruns the stock
' calculation procedures for every entry line and then every output line, and then commits. After
' the commit it may update the technical sheet, depending on a per-branch configuration flag, and
' finally reloads the record. Any exception closes the open recordset, tries to cancel the
' transaction and reports the error.
Partial Public Class frm_Fracionamento
    Inherits System.Windows.Forms.Form

#Region "Finaliza Ordem de Producao"

    Private Sub Finaliza_Ordem_Producao()

        ' Declared outside the Try so the Catch block can still close whatever recordset is open
        ' when an error occurs.
        Dim Rst_Estoque As ADODB.Recordset = Nothing

        Try

            ' A non-numeric code means no saved record is loaded, so there is nothing to finalize.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' Status 2 is exactly what this method writes below, so this check blocks a second
            ' finalization.
            If ed_Status.Text = 2 Then
                MsgBox("LANÇAMENTO JÁ ESTA FINALIZADO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' A True result ends the method without writing anything; any message to the user is
            ' left to that function.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEntrada.Text) Then
                Exit Sub
            End If

            If MsgBox("Confirma Finalizar Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            ' DoEvents lets the status bar repaint before the database work starts.
            Application.DoEvents()

            ' From here until Transacao_Finalizar, the status change and all stock recalculations
            ' belong to one transaction.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            ' Written before the stock work, so a failure in any later procedure call reaches the
            ' Catch and rolls this update back too.
            CnBanco.Execute("UPDATE DBO.TBL_FRACIONAMENTO_PRODUCAO SET CD_STATUS = 2 WHERE CD_FRACIONAMENTO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
            Application.DoEvents()

            Dim sSql As String

            Rst_Estoque = New ADODB.Recordset
            With Rst_Estoque
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count instead of -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            sSql = "SELECT " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_ID, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_ALMOXARIFADO, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_LOTE, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_MATERIAL " &
                   "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO " &
                   "INNER JOIN DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA ON " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_FRACIONAMENTO " &
                   "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & lbl_Cod.Text & ")"

            ' The inner join yields one row per entry line, so an entry with no lines produces no
            ' stock calls.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Estoque, sSql)

            sSql = String.Empty

            If Rst_Estoque.RecordCount > 0 Then

                While Not Rst_Estoque.EOF

                    ' Arguments are company, the constant 5, fraction code, line id, the launch
                    ' date quoted as yyMMdd, branch and material.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst_Estoque.Fields("CD_EMPRESA").Value & ", 5," & Rst_Estoque.Fields("CD_FRACIONAMENTO").Value & ", " & Rst_Estoque.Fields("CD_ID").Value & ", '" & Format(Rst_Estoque.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & Rst_Estoque.Fields("CD_FILIAL").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value)

                    ' Lot and warehouse recalculation run only when the row holds a numeric code,
                    ' so a null lot or warehouse is skipped.
                    If IsNumeric(Rst_Estoque.Fields("CD_LOTE").Value) Then
                        CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Rst_Estoque.Fields("CD_LOTE").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value)
                    End If

                    If IsNumeric(Rst_Estoque.Fields("CD_ALMOXARIFADO").Value) Then
                        CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & Rst_Estoque.Fields("CD_ALMOXARIFADO").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value)
                    End If

                    Rst_Estoque.MoveNext()

                End While

            End If

            ' Closed and released before the same variable is reused for the output query.
            Rst_Estoque.Close()
            Rst_Estoque = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Saida."
            Application.DoEvents()

            Rst_Estoque = New ADODB.Recordset
            With Rst_Estoque
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The output query selects no lot or warehouse columns, so output lines only get the
            ' general stock procedure.
            sSql = "SELECT " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_ID, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_MATERIAL " &
                   "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO " &
                   "INNER JOIN DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA ON " &
                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_FRACIONAMENTO " &
                   "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & lbl_Cod.Text & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Estoque, sSql)

            sSql = String.Empty

            If Rst_Estoque.RecordCount > 0 Then

                While Not Rst_Estoque.EOF

                    ' Same argument layout as the entry loop, but with the constant 47 in place of
                    ' 5.
                    sSql = "PROCEDURE_CALCULA_ESTOQUE " & Rst_Estoque.Fields("CD_EMPRESA").Value & ", 47," & Rst_Estoque.Fields("CD_FRACIONAMENTO").Value & ", " & Rst_Estoque.Fields("CD_ID").Value & ", '" & Format(Rst_Estoque.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & Rst_Estoque.Fields("CD_FILIAL").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value
                    CnBanco.Execute(sSql)

                    Rst_Estoque.MoveNext()

                End While

            End If

            Rst_Estoque.Close()
            Rst_Estoque = Nothing

            ' A False result stops the method before the technical sheet step and the reload.
            If Transacao_Finalizar(Me) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            Application.DoEvents()

            ' Runs after the commit, so it is outside the transaction. Only the exact string
            ' "True" triggers the update, and a non-numeric branch makes CLng throw into the
            ' Catch.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_FRACIONAMENTO_ENTRADA", "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & CLng(ed_Filial.Text), "", "") = "True" Then
                Atualiza_Ficha_Tecnica(3, lbl_Cod.Text, "", "")
            End If

            ' Reached only on the success path, after the commit and the optional technical-sheet
            ' update.
            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

        Catch ex As Exception

            Fechar_Recordset(Rst_Estoque)

            ' Nested Try so a failing cancel, for example when no transaction is open after the
            ' commit, cannot hide the original error.
            Try
                Transacao_Cancelar(Me)
            Catch

            End Try

            ' The method name is appended so the error report identifies which step of the form
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
