' Gives this form its menu icons and checks the current user's rights to it. Carrega_Imagens takes
' each button's icon from the main form's shared image list. Get_Permissao_User_OLD reads this
' user's permission row for this form through an ADODB recordset. It marks the title read-only
' when the user may neither add, delete nor change. Both methods pass any error to Trata_Erros
' with their own method name.
Imports ADODB
Imports Mivorio.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI.Services.Implementations
Imports Mivorio.Empresarial.Utilitarios.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios.Estaticas

Imports System.Windows
Imports Entities = Mivorio.Empresarial.Entities
Imports UI = Mivorio.Empresarial.UI

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try

            ' The nav bar shares the main form's image list, so its items pick icons by index in
            ' that list.
            nav_Bar.ImageList = frm_Principal.img_Menus

            ' Each button uses a fixed index into img_Menus, so reordering that list changes the
            ' icons shown.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Importar_Retorno.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Selecionar_Titulos_Estornar.Image = frm_Principal.img_Menus.Images(119)

        Catch ex As Exception

            ' An index past the end of the list lands here, and the remaining assignments are
            ' skipped.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' DoEvents lets the status text repaint before the query runs.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient


                ' The rows are filtered by this form's Name and the current user's code.
                Dim sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                                    "(DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                    "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sql)

                sql = String.Empty

                ' The suffix is added only when all three flags are False. For example, ALTERAR
                ' True with the others False leaves the title unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

End Class
