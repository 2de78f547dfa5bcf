Partial Public Class frm_PesqOrdem_Servico
    Inherits System.Windows.Forms.Form

#Region " 3.1.) Sub-Rotinas "

#Region " 001.File > Image "

    ''' <summary>
    ''' 001.File > Image
    ''' 07/12/2011 14:35
    ''' Rotina responsavel por carregar todas as imagens do sistema
    ''' </summary>
    Private Sub Carrega_Imagens()

        ' Any failure goes to the common error handler instead of stopping the form. The steps run
        ' in order, so if one fails, the buttons after it keep no icon.
        Try

            '>>>> Carrega a lista de imagens do menu
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            ' Each button takes its icon by fixed position in the shared image list, so reordering
            ' or inserting images there changes these icons. A position past the end of the list
            ' throws and is caught below.
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception

            ' The method name is read at run time, so the message stays correct if this routine is
            ' renamed.
            Call Trata_Erros(ex.Message & _
                    vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region


#End Region

End Class
