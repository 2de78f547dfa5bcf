' Sets up the cost and revenue projection form. On load it applies tab order, user permissions,
' menu tooltips, the shared toolbar icons and the form settings. It then binds two ADODB
' recordsets to the shared connection and reads the number of percentage decimal places from the
' financial configuration. Next it copies the contract's code, entity and total value from the
' open contract management form into locked fields, so that form must already hold a contract. The
' header, item grid, totals and a new blank entry come last. FormataCampos later reformats the
' numeric boxes using the decimal places read at load.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios


Partial Public Class frmProjecaoCustosReceitas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are taken by position in the main form's shared image list, so reordering that list
    ''' changes the icon shown on each button here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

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

            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception
            ' Errors are not rethrown; the exception message and the current method's name, joined
            ' by a line break, are passed to Trata_Erros, as in every method below.
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

#Region "Carregamento do Formulário"
    Private Sub frmProjecaoCustosReceitas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'Adicionando as variáveis necessárias para ajustar o TabOrder.
        Dim _ordemControle As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            'Adicionando as propriedades necessárias para ajustar o TabOrder.
            _ordemControle.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            ''Retira as cores e cria txt em foco
            Call Cria_TxtFoco(Me)

            'Conexao recordset
            TbDesdobramento.ActiveConnection = ConexaoBd.CnBanco
            ' Client-side cursors load the rows locally, so counts and navigation work on the
            ' fetched data rather than through a server cursor.
            TbDesdobramento.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            'Conexao recordset
            TbDesdobramentoTotal.ActiveConnection = ConexaoBd.CnBanco
            TbDesdobramentoTotal.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            '... Configurações Financeiras ...
            Dim ConfiguracaoFin As New DataSet

            ConfiguracaoFin = Get_Configuracoes_Financeiras()
            ' Both checks guard against an empty configuration: with no table or no row,
            ' NumeroCasasDecimaisPrCusto keeps its prior value. A non-numeric column value makes
            ' CInt throw, which jumps to the Catch and skips every later step of the load.
            If ConfiguracaoFin.Tables.Count > 0 Then
                If ConfiguracaoFin.Tables(0).Rows.Count > 0 Then
                    NumeroCasasDecimaisPrCusto = CInt(ConfiguracaoFin.Tables(0).Rows(0).Item("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO").ToString())
                End If
            End If

            ' Values are read from the contract form's controls, not from the database, and are
            ' disabled below so the projection stays tied to that contract.
            edLancamento.Text = frm_Contratos_Gestao.lbl_Cod.Text
            edEntidade.Text = frm_Contratos_Gestao.txt_Entidade.Text
            lbkEntidade.Text = frm_Contratos_Gestao.lbl_Entidade.Text
            edVlTotal.Text = frm_Contratos_Gestao.txt_VlContrato.Text

            edLancamento.Enabled = False
            edEntidade.Enabled = False
            edVlTotal.Enabled = False

            txtItem.Enabled = False

            Call Alinha_Header()

            Call CarregaGridItens()

            Call CarregaTotaisItens()

            ' Novo(0) is the final step, so any earlier exception leaves the form without a new
            ' blank entry.
            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmProjecaoCustosReceitas_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Permissions are applied a second time once the form is visible, before the window is
            ' maximized.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub FormataCampos()
        Try

            stStatus.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status text repaint before the formatting work starts.
            Application.DoEvents()

            ' Non-numeric text, including an empty box, is reset to 0 so the CDbl conversions
            ' below cannot fail on these fields.
            If Not IsNumeric(txtNrPercentual.Text) Then txtNrPercentual.Text = 0
            If Not IsNumeric(edVlTotal.Text) Then edVlTotal.Text = 0
            If Not IsNumeric(txtVlCusto.Text) Then txtVlCusto.Text = 0

            txtVlCusto.Text = Format(txtVlCusto.Text, "Standard")

            ' Chooses the pattern by configured decimal places: with 2, a value of 1234.5 becomes
            ' 1,234.50. A value outside 0 to 7 leaves the percentage text unchanged.
            Select Case NumeroCasasDecimaisPrCusto

                Case 0
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#0")
                Case 1
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,#0.0")
                Case 2
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,##0.00")
                Case 3
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,###0.000")
                Case 4
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,####0.0000")
                Case 5
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,#####0.00000")
                Case 6
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,######0.000000")
                Case 7
                    txtNrPercentual.Text = Format(CDbl(txtNrPercentual.Text), "#,#######0.0000000")

            End Select

            ' The Standard named format shows thousands separators and two decimal places.
            edVlTotal.Text = Format(edVlTotal.Text, "Standard")
            edTotalDesdobramento.Text = Format(edTotalDesdobramento.Text, "Standard")

            stStatus.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region


End Class
