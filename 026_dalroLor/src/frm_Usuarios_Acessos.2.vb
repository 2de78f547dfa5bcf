' Sets up a user-access form: it loads icons from the main form's shared image list, normalizes
' four numeric limit fields, and fills two grids for the user whose code is shown in
' frm_Usuarios.lbl_Cod. The stock-nature grid is filled by a query run through Set_Data_Pesquisa
' into a DataSet. That DataSet is exposed through one BindingSource shared by the navigator bar
' and the grid, so both stay on the same row. The warehouse grid is filled from a service call.
' Each procedure reports progress in frm_Principal.st_Status and sends any exception, tagged with
' the method name, to Trata_Erros.
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "PROCEDIMENTOS"
    ''' <summary>
    ''' Icons are taken by position from frm_Principal.img_Menus; a position outside the list
    ''' throws, and the catch then leaves every later button without its image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            nav_Bar_Faturamento.ImageList = frm_Principal.img_Menus
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Localizar_Texto.Image = frm_Principal.img_Menus.Images.Item(106)
            btn_Incluir.Image = frm_Principal.img_Menus.Images.Item(155)
            btn_Alterar.Image = frm_Principal.img_Menus.Images.Item(156)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(157)
            btn_Visualizar.Image = frm_Principal.img_Menus.Images.Item(158)
            btn_Acesso.Image = frm_Principal.img_Menus.Images.Item(159)
            btn_Metodo.Image = frm_Principal.img_Menus.Images.Item(160)
            btn_Oculta_Pesquisa.Image = frm_Principal.img_Menus.Images.Item(161)
            btn_Habilita_Campos.Image = frm_Principal.img_Menus.Images.Item(162)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the formatting work runs.
            Application.DoEvents()

            ' Non-numeric text, empty included, is replaced with 0 first, so the Standard
            ' formatting below always gets numeric text.
            If Not IsNumeric(txt_PrMaximo_Desconto.Text) Then
                txt_PrMaximo_Desconto.Text = 0
            End If

            If Not IsNumeric(txt_VlMaximo_Desconto.Text) Then
                txt_VlMaximo_Desconto.Text = 0
            End If

            If Not IsNumeric(txt_VlMaximo_BaixaCR.Text) Then
                txt_VlMaximo_BaixaCR.Text = 0
            End If

            If Not IsNumeric(txt_VlMaximo_BaixaCP.Text) Then
                txt_VlMaximo_BaixaCP.Text = 0
            End If

            txt_PrMaximo_Desconto.Text = Format(txt_PrMaximo_Desconto.Text, "Standard")
            txt_VlMaximo_Desconto.Text = Format(txt_VlMaximo_Desconto.Text, "Standard")
            txt_VlMaximo_BaixaCR.Text = Format(txt_VlMaximo_BaixaCR.Text, "Standard")
            txt_VlMaximo_BaixaCP.Text = Format(txt_VlMaximo_BaixaCP.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub Carrega_Grid_Natureza_Estoque()
        Try

            ' Only the label is cleared for a non-numeric CME code; the grid below still loads.
            If Not IsNumeric(txt_CME.Text) Then
                lbl_CME.Text = ""
            End If

            Dim Ds_len As New DataSet
            Dim Bs_len As New BindingSource

            Dim grdStr As String

            ' Val then CLng turns the user code into a number without throwing, e.g. "12x" gives
            ' 12 and empty text gives 0. The constant X_EXCLUIR column puts the text "Remover" on
            ' every row.
            grdStr = "SELECT " &
                         "CD_CODUSUARIO, " &
                         "CD_CME, " &
                         "DS_CME, " &
                         "'Remover' AS X_EXCLUIR " &
                     "FROM " &
                         "DBO.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE " &
                     "WHERE " &
                         "(CD_CODUSUARIO = " & CLng(Val(frm_Usuarios.lbl_Cod.Text)) & ") " &
                     "ORDER BY " &
                         "CD_CME"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()

            ' Loading_Inicia is paired with Loading_Fim after binding, so the loading indicator
            ' covers the query and the grid refresh.
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(grdStr, Ds_len, "TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE", 0)

            Bs_len.DataSource = Ds_len
            ' This relies on Set_Data_Pesquisa having created a table under this exact name; if it
            ' did not, the lookup yields Nothing and the exception goes to the catch.
            Bs_len.DataMember = Ds_len.Tables("TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE").TableName

            nav_Bar_Natureza_Estoque.BindingSource = Bs_len
            dgv_Natureza_Estoque.DataSource = Bs_len

            If dgv_Natureza_Estoque.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' Binding selects the first row by default; clearing it leaves no row looking
                ' chosen.
                dgv_Natureza_Estoque.Rows.Item(0).Selected = False

            End If

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

    Private Sub CarregarGridAlmoxarifado()
        Try
            ' CType throws on a non-numeric user code, unlike Val in the stock-nature loader; in
            ' that case Trata_Erros is called and the grid keeps its previous data source.
            _almoxarifados = _buscaAlmoxarifadoServico.BuscarAlmoxarifadosAcessos(CType(frm_Usuarios.lbl_Cod.Text, Integer))
            grdAlmoxarifado.DataSource = _almoxarifados

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
