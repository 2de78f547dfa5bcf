' Reads the current user's access rights for this form from the database and loads the toolbar
' button images from the main form's shared image list, reporting any failure through Trata_Erros.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Linq
Imports Mivorio.Empresarial.UI.UserControls
Imports Mivorio.Empresarial.Entities.TabelasAux
Imports Mivorio.Empresarial.Caches
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pedidos_Servicos
  Inherits System.Windows.Forms.Form

#Region " Variaveis Locais e Globais "
#End Region

#Region " Carrega Imagens nos Botões "
  ''' <summary>
  ''' Looks up the permission row for this form name and the logged-in user, and marks the window
  ''' title as read-only when that row allows nothing to change.
  ''' </summary>
  Private Function Get_Permissao_User_OLD() As Byte
    Try
      'Configuração da Mensagem a ser apresentada ao usuário ...
      st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      ' Lets the status text repaint before the query blocks the UI thread.
      Application.DoEvents()
      'Configuração do Ado ...
      With TbPermissoes
        .ActiveConnection = CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With
      'Load do Ado ...
      Dim CmdStr As String
      ' With the form named frm_Pedidos_Servicos and user 7, this filters on DS_NOMEFORM =
      ' 'frm_Pedidos_Servicos' AND CD_CODUSUARIO = 7.
      CmdStr = "SELECT * " + "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " + "WHERE (DS_NOMEFORM = '" + Me.Name + "') " + "AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"
      Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, CmdStr)
      'Finaliza o Comando Apos o Load ...
      CmdStr = System.String.Empty
      'Se Apenas Leitura ...
      If TbPermissoes.Fields("X_INCLUIR").Value = False And _
         TbPermissoes.Fields("X_EXCLUIR").Value = False And _
         TbPermissoes.Fields("X_ALTERAR").Value = False Then
        ' The suffix is added only when include, delete and alter are all false; any one true
        ' keeps the plain title.
        Me.Text = Me.Text & " - SOMENTE LEITURA"
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
    'Finaliza Rotina ...
  End Function
  ''' <summary>
  ''' Each button takes a fixed index into frm_Principal.img_Menus, so reordering that list changes
  ''' these icons.
  ''' </summary>
  Private Sub Carrega_Imagens()
    Try
      'Carrega a Imagem no Botões da Toolbar ...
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
      btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
      ' Needs at least 97 images in the list; a shorter list throws here, after the earlier
      ' buttons already got their images.
      btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
    'Finaliza a Rotina ...
  End Sub
#End Region

End Class
