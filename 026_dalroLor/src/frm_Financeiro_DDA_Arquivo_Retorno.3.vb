' Reverses the settlements of DDA return titles chosen in the grid, then reloads the grid from the
' current user's temporary return table. Excluir_Registro checks each selected row and looks up
' its receivable parcel. It then lists that parcel's settlement rows, deletes those flagged as
' settled by boleto return, and removes the matching temporary return row. Two ADODB recordsets
' are reused across the rows, so each is closed before it is reopened. If anything was reversed,
' Carrega_Grid rebinds the dataset, navigator and grid, then calls Formata_Campos.
Imports ADODB

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    Private Sub Excluir_Registro()
        Dim Rst_Lancamento As Recordset = Nothing
        Dim Rst_Baixas As Recordset = Nothing
        Try
            ' An empty grid leaves at once, before any recordset is created or the status text
            ' changes.
            If dgv_Titulos.RowCount <= 0 Then Exit Sub
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Título."
            ' DoEvents lets the status label repaint before the blocking database work starts.
            System.Windows.Forms.Application.DoEvents()
            '
            Rst_Lancamento = New Recordset
            Rst_Baixas = New Recordset
            '
            Dim Sql As String = ""
            ' Gravou becomes True only when a processed row had at least one settlement record,
            ' and it decides both the message shown and whether the grid reloads.
            Dim Gravou As Boolean = False
            '
            Rst_Lancamento.ActiveConnection = CnBanco
            ' A client-side cursor is used so that ADO returns a real RecordCount, which the
            ' checks below rely on.
            Rst_Lancamento.CursorLocation = CursorLocationEnum.adUseClient
            '
            Rst_Baixas.ActiveConnection = CnBanco
            Rst_Baixas.CursorLocation = CursorLocationEnum.adUseClient
            '
            For i As Integer = 0 To dgv_Titulos.RowCount - 1
                ' X_LOCALIZADO holds text here because the Carrega_Grid query maps 0 to 'NÃO' and
                ' any other value to 'SIM', so only located titles are reversed.
                If dgv_Titulos.Rows(i).Selected AndAlso dgv_Titulos.Rows(i).Cells("X_LOCALIZADO").Value = "SIM" Then
                    With Rst_Lancamento
                        ' Only rows whose balance is zero or less are handled, so a fully paid row
                        ' with VL_SALDO 0.00 qualifies and a row with 15.50 left is skipped.
                        If CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value) <= 0 Then
                            ' State 1 means the recordset is open, and a recordset left open from
                            ' the previous row must be closed before Abrir_RecordSet reuses it.
                            If .State = 1 Then
                                .Close()
                            End If
                            '
                            Sql = "SELECT CD_LANCAMENTO, NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE " & _
                                  "(CD_LANCAMENTO = " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ") AND " & _
                                  "(NR_PARCELA = " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & ")"
                            '
                            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Lancamento, Sql)
                            '
                            Sql = String.Empty
                            '
                            If .RecordCount > 0 Then
                                ' The settlements query takes its keys from the parcel that was
                                ' just found, so it runs only when that parcel exists.
                                With Rst_Baixas
                                    If .State = 1 Then
                                        .Close()
                                    End If
                                    '
                                    Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_ITEM FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE " & _
                                          "(CD_LANCAMENTO = " & Rst_Lancamento.Fields("CD_LANCAMENTO").Value & ") AND " & _
                                          "(NR_PARCELA = " & Rst_Lancamento.Fields("NR_PARCELA").Value & ")"
                                    '
                                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Baixas, Sql)
                                    '
                                    Sql = String.Empty
                                    '
                                    If .RecordCount > 0 Then
                                        ' Every settlement of the parcel is visited, but the
                                        ' DELETE also requires X_BAIXADO_RETORNO_BOLETO = 1, so
                                        ' settlements without that flag are shown in the status
                                        ' but kept.
                                        Do While Not .EOF
                                            ' The status text names the launch and parcel being
                                            ' reversed, and the DoEvents below repaints it on each
                                            ' pass.
                                            frm_Principal.st_Status.Text = "Aguarde... Estorno Baixa Título Lançamento Nr.: " & Rst_Baixas.Fields("CD_LANCAMENTO").Value & " Parcela.: " & Rst_Baixas.Fields("NR_PARCELA").Value
                                            System.Windows.Forms.Application.DoEvents()
                                            '
                                            CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (X_BAIXADO_RETORNO_BOLETO = 1) AND " & _
                                                            "(CD_LANCAMENTO = " & Rst_Baixas.Fields("CD_LANCAMENTO").Value & ") AND " & _
                                                            "(NR_PARCELA = " & Rst_Baixas.Fields("NR_PARCELA").Value & ") AND " & _
                                                            "(CD_ITEM = " & Rst_Baixas.Fields("CD_ITEM").Value & ")")
                                            '
                                            .MoveNext()
                                        Loop
                                        '
                                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento Temporário."
                                        ' The temporary return row is removed once the parcel has
                                        ' any settlement row, whatever number of those rows the
                                        ' flagged DELETE actually matched.
                                        System.Windows.Forms.Application.DoEvents()
                                        '
                                        CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_DDA_RETORNO WHERE (CD_RETORNO = " & dgv_Titulos.Rows(i).Cells("CD_RETORNO").Value & ") AND " & _
                                                        "(CD_USUARIO = " & Codigo_Usuario & ")")
                                        '
                                        Gravou = True
                                    End If
                                End With
                            End If
                        End If
                    End With
                End If
            Next
            '
            If Rst_Baixas.State = 1 Then
                ' Both recordsets are closed and released after the loop, whether or not any row
                ' matched.
                Rst_Baixas.Close()
            End If
            Rst_Baixas = Nothing
            '
            If Rst_Lancamento.State = 1 Then
                Rst_Lancamento.Close()
            End If
            Rst_Lancamento = Nothing
            '
            If Gravou Then
                MsgBox("Título Estornado com Sucesso!", vbInformation, My.Application.Info.Title)
                ' Reloading from the temporary table drops the rows deleted above from the grid,
                ' and the current selection is lost.
                Call Carrega_Grid()
            Else
                ' This message is shown when no selected row met every condition above.
                MsgBox("Nenhum Título Estornado!", vbExclamation, My.Application.Info.Title)
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' An error stops the loop partway through, and the DELETE statements already run for
            ' earlier rows stay in effect.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
            Call Fechar_Recordset(Rst_Baixas)
            Call Fechar_Recordset(Rst_Lancamento)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the temporary return table, filtered to Codigo_Usuario, so each user
    ''' sees only their own imported rows.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            System.Windows.Forms.Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            '********************************* Importação Titulos ********************************
            '
            Ds_Titulos.Clear()
            '
            Call Set_Data_Pesquisa("SELECT " & _
                                          "CD_RETORNO, " & _
                                          "CD_USUARIO, " & _
                                          "NR_CPFCNPJ_FAVORECIDO, " & _
                                          "DS_NOME_FAVORECIDO, " & _
                                          "DS_IDENTIFICACAO_OCORRENCIA, " & _
                                          "DT_VENCIMENTO, " & _
                                          "DT_CREDITO, " & _
                                          "NR_DOCUMENTO, " & _
                                          "NR_NOSSO_NUMERO, " & _
                                          "VL_TITULO, " & _
                                          "VL_PAGO, " & _
                                          "VL_SALDO, " & _
                                          "CD_LANCAMENTO, " & _
                                          "NR_PARCELA, " & _
                                          "VL_DESCONTO, " & _
                                          "VL_JURO, " & _
                                          "CASE WHEN X_LOCALIZADO = 0 THEN 'NÃO' ELSE 'SIM' END AS X_LOCALIZADO, " & _
                                          "CD_CLIENTE " & _
                                    "FROM DBO.TMP_FINANCEIRO_DDA_RETORNO " & _
                                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ")", Ds_Titulos, "DBO.TMP_FINANCEIRO_DDA_RETORNO", 0)
            '
            Bs_Titulos.DataSource = Ds_Titulos
            ' The DataMember must match the table name passed to Set_Data_Pesquisa, or the binding
            ' source finds no table.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_DDA_RETORNO").TableName
            '
            nav_Bar.BindingSource = Bs_Titulos
            ' The navigator and the grid share Bs_Titulos, so moving in one moves the current row
            ' in the other.
            dgv_Titulos.DataSource = Bs_Titulos
            '
            Call Loading_Fim(False)
            '
            Dim Sql As String = String.Empty
            '
            '********************************* Importação Titulos ********************************
            '
            Call Formata_Campos()
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are passed to Trata_Erros with this method's name, and the status text is
            ' then left as it was.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the grid is bound; here it only sets and then resets the status text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the intermediate status text appear before it is replaced.
            System.Windows.Forms.Application.DoEvents()
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors here are reported the same way as in the other methods of the form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
