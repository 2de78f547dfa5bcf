Imports System.IO

Partial Public Class frm_Importar_NFe_Outras_Notas

    ''' <summary>
    ''' Reads the NF-e XML in ed_ArquivoXML (_Importar_NFe.Importar_NFe), registers or finds its
    ''' supplier (Gravar_Fornecedor), stages the note and its items in this user's temporary tables and
    ''' lists them.
    ''' </summary>
    Private Sub Importar_XML()
        Try
            If Trim(ed_ArquivoXML.Text) = "" Then Exit Sub
            If Not File.Exists(ed_ArquivoXML.Text) Then
                MsgBox("Arquivo XML não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Lendo Arquivo XML."
            Application.DoEvents()

            Dim Leitor As New _Importar_NFe.Importar_NFe
            Leitor.Carregar_XML(ed_ArquivoXML.Text)

            Dim Cod_Fornecedor As String = ""
            If Not Gravar_Fornecedor(Cod_Fornecedor) Then Exit Sub

            ' The recipient as client, for the notes the document type issues as outgoing.
            Dim Cod_Cliente As String = ""
            If Leitor.NFe.Destinatario.CNPJ & Leitor.NFe.Destinatario.CPF <> "" Then
                Dim Rs = Executar_Consulta("SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE X_ATIVO = 1 AND NR_CPFCNPJ = ?", Formata_CNPJ_CPF(Me, Leitor.NFe.Destinatario.CNPJ & Leitor.NFe.Destinatario.CPF))
                If Not Rs.EOF Then Cod_Cliente = Convert.ToString(Rs.Fields("CD_ENTIDADE").Value)
                Rs.Close()
            End If

            Limpar_Temporarias_NFe()
            Gravar_Temporarias_NFe(Leitor, Cod_Fornecedor, Cod_Cliente)

            Carrega_Grid()
            Carrega_Grid_Itens()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
