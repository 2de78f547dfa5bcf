' Holds two helpers for the daily finance entries form. One looks up the current user's rights for
' this form and marks the window title read-only when none are granted. The other assigns toolbar
' icons from the main form's shared image list. Both send any exception to Trata_Erros along with
' the method's name.
Imports Mivorio.Empresarial.Dados
Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

   Private Function Get_Permissao_User_OLD() As Byte
      Try
         frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
         ' DoEvents lets the status text paint before the query blocks the UI thread.
         Application.DoEvents()

         With TbPermissoes
            .ActiveConnection = CnBanco  ' Conexao com o Banco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' TbPermissoes is filled here, and the checks below read its current row.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            ' The suffix is added only when all three flags are False; a user with just X_ALTERAR
            ' set keeps the plain title.
            If (TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False) Then
               ' This appends rather than assigns, so a second call would add the suffix twice.
               Me.Text &= " - SOMENTE LEITURA"
            End If

         End With

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Function

   Private Sub Carrega_Imagens()
      Try

         Me.bar_Menu.ImageList = frm_Principal.img_Menus
         ' Icons are picked by fixed position in the shared list, so reordering that list changes
         ' every button here.
         Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
         Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
         Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
         Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
         Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
         Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
         Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
         Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
         Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
         Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
         Me.btn_Custos.Image = frm_Principal.img_Menus.Images(69)
         Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
         Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
         Me.btn_Mivorio.Image = frm_Principal.img_Menus.Images(85)
         Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
         Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

      Catch Ex As Exception
         ' If an index is out of range, the assignments after it are skipped and those buttons
         ' keep no image.
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

End Class
