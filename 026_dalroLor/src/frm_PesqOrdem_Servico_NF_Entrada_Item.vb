''' <summary>
''' A search form that lists material items from incoming invoices tied to one service order, bound
''' to a grid with a navigation bar. On Shown it loads images, tips and saved settings, then records
''' which form opened it in frm_Detalhamento. It then runs Pesquisar, which builds a filter, queries
''' the SEL_ORDEM_SERVICO_NF_ENTRADA_ITENS view and binds the result to both the grid and the
''' navigation bar. The form shares state with other forms through Variaveis.frm_Nome and
''' Variaveis.frm_Chamou, and clears both when it closes.
''' </summary>
Public Class frm_PesqOrdem_Servico_NF_Entrada_Item

#Region "Variaveis Locais"

    ''' <summary>
    ''' Name of the calling form, captured once in Shown; Pesquisar uses it to choose which form's
    ''' order code narrows the query.
    ''' </summary>
    Dim frm_Detalhamento As String = ""

#End Region

#Region " Procedimentos "

    ''' <summary>
    ''' Takes button icons by fixed position from the main form's shared image list, so reordering
    ''' that list changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            'Adiciona Imagens
            Nav_Bar.ImageList = frm_Principal.img_Menus
            ' An index outside the list throws, and the Catch reports it, leaving the remaining
            ' buttons without images.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the filter, runs the query, binds the result and reports an empty result; Shown and
    ''' the search shortcut both call it.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            'Verifica Origem
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome

            'Verifica Pesquisa
            Dim Str_Filtro As String
            ' Created fresh on each search, so every run replaces the previous binding rather than
            ' adding to it.
            Dim DsT_Dados As New DataSet
            Dim BS_Dados As New BindingSource
            Str_Filtro = "(CD_MATERIAL > 0)"

            Dim Str_Sql As String
            ' Any other caller gets no order condition, only CD_MATERIAL > 0. With lbl_Cod.Text =
            ' "57" the filter becomes "(CD_MATERIAL > 0) AND (CD_ORDEM_SERVICO = 57)"; Val turns
            ' non-numeric text into 0, so a blank label filters on order 0.
            Select Case frm_Detalhamento
                Case "frm_Ordem_Servico"
                    Str_Filtro = Str_Filtro + " AND " + "(CD_ORDEM_SERVICO = " + CLng(Val(frm_Ordem_Servico.lbl_Cod.Text)).ToString() + ")"
                Case "frm_Ordem_Servico_Simplificado"
                    Str_Filtro = Str_Filtro + " AND " + "(CD_ORDEM_SERVICO = " + CLng(Val(frm_Ordem_Servico_Simplificado.lbl_Cod.Text)).ToString() + ")"
            End Select


            'Monta Filtro
            Str_Filtro = Procedures.Filtro_Binding_Source_Pesquisa(Str_Filtro)

            'Monta Sql
            Str_Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_NF_ENTRADA_ITENS " + _
                      "WHERE (" + Str_Filtro + ") " + _
                      "ORDER BY DT_ENTRADA DESC"


            'Inicia Consulta
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query holds the UI thread.
            System.Windows.Forms.Application.DoEvents()
            Call Procedures.Loading_Inicia(False)

            'Cria o DataSet de Trabalho
            Call Procedures.Set_Data_Pesquisa(Str_Sql, DsT_Dados, "SEL_ORDEM_SERVICO_NF_ENTRADA_ITENS", 0)

            'Exibe os Dados
            BS_Dados.DataSource = DsT_Dados
            ' The table name must match the one passed to Set_Data_Pesquisa; Tables returns
            ' Nothing for an unknown name, and the resulting exception lands in the Catch.
            BS_Dados.DataMember = DsT_Dados.Tables("SEL_ORDEM_SERVICO_NF_ENTRADA_ITENS").TableName
            Call Procedures.Ordenar_Dados_Configuracao_Usuario(BS_Dados)
            Nav_Bar.BindingSource = BS_Dados
            dgv_Pesquisa.DataSource = BS_Dados
            ' An empty result only shows a message; the empty binding stays in place.
            If dgv_Pesquisa.RowCount = 0 Then
                Call MsgBox("Nenhum Registro Localizado." + vbCr + "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            'Encerra Escopo da Pesquisa
            Call Procedures.Loading_Fim(False)
            Str_Filtro = String.Empty
            Str_Sql = String.Empty
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs from Load, before any data is bound, so the column names used here must already exist
    ''' on the grid at that point.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            'Centraliza
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Direita
            dgv_Pesquisa.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Keeps later data binding from adding columns beyond those already on the grid.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Eventos do Formulário "

    ''' <summary>
    ''' Clearing the shared names means the next form that opens finds frm_Chamou empty and fills it
    ''' from its own frm_Nome.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_NF_Entrada_Item_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            'Limpa Variaveis
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_PesqOrdem_Servico_NF_Entrada_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            'Botão Pesquisar
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Pesquisar()
            End If

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Enter is marked handled so it does nothing here; Esc closes the form.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_NF_Entrada_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            'Finaliza Formulário
            Select Case Asc(e.KeyChar)

                'Enter
                Case 13
                    e.Handled = True

                    'Esc
                Case 27
                    Me.Close()

            End Select

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_PesqOrdem_Servico_NF_Entrada_Item_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Alinha_Header()
    End Sub

    ''' <summary>
    ''' The order matters: frm_Detalhamento must be set from Variaveis.frm_Nome before Pesquisar
    ''' runs, or the order filter is skipped.
    ''' </summary>
    Private Sub frm_PesqOrdem_Servico_NF_Entrada_Item_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            'Carrega Imagens
            Call Carrega_Imagens()

            'Carrega Dicas Forms
            Call Procedures.Dicas_BarraMenu(Me, Nav_Bar)

            'Carrega Configuracoes
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            'Verifica Origem
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome
            frm_Detalhamento = Variaveis.frm_Nome

            'Carrega Rotinas
            Call Pesquisar()

            'Maximiza a Tela
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Atalhos & BarraMenu "

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Rather than calling Pesquisar directly, the button sends the configured search key
            ' as a keystroke, so the search runs through the same keyboard path as the shortcut.
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) + "}")

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            Me.Close()

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Passes the view name that Pesquisar queries, so the information shown refers to the same
    ''' source as the grid.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            'Chama
            Call Procedures.Informacao_Tabelas(Me, "", "SEL_ORDEM_SERVICO_NF_ENTRADA_ITENS")

        Catch ex As Exception

            'Trata Erro
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

End Class
