' Two private helpers for the materials form. One queries the permissions view for this form's
' name and the current user code through a client-side ADO recordset, and appends a read-only
' label to the caption when include, delete and alter are all false. The other gives each toolbar
' button an icon, picked by index from the main form's shared image list. Both pass any exception
' to Trata_Erros with the method name, found by reflection, and then return.
Imports System.Reflection

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

#Region "Funcões - Private"

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint the waiting message before the query blocks the UI
            ' thread.
            Application.DoEvents()

            Dim sSql As String = ""
            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                   "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sSql)

            sSql = String.Empty

            ' Only the row the recordset is on is read, and the label is added only when all three
            ' rights are false, so any single right keeps the normal caption.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - " & "SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Function
        End Try

    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Indices are positions in the main form's image list. An index past its end throws,
            ' and the buttons after that line get no image.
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
            btn_Historico.Image = frm_Principal.img_Menus.Images(15)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Gerar_Codigo_Barra.Image = frm_Principal.img_Menus.Images(120)

            btn_Simulador_Venda.Image = frm_Principal.img_Menus.Images(127)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub


#End Region

End Class
