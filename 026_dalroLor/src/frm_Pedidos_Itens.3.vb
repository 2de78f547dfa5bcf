' Part of the order-items form, with two private helpers. One queries the current user's
' permissions for this form through an ADO recordset and marks the window title read-only when no
' write right is granted. The other gives the menu bar and its buttons images taken by fixed index
' from the main form's shared image list.
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Sql As String
                ' Permissions are matched by this form's Name and the logged-in user's code.
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' The fields are read from the recordset's current row. The suffix is added only
                ' when include, delete and alter are all False.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    ' This appends to the title, so each further call adds the suffix again.
                    Text &= " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Index 3 is skipped, and index 10 is shared by two buttons. An index missing from the
            ' list throws, so later buttons get no image and the error goes to Trata_Erros.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Serie.Image = frm_Principal.img_Menus.Images(10)
            btn_ImportarItens.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
