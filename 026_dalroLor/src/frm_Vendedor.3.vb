' Fills the form's address text boxes from an Endereco value, reads the current user's permission
' row for this form and marks the title read-only when no change rights are granted, and sets
' toolbar icons from the main form's shared image list. Both routines catch every exception and
' pass its message plus the running method's name to Trata_Erros instead of rethrowing.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.ViaCep
Imports Mivorio.ViaCep.Exceptions

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

    Public WriteOnly Property Endereco As Endereco
        Set(ByVal value As Endereco)
            ' Only CEP, Logradouro, Bairro and Complemento are copied, and setting Nothing throws
            ' here because this setter has no Try.
            txt_CEP.Text = value.CEP
            txt_Endereco.Text = value.Logradouro
            txt_Bairro.Text = value.Bairro
            txt_Complemento.Text = value.Complemento
        End Set
    End Property

#End Region

#Region "Rotinas"

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Quotes in the form name are doubled so it stays a valid SQL string literal, while
            ' the user code goes in unquoted.
            Dim ssql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, ssql)

            ssql = String.Empty

            ' The suffix is added only when all three flags are False, so X_INCLUIR False,
            ' X_EXCLUIR False and X_ALTERAR True leaves the title unchanged.
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        Finally

        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are picked by position in the shared list, so reordering
            ' frm_Principal.img_Menus changes these images, and an index past its end throws into
            ' the Catch below.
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
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        Finally

        End Try
    End Sub

#End Region

End Class
