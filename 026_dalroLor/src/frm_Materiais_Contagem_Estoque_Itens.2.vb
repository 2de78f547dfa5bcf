' Checks the current user's rights on this form and loads the toolbar icons. The permission check
' reads the user's row for this form from a permissions view into the shared ADO recordset
' TbPermissoes, then marks the window title read-only when the insert, delete and alter flags are
' all False. Both routines pass any error to Trata_Erros together with the method's name.
#Region "Imports"
Imports ADODB
#End Region

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

#Region "Variaveis Globais"
#End Region

#Region "Funções & Sub-Rotinas"

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                ' A client-side cursor must be set before Abrir_RecordSet opens the recordset.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty
            ' Only the first row is read. The title changes only when all three flags are False,
            ' so any one True flag leaves the title unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function


    Private Sub Carrega_Imagens()
        Try
            ' Each button takes a fixed index into frm_Principal.img_Menus, so reordering that
            ' list changes every icon.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_NumeroSerie.Image = frm_Principal.img_Menus.Images(10)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Importar_Contagem.Image = frm_Principal.img_Menus.Images(78)
        Catch ex As Exception
            Trata_Erros(ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
