' Sets up the requisition form's access and toolbar. One routine reads the current user's
' permission row for this form and marks the window title read-only when no changes are allowed.
' Another assigns toolbar icons from the main form's shared image list by fixed index. Both send
' any error to Trata_Erros with the method and form name.
Imports ADODB

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' DoEvents lets the status text repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim _Sql As String = ""
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                ' The row is matched on this form's Name and the logged-in user's code, and is
                ' then read from TbPermissoes' current record.
                _Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, _Sql)
            End With
            _Sql = String.Empty

            '/// IDENTIFICA O ACESSO SOMENTE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The suffix is added only when insert, delete and alter are all False; for
                ' example, False/False/True leaves the title unchanged.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Icons are picked by position in frm_Principal.img_Menus, so reordering that list
            ' changes the icons here.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            ' BTN NOVO, EDITAR...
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

            'BTN DETALHAMENTO
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

            ' An index beyond the list's size throws and jumps to Catch, so the buttons set after
            ' it keep no image.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96) ' HISTORICO ALTERACOES

            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_Cancela_Requisicao.Image = frm_Principal.img_Menus.Images(22)

            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)

            btn_Custos.Image = frm_Principal.img_Menus.Images(69) '//catalogo

            btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)

            btnCopiar.Image = frm_Principal.img_Menus.Images(31)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
