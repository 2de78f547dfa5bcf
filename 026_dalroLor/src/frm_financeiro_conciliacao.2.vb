' Sets up this form's button icons from the main form's shared image list, and appends a read-only
' marker to the window title when the current user's permission row denies including, deleting and
' altering. Both routines send any exception to Trata_Erros with the message and the running
' method's name, so failures are reported instead of raised.
Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        Try

            nav_Bar.ImageList = frm_Principal.img_Menus

            ' Icons are picked by fixed position in frm_Principal.img_Menus, so reordering that
            ' list changes these buttons; an out-of-range index throws and lands in the Catch.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Conciliar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
            btn_Desconciliar.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                      "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With
            ' The row is matched on this form's Name and the logged-in user's code, so renaming
            ' the form changes which permission row is found.
            Dim sSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                 Me.Name,
                                 0,
                                 TbPermissoes,
                                 sSql)

            sSql = String.Empty

            ' Only the current (first) row is read. The suffix is added only when all three flags
            ' are False; any True flag leaves Text unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                     "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
End Class
