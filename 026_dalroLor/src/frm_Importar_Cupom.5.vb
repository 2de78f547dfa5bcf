' Works out the portfolio code to use for a coupon import by trying several sources in turn and
' keeping the first non-empty one. It first reads the document type chosen on frm_Outras_Notas
' through the shared CnBanco connection and Abrir_RecordSet. That row's flag decides whether the
' client's portfolio is looked up before the document type's own portfolio. If both are empty, it
' uses txt_Carteira and then the rows marked for import in dgv_Cupom. The flag is stored in the
' class-level X_Busca_Carteira_Entidade, so other members see its value after the call.
Imports ADODB

Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    Private Function Get_Carteira() As String
        Dim X_Tmp_RecordSet As Recordset = Nothing
        Dim X_Tmp_RecordSet_Cliente As Recordset = Nothing
        Dim X_Consulta As String

        Dim I As Integer

        ' Starting from "" lets each later Trim check detect that no earlier source gave a value.
        ' It is also what an exception returns if nothing was found before the error.
        Get_Carteira = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()


            X_Tmp_RecordSet = New Recordset
            With X_Tmp_RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Single quotes are doubled so the text box value stays inside the SQL string
                ' literal.
                X_Consulta = "SELECT  X_BUSCAR_CARTEIRA_ENTIDADE, CD_CARTEIRA  FROM DBO.SEL_TIPO_DOCUMENTOS" &
                                  " WHERE (CD_TIPODOCUMENTO = '" & Replace(frm_Outras_Notas.txt_TipoDoc.Text, "'", "''") & "')"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Tmp_RecordSet, X_Consulta)

                X_Consulta = String.Empty
                ' With no matching document type, the flag keeps its previous value and both
                ' database lookups are skipped, so only the text box and grid are tried.
                If .RecordCount > 0 Then
                    ' A NULL flag is read as False, so the document type's portfolio is used.
                    X_Busca_Carteira_Entidade = Not IsDBNull(.Fields("X_BUSCAR_CARTEIRA_ENTIDADE").Value) AndAlso CBool(.Fields("X_BUSCAR_CARTEIRA_ENTIDADE").Value)

                    If Not X_Busca_Carteira_Entidade Then
                        ' CONSULTA A CARTEIRA NO TIPO DOCUMENTO 
                        If Not IsDBNull(.Fields("CD_CARTEIRA").Value) Then
                            If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                                Get_Carteira = .Fields("CD_CARTEIRA").Value
                            End If
                        End If
                    Else

                        X_Tmp_RecordSet_Cliente = New Recordset
                        With X_Tmp_RecordSet_Cliente
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            ' CONSULTA A CARTEIRA NO CLIENTE 
                            X_Consulta = "SELECT  CD_CARTEIRA FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = '" & Replace(txt_Entidade.Text, "'", "''") & "'"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Tmp_RecordSet_Cliente, X_Consulta)

                            X_Consulta = String.Empty
                            ' A missing client, or a NULL or non-numeric portfolio, leaves the
                            ' result empty, and the check below falls back to the document type.
                            If .RecordCount > 0 Then
                                If Not IsDBNull(.Fields("CD_CARTEIRA").Value) Then
                                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                                        Get_Carteira = .Fields("CD_CARTEIRA").Value
                                    End If
                                End If
                            End If

                            ' FINALIZA O OBJETO CLIENTE		 
                            .Close()
                            X_Tmp_RecordSet_Cliente = Nothing
                        End With
                    End If

                    ' For example, with the flag set, a client portfolio of NULL and a document
                    ' type portfolio of 5, the result is "5".
                    If Trim(Get_Carteira) = "" Then
                        If Not IsDBNull(.Fields("CD_CARTEIRA").Value) Then
                            If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                                Get_Carteira = .Fields("CD_CARTEIRA").Value
                            End If
                        End If
                    End If
                End If

                ' FINALIZA O OBJETO		 
                .Close()
                X_Tmp_RecordSet = Nothing
            End With

            If Trim(Get_Carteira) = "" Then
                ' Unlike the database values, this text is taken without a numeric check.
                Get_Carteira = txt_Carteira.Text
            End If


            If Trim(Get_Carteira) = "" Then
                ' The loop never exits early, so the last marked row wins: if rows 1 and 3 are
                ' marked with portfolios 2 and 7, the result is 7.
                For I = 0 To dgv_Cupom.RowCount - 1
                    If Not IsDBNull(dgv_Cupom.Rows(I).Cells("X_IMPORTAR").Value) Then
                        If dgv_Cupom.Rows(I).Cells("X_IMPORTAR").Value = 1 Then
                            Get_Carteira = dgv_Cupom.Rows(I).Cells("CD_CARTEIRA").Value
                        End If
                    End If
                Next I
            End If

            ' TRATAMENTO DE ERROS
        Catch ex As Exception
            ' The function still returns whatever portfolio was assigned before the error.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' State 1 is adStateOpen; this closes recordsets left open when an exception skipped
            ' the normal Close calls.
            If X_Tmp_RecordSet IsNot Nothing AndAlso X_Tmp_RecordSet.State = 1 Then X_Tmp_RecordSet.Close()
            If X_Tmp_RecordSet_Cliente IsNot Nothing AndAlso X_Tmp_RecordSet_Cliente.State = 1 Then X_Tmp_RecordSet_Cliente.Close()
        End Try
    End Function


End Class
