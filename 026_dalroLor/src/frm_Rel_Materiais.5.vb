' Configures the materials report form's filter controls to match the report chosen in
' cmb_Relatorio. Each recognized report name resets cmb_Layout to its first entry and sets the
' visibility of the inventory-value label and combo and of the product-consumption panel. "Estoque
' Sem Movimentação" also adds an extra date-filter option. A second helper hides and disables
' panels found two levels below a given control, skipping the names in an exclusion list.
' Exceptions in the report routine are passed to Trata_Erros, tagged with the form and method
' names.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Modelos

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Driven only by cmb_Relatorio.Text. The cases differ only in which of the three optional
    ''' controls are shown and in the one added filter entry.
    ''' </summary>
    Private Sub Configura_Layout_Combo_Relatorios()

        Try

            ' Matches the exact displayed text. Text that matches no case only drops the
            ' "Dias sem Movimento" filter entry, and the layout is not reset.
            cmb_Data_Filtrar.Items.Remove("Dias sem Movimento")
            Select Case cmb_Relatorio.Text
                'Transferências
                Case "Transferências"

                    ' Setting SelectedIndex to 0 throws if cmb_Layout has no items. The Catch
                    ' below then reports the error, and the visibility lines for that case do not
                    ' run.
                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                'Estoque Geral
                Case "Estoque Geral"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                'Estoque Movimentação
                Case "Estoque Movimentação"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                'Sem Movimentação
                Case "Estoque Sem Movimentação"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                    ' Adds the entry each time this report is chosen. It is removed above before
                    ' every selection, so only one copy is kept.
                    cmb_Data_Filtrar.Items.Add("Dias sem Movimento")

                'Inventário
                Case "Inventário"

                    cmb_Layout.SelectedIndex = 0

                    ' This is the only case that shows the inventory-value label and combo. Every
                    ' other case hides them.
                    lab_VlInventario.Visible = True
                    cmb_VlInventario.Visible = True
                    pnl_ProdutoConsumo.Visible = False

                'Estoque Lotes
                Case "Estoque Lotes"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                ' Cadastros has no comment label but sets the same hidden state as most other
                ' reports.
                Case "Cadastros"

                    cmb_Layout.SelectedIndex = 0
                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                'Ordem de Produção
                Case "Ordem de Produção"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    ' This is the only case that shows the product-consumption panel.
                    pnl_ProdutoConsumo.Visible = True

                'Controle de Entrega
                Case "Controle de Entrega"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                Case "Estoque Livro de Movimentação"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False
                'Livro de Movimentação de Produtos - LMP
                Case "Livro de Movimentação de Produtos - LMP"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False
                'Requisições
                Case "Requisições"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                Case "Fracionamento"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                'Lotes
                Case "Lotes"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                Case "Tabela Preço"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

                Case "Promoção"

                    cmb_Layout.SelectedIndex = 0

                    lab_VlInventario.Visible = False
                    cmb_VlInventario.Visible = False
                    pnl_ProdutoConsumo.Visible = False

            End Select

        Catch ex As Exception
            ' The message combines the exception text with the running method's name, found
            ' through reflection. Me.Name identifies the form.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Looks only at the grandchildren of Form. For example, in Form &gt; GroupBox &gt; Panel, the
    ''' panel is reached, but a panel placed directly on Form or nested deeper is not. A null
    ''' ignorarComponentes throws as soon as a matching panel is found.
    ''' </summary>
    Private Sub DesabilitaPanels(ByVal Form As Control, ByVal ignorarComponentes As List(Of String))
        For Each c As Control In Form.Controls
            For Each control As Control In c.Controls
                ' The check compares the exact runtime type name. A class derived from Panel under
                ' another name is skipped, while any type named "Panel" is matched.
                If control.GetType.Name = "Panel" Then
                    ' List.Contains uses ordinary string equality, so names must match case for
                    ' case. Continue For moves on to the next grandchild.
                    If ignorarComponentes.Contains(control.Name) Then Continue For

                    ' Panels are both disabled and hidden. Nothing in this method turns them back
                    ' on.
                    control.Enabled = False
                    control.Visible = False
                End If
            Next
        Next
    End Sub

End Class
