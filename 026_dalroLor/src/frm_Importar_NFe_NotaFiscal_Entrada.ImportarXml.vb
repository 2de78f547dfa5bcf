Imports System.IO

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada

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

            Limpar_Temporarias_NFe()
            Gravar_Temporarias_NFe(Leitor, Cod_Fornecedor)

            Carrega_Grid()
            Carrega_Grid_Itens()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
