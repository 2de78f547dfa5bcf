' Two private helpers for this form: one reads the current user's permission row for this form
' through an ADODB recordset and marks the window title read-only when insert, delete and update
' are all denied; the other fills the toolbar buttons from the main form's shared image list. Both
' send any exception to Trata_Erros with the method name.
Imports ADODB

Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

#Region "Declaracao Funcoes"

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text paint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                ' The form-level recordset must get its connection and client-side cursor before
                ' Abrir_RecordSet opens it.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' For user 5 this yields WHERE (DS_NOMEFORM = 'frm_Transportador_Veiculos') AND
            ' (CD_CODUSUARIO = 5).
            Dim StrSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" &
                                   " WHERE " &
                                   "(DS_NOMEFORM = '" & Me.Name & "') AND " &
                                   "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, StrSql)

            StrSql = String.Empty

            ' Only when all three flags are False is the suffix added; each call appends it again.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            ' Buttons take image indices 0 to 9 in toolbar order; a shorter list throws and is
            ' caught below.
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

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
