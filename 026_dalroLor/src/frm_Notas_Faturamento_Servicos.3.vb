' Sets up this form's access checks and toolbar icons. One routine looks up the current user's
' permission row for this form and marks the window title read-only when no edit rights are
' granted. The other copies button icons by position from the main form's image lists. Both send
' any exception to Trata_Erros with the failing method's name.
Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Rows are matched on this form's Name and the logged-in user's code, so renaming the
            ' form changes which permission row is found.
            Dim Pesquisa As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Pesquisa)

            Pesquisa = String.Empty
            ' Reads the current row. Only when insert, delete and alter are all False is the title
            ' suffixed; any single True right leaves it unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Icons are picked by index, so reordering frm_Principal.img_Menus changes which
            ' picture each button shows.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

            'Botao de custos
            btnCustos.Image = frm_Principal.img_Menus.Images.Item(69)

            btn_Registro_Bloqueado_Edicao.Image = frm_Principal.img_Registro_Bloqueado.Images.Item(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
