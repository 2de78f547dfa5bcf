Imports System.IO

Partial Public Class frm_Importar_NFe

    ''' <summary>
    ''' Reads the NF-e XML file, or every XML file of the folder, in ed_ArquivoXML (or the path given)
    ''' into the notes list (Nota) and their items (Produtos), and lists the notes; a note whose key
    ''' is already in a purchase entry, an other-operations note or a sales note shows as imported.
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
                Leitor.NFe.CodigoLancamento = Lancamento_Chave(Leitor.NFe.nChave)
                Leitor.NFe.xImportado = If(Leitor.NFe.CodigoLancamento = "", "NÃO", "SIM")
                Nota.Add(Leitor.NFe)
                Produtos.AddRange(Leitor.Produtos_Lista)
            Next

            Carrega_Grid()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The entry or note that already holds the key, empty when none.</summary>
    Private Function Lancamento_Chave(ByVal Chave As String) As String
        For Each Consulta As String In {"SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = ?",
                         "SELECT CD_NOTA FROM DBO.TBL_NOTAS_EMITIDAS WHERE NR_CHAVE_NFE = ?",
                         "SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_CHAVE_NFE = ?"}
            Dim Rs = Executar_Consulta(Consulta, If(Chave, ""))
            Dim Codigo As String = If(Rs.EOF, "", Convert.ToString(Rs.Fields(0).Value))
            Rs.Close()
            If Codigo <> "" Then Return Codigo
        Next
        Return ""
    End Function

End Class
