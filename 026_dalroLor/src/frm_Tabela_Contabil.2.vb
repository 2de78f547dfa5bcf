' Two form helpers: one reads the current user's permission row for this form through an ADODB
' recordset and appends a read-only marker to the window title when the insert, delete and alter
' flags are all false. The other copies toolbar icons by index from the main form's shared image
' list. Both pass any exception to Trata_Erros with the current method name.
Imports ADODB
Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' The status text and DoEvents let the main window repaint before the query blocks the
            ' UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim SQL As String = ""
            With TbPermissoes
                .ActiveConnection = cnBanco
                ' The recordset is bound to the shared cnBanco connection with a client-side
                ' cursor before the Abrir_RecordSet call.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The row is matched on this form's Name and the numeric user code.
            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            ' The title changes only when all three flags are false; any single true flag leaves
            ' it untouched.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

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

            ' The save-item button reuses icon index 5, the same icon as the main save button.
            btn_Salvar_Item.Image = frm_Principal.img_Menus.Images(5)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btnVincularTabelaContabil.Image = frm_Principal.img_Menus.Images(33)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
