' Fills lbl_Filiais with the name of the branch typed in txt_Filial, looking only among the
' branches of the session's company. The label is cleared first, so a non-numeric code or a code
' with no row leaves it empty. The recordset is closed in Finally whenever it is open, even after
' an error.
Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>Shows the name of the branch typed in txt_Filial (current company), as txt_Filial_Validating does.</summary>
    Private Sub CarregaFilial()
        lbl_Filiais.Text = ""
        If Not IsNumeric(txt_Filial.Text) Then Exit Sub

        Dim filial As ADODB.Recordset = Nothing
        Try
            filial = Executar_Consulta("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(txt_Filial.Text), CLng(Variaveis.Codigo_Empresa))
            If Not filial.EOF Then lbl_Filiais.Text = Convert.ToString(filial.Fields("DS_FILIAL").Value)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If filial IsNot Nothing AndAlso filial.State = ADODB.ObjectStateEnum.adStateOpen Then filial.Close()
        End Try
    End Sub

End Class
