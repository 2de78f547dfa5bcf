' Part of a form that checks, against a permissions view in the database, whether the current user
' may insert, change or delete on this form, and marks the window title as read-only when none is
' allowed. It also fills the toolbar buttons with icons taken by index from the main form's shared
' image list. Both routines report any exception through Trata_Erros with the current method's
' name.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Linq
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.IntegracaoBigData
Imports nMivorio.Feed
Imports VelmeZa
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Imposto.Contabilidade
Imports Mivorio.Empresarial.Negocios.Imposto.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Imposto.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Imposto


Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'CursorLocationEnum.adUseClient

                ' Matches the form's own Name, as a quoted literal, and the user's code, as a bare
                ' number.
                Dim wSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" & _
                        " WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                ' If no permission row exists for this user and form, the recordset is at EOF
                ' and the form is treated as read-only.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, wSql)

                wSql = vbNullString

                With TbPermissoes
                    'Caso o usuário entre na rotina e não tenha permissão para inserir, alterar 
                    'ou excluir, ele poderá apenas visualizar e imprimir, funcionando como se fosse consulta


                    If .EOF OrElse ((!X_INCLUIR = False) And _
                        (!X_EXCLUIR = False) And _
                        (!X_ALTERAR = False)) Then
                        ' The suffix is appended on each call, so calling this twice would show it
                        ' twice.
                        Me.Text = Me.Text & " - SOMENTE LEITURA"
                    End If

                End With
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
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
            ' The indexes do not follow button order. If the list holds fewer than 97 images, an
            ' index throws, the handler reports it, and buttons set before that index keep their
            ' icons.
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_ReceitaCrea.Image = frm_Principal.img_Menus.Images(59)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub


End Class
