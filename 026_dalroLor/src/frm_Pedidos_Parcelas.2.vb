' Prepares the form's toolbar icons from the main form's shared image list and loads the current
' user's permission row through an ADO recordset, marking the caption read-only when no change
' rights are granted. Both routines send any exception to Procedures.Trata_Erros with the method
' and form names.
Imports ADODB

Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Carrega Imagens"
    ''' <summary>
    ''' Icons are picked by fixed index, so reordering img_Menus changes these buttons; an
    ''' out-of-range index throws and leaves the remaining buttons without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_GerarParcelas.Image = frm_Principal.img_Menus.Images.Item(11)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            Me.btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images.Item(135)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Busca Usuário e Libera conforme as permissões"
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            Dim Sql As String

            Me.st_Status.Text = "Carregando Tabela de Permissões..."
            ' Lets the status text repaint before the recordset opens.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                ' The form's own name is the selected column, so permissions are looked up per
                ' form for the current user code.
                Sql = "Select " & Me.Name & ", where CodUsuario = " & CStr(Variaveis.Codigo_Usuario)

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Me.TbPermissoes, Sql)

                Sql = String.Empty
                ' The suffix is added only when all three flags are False; any one True leaves the
                ' caption unchanged.
                If TbPermissoes!IncluiRegistro = False And _
                   TbPermissoes!AlteraRegistro = False And _
                   TbPermissoes!ExcluiRegistro = False Then
                    Me.Text = Me.Text & " - ( FORMULÁRIO SOMENTE LEITURA )"

                End If
            End With

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
#End Region

End Class
