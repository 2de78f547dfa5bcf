' Loads this form's toolbar icons from the main form's shared image list and checks the current
' user's permissions for this form. Carrega_Imagens gives the navigation bar
' frm_Principal.img_Menus and picks each button icon by index. Get_Permissao_User_OLD shows a
' status message, opens TbPermissoes on the shared connection CnBanco and marks the title
' read-only when no write right is granted. Both pass any exception to Trata_Erros with the method
' name.
Imports System.Math
Imports System.Windows.Forms
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
    'DISTOS UTILIZADOS NAS CONSULTAS, TABELAS DO BANCO DE DADOS...........>>>
    '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

    Private Sub Carrega_Imagens()
        Try
            '------------------------------------------------------------------------------------------------------------------
            ' ALIMENTA A COLECAO DE IMAGENS E DA NAVEGACAO
            '------------------------------------------------------------------------------------------------------------------
            nav_Bar.ImageList = frm_Principal.img_Menus
            '--------------------------------------------------------------------------------------
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            ' Each icon is taken by its fixed position in img_Menus, so reordering that list
            ' changes which picture each button shows.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint with the waiting message before the query
            ' blocks the UI thread.
            Application.DoEvents()
            '------------------------------------------------------------------------------------------------
            TbPermissoes.ActiveConnection = CnBanco
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient

            ' The filter uses this form's Name and the logged-in user's code, so each form reads
            ' only its own permission row.
            Dim Ssql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " +
                                 "(DS_NOMEFORM = '" & Me.Name & "') AND " +
                                 "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, TbPermissoes, Ssql)
            Ssql = String.Empty
            '---------------------------------------------------------------------------------------------------------------------------
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Only when include, delete and alter are all False is the suffix added; any
                ' single True leaves the title unchanged.
                Me.Text += " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

End Class
