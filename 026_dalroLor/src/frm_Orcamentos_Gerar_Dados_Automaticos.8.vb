' Four private lookups, one per kind of document, each take a numeric code, query one database
' view through the shared ADODB connection CnBanco, and copy its status, branch and document
' number into a fixed row of dgv_Pesquisa. Requests go to row 0, issued notes to row 1, purchase
' entries to row 2 and billing notes to row 3. So the grid must already hold at least four rows
' with the named columns. Each lookup first posts a waiting message to the main form's status bar
' and resets Codigo_Pesquisado to 0 once its query opens. Any exception is reported through
' Trata_Erros instead of being rethrown.
Imports ADODB

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills row 0 from SEL_COMPRAS_SOLICITACAO. Its query selects no document number, so
    ''' NR_DOCUMENTO receives the code passed in, and only on a match.
    ''' </summary>
    Private Sub Get_Dados_NF_Solicitacao(ByVal Codigo As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            Dim Tabela As New ADODB.Recordset

            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' CLng converts the code before concatenation, so "42" yields "CD_SOLICITACAO =
                ' 42)". A non-numeric string such as "12a" throws here and ends in the catch with
                ' the grid untouched.
                Sql = "SELECT" & _
                      " CD_FILIAL," & _
                      " DS_STATUS" & _
                      " FROM DBO.SEL_COMPRAS_SOLICITACAO" & _
                      " WHERE (" & _
                      "CD_SOLICITACAO = " & CLng(Codigo) & ")"

                ' A client-side cursor makes RecordCount available right after Open, which the
                ' check below depends on.
                .Open(Sql, , Global.ADODB.CursorTypeEnum.adOpenDynamic, Global.ADODB.LockTypeEnum.adLockReadOnly)

                ' Codigo_Pesquisado is cleared whether or not a record matched.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Only the current first record is read. With no match, the row keeps whatever
                ' values it already had.
                If .RecordCount > 0 Then
                    dgv_Pesquisa.Rows(0).Cells("DS_STATUS").Value = .Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(0).Cells("CD_FILIAL").Value = .Fields("CD_FILIAL").Value
                    dgv_Pesquisa.Rows(0).Cells("NR_DOCUMENTO").Value = Codigo

                End If

                Tabela.Close()

            End With
        Catch ex As Exception

            ' The message carries the current method's name, so the handler can tell which of the
            ' four lookups failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills row 1 from SEL_NOTAS_EMITIDAS, matched on CD_NOTA. CD_STATUS is selected but never
    ''' written to the grid.
    ''' </summary>
    Private Sub Get_Dados_NF_Outras(ByVal Codigo As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()
            Dim Tabela As New ADODB.Recordset

            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT" & _
                      " CD_FILIAL," & _
                      " CD_STATUS," & _
                      " DS_STATUS," & _
                      " CD_STATUS_NFE_RETORNO," & _
                      " DS_STATUS_NFE_RETORNO," & _
                      " NR_DOCUMENTO" & _
                      " FROM DBO.SEL_NOTAS_EMITIDAS" & _
                      " WHERE (" & _
                      "CD_NOTA = " & CLng(Codigo) & ")"

                .Open(Sql, , Global.ADODB.CursorTypeEnum.adOpenDynamic, Global.ADODB.LockTypeEnum.adLockReadOnly)

                Codigo_Pesquisado = 0
                Sql = String.Empty

                If .RecordCount > 0 Then
                    dgv_Pesquisa.Rows(1).Cells("DS_STATUS").Value = .Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(1).Cells("CD_FILIAL").Value = .Fields("CD_FILIAL").Value
                    ' The NFe return code, its description and the document number are copied only
                    ' when not null, so a null leaves the earlier cell value in place. DS_STATUS
                    ' and CD_FILIAL are copied without that check.
                    If Not IsDBNull(.Fields("CD_STATUS_NFE_RETORNO").Value) Then
                        dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value = .Fields("CD_STATUS_NFE_RETORNO").Value
                    End If
                    If Not IsDBNull(.Fields("DS_STATUS_NFE_RETORNO").Value) Then
                        dgv_Pesquisa.Rows(1).Cells("DS_STATUS_NFE").Value = .Fields("DS_STATUS_NFE_RETORNO").Value
                    End If
                    If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                        dgv_Pesquisa.Rows(1).Cells("NR_DOCUMENTO").Value = .Fields("NR_DOCUMENTO").Value
                    End If
                End If
                Tabela.Close()

            End With
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills row 2 from SEL_COMPRAS_NOTAFISCAL_ENTRADA, matched on CD_ENTRADA. This view supplies
    ''' no NFe return columns, so those cells are left alone.
    ''' </summary>
    Private Sub Get_Dados_NF_Compra(ByVal Codigo As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()
            Dim Tabela As New ADODB.Recordset

            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT" & _
                      " CD_FILIAL," & _
                      " DS_STATUS," & _
                      " NR_DOCUMENTO" & _
                      " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA" & _
                      " WHERE (" & _
                      "CD_ENTRADA = " & CLng(Codigo) & ")"

                .Open(Sql, , Global.ADODB.CursorTypeEnum.adOpenDynamic, Global.ADODB.LockTypeEnum.adLockReadOnly)

                Codigo_Pesquisado = 0
                Sql = String.Empty

                If .RecordCount > 0 Then
                    dgv_Pesquisa.Rows(2).Cells("DS_STATUS").Value = .Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(2).Cells("CD_FILIAL").Value = .Fields("CD_FILIAL").Value
                    ' Same null guard as the other lookups: a null document number keeps the
                    ' cell's previous value.
                    If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                        dgv_Pesquisa.Rows(2).Cells("NR_DOCUMENTO").Value = .Fields("NR_DOCUMENTO").Value
                    End If
                End If
                Tabela.Close()

            End With
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills row 3 from SEL_NOTAS_FATURAMENTO, matched on CD_LANCAMENTO. It uses the same column
    ''' set and null handling as the issued-notes lookup.
    ''' </summary>
    Private Sub Get_Dados_NF_Faturamento(ByVal Codigo As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()
            Dim Tabela As New ADODB.Recordset

            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT" & _
                      " CD_FILIAL," & _
                      " CD_STATUS," & _
                      " DS_STATUS," & _
                      " CD_STATUS_NFE_RETORNO," & _
                      " DS_STATUS_NFE_RETORNO," & _
                      " NR_DOCUMENTO" & _
                      " FROM DBO.SEL_NOTAS_FATURAMENTO" & _
                      " WHERE (" & _
                      "CD_LANCAMENTO = " & CLng(Codigo) & ")"

                .Open(Sql, , Global.ADODB.CursorTypeEnum.adOpenDynamic, Global.ADODB.LockTypeEnum.adLockReadOnly)

                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' A matching record overwrites status and branch, then conditionally the NFe
                ' fields and document number of row 3.
                If .RecordCount > 0 Then
                    dgv_Pesquisa.Rows(3).Cells("DS_STATUS").Value = .Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(3).Cells("CD_FILIAL").Value = .Fields("CD_FILIAL").Value
                    If Not IsDBNull(.Fields("CD_STATUS_NFE_RETORNO").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("CD_STATUS_NFE").Value = .Fields("CD_STATUS_NFE_RETORNO").Value
                    End If
                    If Not IsDBNull(.Fields("DS_STATUS_NFE_RETORNO").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("DS_STATUS_NFE").Value = .Fields("DS_STATUS_NFE_RETORNO").Value
                    End If
                    If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("NR_DOCUMENTO").Value = .Fields("NR_DOCUMENTO").Value
                    End If
                End If
                Tabela.Close()

            End With
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

        Exit Sub
    End Sub

End Class
