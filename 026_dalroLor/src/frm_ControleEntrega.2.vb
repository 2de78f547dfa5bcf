' Sets up a form that wires toolbar icons, grid options, keyboard shortcuts and cleanup. Button
' images are taken from the image list on frm_Principal. Every handler sends exceptions to
' Trata_Erros with the current method's name instead of letting them propagate. On close, the two
' ADODB recordsets TbEntregaItens and TbEntrega are closed and cleared before Libera_Form releases
' the form.
Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        Try

            ' The menu bar gets the whole shared list so its items can refer to icons by index.
            ' Each button takes an image at a fixed position, so reordering that list changes
            ' these icons.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            Me.btnCarga.Image = frm_Principal.img_Menus.Images(182)
            Me.btnConferencia.Image = frm_Principal.img_Menus.Images(176)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btnEstornarEntrega.Image = frm_Principal.img_Menus.Images(22)
            Me.btnColunasGrid.Image = frm_Principal.img_Menus.Images(113)


        Catch objException As Exception
            ' Appending the method name tells Trata_Erros which routine failed, since every
            ' routine here reports errors the same way.
            Call Trata_Erros(objException.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            ' With auto-generation off, both grids show only the columns defined on them. Fields
            ' in the bound data that have no matching column are not displayed.
            Me.dgv_Pesquisa.AutoGenerateColumns = False
            Me.dgv_Pesquisa_Itens.AutoGenerateColumns = False

        Catch objException As Exception
            Call Trata_Erros(objException.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Comissao_Manutencao_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Close is called only when the recordset is open, because closing an ADO recordset
            ' that is already closed raises an error.
            If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbEntregaItens.Close()
            End If
            TbEntregaItens = Nothing

            If TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbEntrega.Close()
            End If
            TbEntrega = Nothing

            ' Runs last, after both recordsets have been released.
            Libera_Form(Me)

        Catch objException As Exception
            Call Trata_Erros(objException.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Comissao_Manutencao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Comparing e.Shift to 0 limits each shortcut to presses made without Shift.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO, TBL_PDV, TBL_NOTAS_FATURAMENTO_ITENS, TBL_PDV_ITENS",
                                   "SEL_NOTAS_FATURAMENTO_ENTREGAS")
                ' Leaves at once, so the exit-key check below is skipped for this key.
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch objException As Exception
            Call Trata_Erros(objException.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Comissao_Manutencao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Passes every key press on to Enter_Tab along with the form.
            Call Enter_Tab(Me, e)

        Catch objException As Exception
            Call Trata_Erros(objException.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            ' Sends the help key's name back as a keystroke, so clicking the button acts like
            ' pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch objException As Exception
            Call Trata_Erros(objException.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
