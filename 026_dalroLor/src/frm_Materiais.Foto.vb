Imports System.Reflection

Partial Public Class frm_Materiais

    ''' <summary>
    ''' Picks the product's photo in a file and shows it; Gravar stores it (IM_FOTO, resized) from
    ''' lbl_CaminhoImagem, as frm_Empresa does with its logo.
    ''' </summary>
    Private Sub Carrega_Foto()
        Try
            Using Dialogo As New OpenFileDialog With {.Title = "Selecione a Imagem",
                                                      .Filter = "Imagens (*.jpg;*.jpeg;*.png;*.bmp;*.gif)|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
                If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                Using Original As Image = Image.FromFile(Dialogo.FileName)
                    img_Foto.Image = New Bitmap(Original)
                End Using
                lbl_CaminhoImagem.Text = Dialogo.FileName
                removeuFoto = False
            End Using
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
