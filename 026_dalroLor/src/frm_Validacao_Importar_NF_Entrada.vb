' Validates the invoice items staged for the logged-in user in TMP_NFE_IMPORTAR_ITENS against the
' lines of the purchase order typed on frm_Importar_NFe_NotaFiscal_Entrada. On Shown the form
' loads the staged items into dgv_Pesquisa and the order lines, with their remaining balance, into
' dgv_Ordem_Compra. It then paints each staged row LightCoral when no order line matches it or its
' quantity, unit value or total differs, and PaleGreen otherwise. The confirm buttons read those
' row colours, and matching searches only the rows dgv_Ordem_Compra currently shows, so that
' grid's filter matters. Confirmation reports back by setting the importing form's Tag to "OK" or
' "NOK" before closing.
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_Validacao_Importar_NF_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the lines of the chosen purchase order. Get_Ordem_Compra fills it, and
    ''' FiltrarItensOrdemCompra re-binds the order grid to it.
    ''' </summary>
    Dim Ds_Estoque_Filiais As New DataSet
    Dim Ds_Estoque_Filiais_Total As New DataSet
    Dim Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' Stays False until Shown has finished loading, so selection changes raised while the grids
    ''' are first bound do not filter the order grid.
    ''' </summary>
    Dim FormularioCarregado As Boolean
    ''' <summary>
    ''' Read from the user's settings on Shown. While it is False, Confirmar will not finish even
    ''' when every row is green.
    ''' </summary>
    Dim X_Importar_OC_Parcialmente As Boolean = False

    ''' <summary>
    ''' Takes the toolbar images from the main form's shared image list by index.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the logged-in user's staged items, ordered by material description, into
    ''' dgv_Pesquisa, and warns when there are none.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Dim By_Filtro As String
            Dim BsPesquisa As New BindingSource
            Dim Cd_Usuario As String
            Dim By_SQL As String

            Cd_Usuario = " (CD_USUARIO = " & Codigo_Usuario & ")"

            By_SQL = "SELECT * " & _
                     "FROM DBO.TMP_NFE_IMPORTAR_ITENS " & _
                     "WHERE (" & Cd_Usuario & ") " & _
                     "ORDER BY DS_MATERIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(By_SQL, Ds_Pesquisa, "TMP_NFE_IMPORTAR_ITENS", 0)
            BsPesquisa.DataSource = Ds_Pesquisa
            BsPesquisa.DataMember = Ds_Pesquisa.Tables("TMP_NFE_IMPORTAR_ITENS").TableName
            dgv_Pesquisa.DataSource = BsPesquisa
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & _
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            Cd_Usuario = String.Empty
            By_Filtro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Fills dgv_Ordem_Compra with the lines of the order typed on the importing form. The query it
    ''' runs depends on whether that order already has invoiced entries in the validation view.
    ''' </summary>
    Private Sub Get_Ordem_Compra()

        Try

            ' With no staged items there is nothing to compare, so the order grid keeps whatever
            ' it showed before.
            If dgv_Pesquisa.RowCount <= 0 Then
                Return
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            System.Windows.Forms.Application.DoEvents()
            Dim By_SQL As String = ""
            Dim Cd_Ordem_Compra As Long = 0
            ' A blank or non-numeric order number leaves Cd_Ordem_Compra at 0, so the filter
            ' becomes CD_ORDEM_COMPRA = 0.
            Long.TryParse(frm_Importar_NFe_NotaFiscal_Entrada.txt_Ordem_Compra.Text, Cd_Ordem_Compra)
            Dim By_Filtro As String = "CD_ORDEM_COMPRA = " & Cd_Ordem_Compra
            Dim BsPesquisa As New BindingSource

            Ds_Estoque_Filiais.Clear()

            frm_Principal.st_Status.Text = "Aguarde... Verificando Ordem de Compra."

            Application.DoEvents()
            Dim check As Long = Busca_Count("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA_VALIDACAO", By_Filtro)

            ' When earlier invoices exist, each line's balance is its ordered quantity minus its
            ' summed invoiced quantity. For example, 10 ordered with entries of 3 and 4 gives
            ' NR_QUANTIDADE_FATURADA 7 and NR_SALDO 3.
            If check > 0 Then
                By_SQL = "SELECT CD_ORDEM_COMPRA, " & _
                           "CD_IDENTIFICACAO, " & _
                           "CD_MATERIAL, " & _
                           "DS_MATERIAL, " & _
                           "NR_QUANTIDADE, " & _
                           "SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE_FATURADA, " & _
                           "(NR_QUANTIDADE - SUM(NR_QUANTIDADE_FATURADA)) AS  NR_SALDO, " & _
                           "VL_UNITARIO, " & _
                           "VL_TOTAL " & _
                      "FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA_VALIDACAO " & _
                     "WHERE " & By_Filtro & _
                  " GROUP BY CD_ORDEM_COMPRA, " & _
                           "CD_IDENTIFICACAO, " & _
                           "CD_MATERIAL, " & _
                           "DS_MATERIAL, " & _
                           "NR_QUANTIDADE, " & _
                           "VL_UNITARIO, " & _
                           "VL_TOTAL " & _
                  "ORDER BY DS_MATERIAL"

            Else
                ' When no invoices exist yet, the whole ordered quantity is the balance and the
                ' invoiced quantity is reported as 0.
                By_SQL = "SELECT CD_ORDEM_COMPRA, " & _
                    "CD_IDENTIFICACAO, " & _
                    "CD_MATERIAL, " & _
                    "DS_MATERIAL, " & _
                    "NR_QUANTIDADE, " & _
                    "0 AS NR_QUANTIDADE_FATURADA, " & _
                    "NR_QUANTIDADE AS NR_SALDO, " & _
                    "VL_UNITARIO, " & _
                    "VL_TOTAL " & _
               "FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS " & _
              "WHERE " & By_Filtro & _
           " ORDER BY DS_MATERIAL"

            End If

            Set_Data_Pesquisa(By_SQL, Ds_Estoque_Filiais, "SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA", 0)

            BsPesquisa.DataSource = Ds_Estoque_Filiais
            BsPesquisa.DataMember = Ds_Estoque_Filiais.Tables(0).TableName
            dgv_Ordem_Compra.DataSource = BsPesquisa

            By_SQL = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Re-binds the order grid to all order lines and adds a row filter for the given code.
    ''' ValoresItemDivergentes can only see the rows left visible here.
    ''' </summary>
    Private Sub FiltrarItensOrdemCompra(codigoMaterial As String)

        ' Does nothing until Shown completes, leaving the binding made by Get_Ordem_Compra
        ' untouched.
        If FormularioCarregado Then

            Dim BsPesquisa As New BindingSource
            BsPesquisa.DataSource = Ds_Estoque_Filiais
            BsPesquisa.DataMember = Ds_Estoque_Filiais.Tables(0).TableName

            ' Non-numeric codes and codes of zero or less leave the filter empty, showing the whole
            ' order. Otherwise the code matches CD_MATERIAL as a number or CD_IDENTIFICACAO as text.
            Dim valorCodigo As Double
            If Double.TryParse(codigoMaterial, valorCodigo) AndAlso valorCodigo > 0 Then
                BsPesquisa.Filter = String.Format("CD_MATERIAL = {0} or CD_IDENTIFICACAO = '{1}'", codigoMaterial, codigoMaterial)
            End If

            dgv_Ordem_Compra.DataSource = BsPesquisa

        End If
    End Sub

    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off auto-generation keeps both grids to their designer columns, whose names
            ' (the _OC ones on the order grid) the comparison code reads.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Ordem_Compra.Columns("NR_QUANTIDADE_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Compra.Columns("NR_SALDO_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Compra.Columns("NR_QUANTIDADE_FATURADA_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Compra.Columns("VL_TOTAL_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Compra.Columns("VL_UNITARIO_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Compra.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Clears the shared form-name and caller variables when the form closes.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' The configured exit key pressed without Shift closes the form. btn_Sair sends this
            ' same key.
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter moves focus onward through Enter_Tab, and Escape closes the form.
            Select Case Asc(e.KeyChar)
                Case 13
                    Call Enter_Tab(Me, e)
                Case 27
                    Me.Close()
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Alinha_Header()
            Carrega_Imagens()
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: both grids must be loaded before painting, because each row's colour
    ''' comes from matching it against the order grid.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            Pesquisar()
            Get_Ordem_Compra()
            PintarGridItensImportados()

            ' Ler as configurações do usuário.
            Dim Ds_Configuracoes_Usuario As DataSet = New DataSet

            Ds_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            ' Verifica se tem registro (O Select dá um Retorno vazio que falha o processamento a seguir.
            If Ds_Configuracoes_Usuario.Tables.Count > 0 Then
                If Ds_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Importar_OC_Parcialmente = CBool(Ds_Configuracoes_Usuario.Tables(0).Rows(0)("X_PERMITE_IMPORTAR_ORDEM_COMPRA_PARCIALMENTE").ToString)
                End If
            End If

            ' Set last, so selection-driven filtering only starts after the first load and
            ' painting are done.
            FormularioCarregado = True

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the importing form's Tag.
    ''' </summary>
    Private Sub cmd_Calcular_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Me.Close()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the current row, then stops on any row still coral. It reports OK only when every
    ''' row is green and partial import is permitted.
    ''' </summary>
    Private Sub btn_Confirmar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Confirmar.Click
        Try

            ' If the user obtains authorization, this may turn the current row green.
            Valida_Dados_OC()

            For by_i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                Dim Dv_Bl_Vl_Deduzir As Drawing.Color = dgv_Pesquisa.Rows(by_i).DefaultCellStyle.BackColor

                If Dv_Bl_Vl_Deduzir = Drawing.Color.LightCoral Then

                    ' Leaves without any message, so the form stays open.
                    Exit Sub

                End If

            Next

            If Not X_Importar_OC_Parcialmente Then

                MsgBox("USUÁRIO SEM PERMISSÃO DE IMPORTAR DADOS PARCIAIS!",
            MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1,
           My.Application.Info.Title)

            Else
                frm_Importar_NFe_NotaFiscal_Entrada.Tag = "OK"
                Me.Close()

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the selected staged item changes, narrows the order grid to its code. On the "Estoque
    ''' por Filial" tab, the order lines are reloaded first.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount > 0 Then
            Dim tituloAbaSelecionada = tab_Principal.SelectedTab.Text

            Select Case tituloAbaSelecionada
                Case "Estoque por Filial"
                    Get_Ordem_Compra()
            End Select

            FiltrarItensOrdemCompra(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)
        End If
    End Sub

    ''' <summary>
    ''' Checks only the current staged row. If it diverges, it shows a warning and opens
    ''' frm_Autoriza_Credito with this form recorded as the caller.
    ''' </summary>
    Public Sub Valida_Dados_OC()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando valor do Registro."

            Application.DoEvents()
            If ValoresItemDivergentes(dgv_Pesquisa.CurrentRow) Then

                Call MsgBox("Valor/Quantidade do Item É SUPERIOR ao Valor/Quantidade do Item da Ordem de Compra," & vbNewLine & _
                            " ou o Item Informado É DIFERENTE da Ordem de Compra vinculada.", _
                       MsgBoxStyle.Information, My.Application.Info.Title)

                Variaveis.frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' Read right after Centra_Pesquisa_Sem_Maximizar returns. If authorization was
                ' granted, the row turns green, so Confirmar no longer stops on it.
                If Variaveis.X_Autorizou_Credito Then

                    dgv_Pesquisa.CurrentRow.DefaultCellStyle.BackColor = Color.PaleGreen

                End If
            End If

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the order-grid filter so every staged row can find its order line, then returns True
    ''' at the first divergent row.
    ''' </summary>
    Private Function ExisteItensDivergentes() As Boolean

        ' 0 is not above zero, so no filter is set and every order line becomes visible.
        FiltrarItensOrdemCompra(0)

        For i As Integer = 0 To dgv_Pesquisa.RowCount - 1

            If ValoresItemDivergentes(dgv_Pesquisa.Rows(i)) Then
                Return True
            End If
        Next

        ' Once every row has matched, restores the filter for the currently selected staged row.
        FiltrarItensOrdemCompra(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value)

        Return False
    End Function

    ''' <summary>
    ''' A staged row diverges when no order line matches its code, or its quantity differs from the
    ''' order balance, or its unit value or total differs. Each comparison is exact: 5 units against
    ''' a balance of 5 at equal prices matches, while 6 against 5 diverges.
    ''' </summary>
    Private Function ValoresItemDivergentes(linhaXml As DataGridViewRow) As Boolean

        ' Tries the order's material-code column first and falls back to its identification
        ' column, so an item coded by either one is found.
        Dim linhaOrdemCompra = ObterItemEquivalenteOrdemCompra(linhaXml.Cells("CD_MATERIAL").Value, "CD_MATERIAL_OC")

        If IsNothing(linhaOrdemCompra) Then
            linhaOrdemCompra = ObterItemEquivalenteOrdemCompra(linhaXml.Cells("CD_MATERIAL").Value, "CD_IDENTIFICACAO")
        End If

        ' OrElse short-circuits, so the cells of linhaOrdemCompra are read only when a matching
        ' line was found.
        Return IsNothing(linhaOrdemCompra) OrElse
               QuantidadeItemDivergente(linhaXml.Cells("NR_QUANTIDADE").Value, linhaOrdemCompra.Cells("NR_SALDO_OC").Value) OrElse
               ValorUnitarioItemDivergente(linhaXml.Cells("VL_UNITARIO").Value, linhaOrdemCompra.Cells("VL_UNITARIO_OC").Value) OrElse
               ValoTotalItemDivergente(linhaXml.Cells("VL_TOTAL").Value, linhaOrdemCompra.Cells("VL_TOTAL_OC").Value)
    End Function

    ''' <summary>
    ''' Scans the rows the order grid currently shows, skipping DBNull cells. Returns the first row
    ''' whose cell text equals the code, or Nothing if none does.
    ''' </summary>
    Private Function ObterItemEquivalenteOrdemCompra(codigoMaterialXml As String, nomeColuna As String) As DataGridViewRow
        Return (From rw In dgv_Ordem_Compra.Rows.Cast(Of DataGridViewRow)().ToList()
                Where rw.Cells(nomeColuna).Value IsNot DBNull.Value AndAlso
                    Convert.ToString(rw.Cells(nomeColuna).Value) = codigoMaterialXml).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The grid cells arrive as Object and are converted to Decimal at the call.
    ''' </summary>
    Private Function QuantidadeItemDivergente(quantidadeXml As Decimal, quantidadeOrdemCompra As Decimal) As Boolean
        Return quantidadeXml <> quantidadeOrdemCompra
    End Function

    Private Function ValorUnitarioItemDivergente(valorUnitarioXml As Decimal, valorUnitarioOrdemCompra As Decimal) As Boolean
        Return valorUnitarioXml <> valorUnitarioOrdemCompra
    End Function

    Private Function ValoTotalItemDivergente(valoTotalXml As Decimal, valoTotalOrdemCompra As Decimal) As Boolean
        Return valoTotalXml <> valoTotalOrdemCompra
    End Function

    ''' <summary>
    ''' Colours every staged row by comparing it against the order grid's visible rows.
    ''' </summary>
    Private Sub PintarGridItensImportados()
        dgv_Pesquisa.Rows.Cast(Of DataGridViewRow)().ToList().ForEach(Sub(x)
                                                                          PintarLinhaGrid(x)
                                                                      End Sub)
    End Sub

    Private Sub PintarLinhaGrid(rowXml As DataGridViewRow)
        rowXml.DefaultCellStyle.BackColor = If(ValoresItemDivergentes(rowXml), Color.LightCoral, Color.PaleGreen)
    End Sub

    ''' <summary>
    ''' Checks all staged rows at once. On any divergence it asks for authorization and reports OK
    ''' or NOK accordingly; otherwise it reports OK. It closes the form in every case.
    ''' </summary>
    Private Sub ConfirmarTodos()

        If ExisteItensDivergentes() Then
            Call MsgBox("Valor total da Nota Fiscal/Quantidade de Itens É SUPERIOR ao Valor/Quantidade de Itens da Ordem de Compra," & vbNewLine & _
                            " ou os Itens Informados SÃO DIFERENTES da Ordem de Compra vinculada.", _
                       MsgBoxStyle.Information, My.Application.Info.Title)
            Variaveis.frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            frm_Importar_NFe_NotaFiscal_Entrada.Tag = If(Variaveis.X_Autorizou_Credito, "OK", "NOK")
        Else
            frm_Importar_NFe_NotaFiscal_Entrada.Tag = "OK"
        End If

        Me.Close()
    End Sub

    Private Sub btnConfirmaTodos_Click(sender As Object, e As EventArgs) Handles btnConfirmaTodos.Click
        Try
            ConfirmarTodos()

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When checked, removes the green rows so only divergent ones remain. When cleared, reloads
    ''' and repaints everything.
    ''' </summary>
    Private Sub cbInconsistencias_CheckedChanged(sender As Object, e As EventArgs) Handles cbInconsistencias.CheckedChanged
        If cbInconsistencias.Checked Then
            dgv_Pesquisa.Rows.Cast(Of DataGridViewRow)().Where(Function(x) x.DefaultCellStyle.BackColor = Color.PaleGreen).ToList().ForEach(Sub(x) dgv_Pesquisa.Rows.Remove(x))
        Else
            ' Repainting recomputes colours from the values alone, so rows turned green by
            ' authorization show coral again.
            RecarregarGrids()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both grids in the same order Shown uses, since painting needs the order grid
    ''' already loaded.
    ''' </summary>
    Private Sub RecarregarGrids()
        LimparGrid()
        Pesquisar()
        Get_Ordem_Compra()
        PintarGridItensImportados()
    End Sub

    ''' <summary>
    ''' Removes every row from both grids before the reload.
    ''' </summary>
    Private Sub LimparGrid()
        dgv_Pesquisa.Rows.Cast(Of DataGridViewRow)().ToList().ForEach(Sub(x) dgv_Pesquisa.Rows.Remove(x))
        dgv_Ordem_Compra.Rows.Cast(Of DataGridViewRow)().ToList().ForEach(Sub(x) dgv_Ordem_Compra.Rows.Remove(x))
    End Sub
End Class
