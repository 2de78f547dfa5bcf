' Reads the stored status code of the invoice shown in lbl_Cod and records the reason for its
' cancellation, both over the shared ADODB connection CnBanco. The reason is read from the shared
' Ds_Motivo_Cancelamento after the reason search form has been shown.
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Function Documento_Status() As Byte

        Try

            ' A non-numeric code leaves through Exit Function, so the caller gets the Byte default
            ' 0.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim Status As Byte = 0

            Dim rc_Pesq As New ADODB.Recordset : Dim Str_Sql As String = ""
            With rc_Pesq
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Str_Sql = "SELECT CD_STATUS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")" : Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Pesq, Str_Sql) : Str_Sql = String.Empty
            ' If no row matches, reading the field throws, and the catch path also ends with 0.
            Status = rc_Pesq.Fields("CD_STATUS").Value

            rc_Pesq.Close()
            rc_Pesq = Nothing

            Return Status

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub GravarMotivoCancelamento()

        frm_Nome = Me.Name

        Call Centra_Pesquisa_Sem_Maximizar(frm_PesqNFe_Motivos_Cancelamento)

        ' Fewer than 15 characters stops here with a warning and writes nothing. This includes an
        ' empty reason, since Len of Nothing is 0.
        If Len(Ds_Motivo_Cancelamento) < 15 Then
            MsgBox("O Motivo Deve Conter no Mínimo 15 Caracteres!", vbExclamation, My.Application.Info.Title)
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo do Cancelamento ."

        ' Lets the status bar repaint before the blocking update.
        Application.DoEvents()

        Dim Cmd As New ADODB.Command
        With Cmd
            .ActiveConnection = CnBanco
            .CommandText = "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_MOTIVO_CANCELAMENTO = ? WHERE CD_LANCAMENTO = ?"
            ' The parameter size is the reason's own length, so the full text is sent.
            .Parameters.Append(.CreateParameter("DS_MOTIVO_CANCELAMENTO", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Len(Ds_Motivo_Cancelamento), Ds_Motivo_Cancelamento))
            ' CInt throws for a non-numeric lbl_Cod, and this method has no Try.
            .Parameters.Append(.CreateParameter("CD_LANCAMENTO", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(lbl_Cod.Text)))
            .Execute()
        End With

    End Sub
End Class
