Imports System.IO

Partial Public Class frm_Importar_NFe

    ''' <summary>
    ''' Reads the NF-e XML file, or every XML file of the folder, in ed_ArquivoXML (or the path given)
    ''' into the notes list (Nota) and their items (Produtos), and lists the notes.
    ''' </summary>
    Private Sub Importar_XML(Optional ByVal Caminho As String = "")
        Try
            If Trim(Caminho) = "" Then Caminho = ed_ArquivoXML.Text
            Dim Arquivos As String()
            If Directory.Exists(Caminho) Then
                Arquivos = Directory.GetFiles(Caminho, "*.xml")
            ElseIf File.Exists(Caminho) Then
                Arquivos = {Caminho}
            Else
                MsgBox("Arquivo XML não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Nota.Clear()
            Produtos.Clear()
            For Each Arquivo In Arquivos
                frm_Principal.st_Status.Text = "Aguarde... Lendo " & Path.GetFileName(Arquivo) & "."
                Application.DoEvents()

                Dim Leitor As New _Importar_NFe.Importar_NFe
                Leitor.Carregar_XML(Arquivo)
                Nota.Add(Leitor.NFe)
                Produtos.AddRange(Leitor.Produtos_Lista)
            Next

            Carrega_Grid()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
