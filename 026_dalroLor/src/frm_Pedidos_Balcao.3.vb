' Two setup routines for the counter-order form. One loads the current user's permission row for
' this form into TbPermissoes through CnBanco, and adds a read-only marker to the title when no
' rights are granted. The other gives the toolbar buttons icons from the main form's shared image
' list. Both send any exception to Trata_Erros with the running method's name.
Imports ADODB

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÃO DE ROTINAS"

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' The connection and client-side cursor are set on TbPermissoes before
                ' Abrir_RecordSet opens it with the query below.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter matches this form's Name and Codigo_Usuario, so each form checks its own
            ' permission row.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' The title changes only when insert, delete and alter are all False; any single
            ' granted right leaves it unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Indexes are positions in frm_Principal.img_Menus, so reordering that list changes these
    ''' icons; for example btn_Nota takes position 21.
    ''' </summary>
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Status_Perdido.Image = frm_Principal.img_Menus.Images(22)

            ' The lot-classification button gets its icon and becomes visible only when the
            ' company uses lot control.
            If EmpresaUtilizaControleLote Then
                btnClassificarLotes.Image = frm_Principal.img_Menus.Images(28)
                btnClassificarLotes.Visible = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
