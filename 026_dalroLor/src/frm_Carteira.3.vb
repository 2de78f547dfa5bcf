' Checks the current user's permissions for this form and loads toolbar icons from the main form's
' image list. Both routines rely on shared objects from frm_Principal and report any exception to
' Trata_Erros, tagged with the running method's name.
Imports ADODB
Imports nMivorio.Empresarial.Utilitarios

Imports CrystalDecisions.Shared
Imports System.Linq
Imports System.IO

Partial Public Class frm_Carteira
    Inherits System.Windows.Forms.Form

#Region "Variaveis Formulario"

#End Region

#Region "Rotinas"

    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is set before the recordset is opened through
                ' Abrir_RecordSet.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Single quotes in the form name are doubled so the string literal stays valid.
            ' Codigo_Usuario is concatenated unquoted, so it is treated as a number.
            Dim _Sql As String = _
                        "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, _Sql)
            _Sql = String.Empty

            ' Only when all three of insert, delete and alter are False is the title marked
            ' read-only. If any one is True, the title is left unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Appends the failing method's name so the error handler can report where the error
            ' came from.
            Dim msg As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Trata_Erros(msg, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()
        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are picked by fixed position in img_Menus, so reordering that list changes
            ' every button's image.
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

        Catch ex As Exception
            Dim msg As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Trata_Erros(msg, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
