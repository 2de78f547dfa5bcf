Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The CME configured for the product on the supplier's link (TBL_MATERIAIS_FORNECEDOR.CD_CME)
    ''' into the given code and description fields; the fields keep their values when the link has
    ''' no CME or the codes are not numeric.
    ''' </summary>
    Private Sub Get_Natureza_Estoque_Fornecedor(ByVal Cod_Produto As String, ByVal Cod_Fornecedor As String, ByVal Txt_Natureza As TextBox, ByVal Lbl_Natureza As Label)
        Try
            If Not IsNumeric(Cod_Produto) OrElse Not IsNumeric(Cod_Fornecedor) Then Exit Sub

            Dim Natureza As ADODB.Recordset = Executar_Consulta("SELECT TOP 1 C.CD_CME, C.DS_CME FROM DBO.TBL_MATERIAIS_FORNECEDOR F JOIN DBO.TBL_CME C ON C.CD_CME = F.CD_CME " &
                                                                "WHERE F.CD_MATERIAL = ? AND F.CD_FORNECEDOR = ? AND C.CD_EMPRESA = ?", CLng(Cod_Produto), CLng(Cod_Fornecedor), CLng(Codigo_Empresa))
            If Not Natureza.EOF Then
                Txt_Natureza.Text = Convert.ToString(Natureza.Fields("CD_CME").Value)
                Lbl_Natureza.Text = Convert.ToString(Natureza.Fields("DS_CME").Value)
                Provider_Erro(frm_Principal.ErrorProvider, Txt_Natureza, "", ErrorIconAlignment.MiddleLeft)
            End If
            Natureza.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
