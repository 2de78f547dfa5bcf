' Fills txt_NrFCI with the FCI number registered for the current product, for the invoice's branch
' and company. It reads the number through a client-side ADODB recordset. Branch and product codes
' go through Formata_Codigo before they are put into the SQL text.
Imports ADODB

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Get_NroFCI()
        st_Status.Text = "Aguarde... Pesquisando Número FCI do Produto."
        Application.DoEvents()
        Try
            Dim Rst As New Recordset
            Dim SQL As String = String.Empty

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives RecordCount a real count, which the test below relies
                ' on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The branch comes from the parent frm_Notas_Faturamento form. Non-integer codes make
            ' Formata_Codigo throw, and the Catch reports the error.
            SQL = "SELECT NR_FCI FROM DBO.TBL_MATERIAIS_FCI WHERE CD_FILIAL = " & Formata_Codigo(frm_Notas_Faturamento.ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_MATERIAL = " & Formata_Codigo(txt_Produto.Text)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty
            ' No row and a null NR_FCI both leave the field empty.
            If Rst.RecordCount > 0 Then
                If Not IsDBNull(Rst.Fields("NR_FCI").Value) Then
                    txt_NrFCI.Text = Rst.Fields("NR_FCI").Value
                Else
                    txt_NrFCI.Text = ""
                End If
            Else
                txt_NrFCI.Text = ""
            End If
            Rst.Close()
            Rst = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the text as a whole number with invariant culture and writes it back. For example, "
    ''' +007 " becomes "7". Empty or non-integer text throws FormatException, and values beyond the
    ''' Long range throw OverflowException.
    ''' </summary>
    Private Function Formata_Codigo(ByVal Valor As String) As String
        Return Long.Parse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
