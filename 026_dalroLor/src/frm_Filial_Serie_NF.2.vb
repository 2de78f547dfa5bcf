' Two private helpers for this form. One queries the current user's permission row for this form
' and appends a read-only marker to the caption when include, delete and alter are all off. The
' other assigns toolbar icons from the main form's shared image list. Both send any exception
' text, with the running method's name, to Trata_Erros.
Partial Public Class frm_Filial_Serie_NF
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' Lets the status message paint before the query runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco

                ' Sets a client-side cursor on the shared connection before the recordset is
                ' opened.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            Dim Comando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                                  & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                                  & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Comando)

            Comando = String.Empty

            'Verifica as permissões dos botões

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' Only when all three flags are False; with X_ALTERAR True alone, the caption
                ' stays unchanged.
                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If


        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are picked by position in img_Menus, so reordering that list changes every
            ' button's image.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            ' Indexes 96 and 36 break the 0–9 run and must exist in the shared list.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Importar_AIDF.Image = frm_Principal.img_Menus.Images(36)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)

        End Try
    End Sub


End Class
