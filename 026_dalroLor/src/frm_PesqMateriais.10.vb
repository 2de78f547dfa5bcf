' Code for a materials search form: one handler reacts to the choice of search field, one passes
' lost-focus handling to SemFocus, and the Load handler prepares the form. Load builds the data
' context, repository and purchase configuration service, loads three stock indicator images, and
' applies the saved column settings to both stock grids. It then shows or hides controls according
' to the calling form (frm_Chamou) and the search mode (frm_Nome). Errors in both Try blocks go to
' Trata_Erros with the handler's name attached.
Imports System.Drawing.Imaging
Imports System.Linq.Expressions
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels.Startup
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' Field indexes 0 and 3 disable the method combo, and every other index enables it.
            Select Case cmb_Campos.SelectedIndex
                Case 0, 3
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            ' The search text is cleared and refocused, so a term typed for the previous field is
            ' never kept for the new one.
            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch ex As Exception
            Trata_Erros(ex.Message _
                        & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub frm_PesqMateriais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            btnConfigurarColunasGrid.Visible = Variaveis.X_Permitir_Configurar_Colunas

            ' The context comes from the Ninject kernel, and the service is built with it plus the
            ' user, branch and company codes converted by CInt.
            _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _compraConfiguracaoServico = New CompraConfiguracaoServico(_contextoIoc, CInt(Codigo_Usuario), CInt(Codigo_Filial), CInt(Codigo_Empresa))

            Alinha_Header()
            Carrega_Configuracoes_Filial()

            Me.img_Estoque_Green = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.green.png"))
            Me.img_Estoque_Yellow = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.yellow.png"))
            Me.img_Estoque_Red = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.red.png"))

            ConfigurarExibicaoColunasGrid(Me.Name, Me.dgv_Estoque, True)
            ConfigurarExibicaoColunasGrid(Me.Name, Me.dgv_Estoque_Totais, True)

            Dim ds_Configuracoes As New DataSet

            ds_Configuracoes = Funcoes.Get_Configuracoes_Padrao_Sistema()

            ' X_Exibir_Estoque is read only when a first table with at least one row exists, and
            ' otherwise keeps its current value. CBool accepts text such as "True" or "False", and
            ' other text throws into the Catch below.
            If ds_Configuracoes.Tables.Count > 0 Then
                If ds_Configuracoes.Tables(0).Rows.Count > 0 Then
                    Me.X_Exibir_Estoque = CBool(ds_Configuracoes.Tables(0).Rows(0).Item("X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS").ToString())
                End If
            End If

            ' An empty caller name is replaced by the mode name, so the Equals calls below always
            ' run on a string.
            If String.IsNullOrEmpty(frm_Chamou) Then
                frm_Chamou = frm_Nome
            End If

            Me.pnl_Estoque.Visible = X_Exibir_Estoque

            Me.btn_ExibirProdutos.Visible = frm_Chamou.Equals("frm_NotaFiscal_Entrada_Itens") _
                                            Or frm_Chamou.Equals("frm_Rel_Materiais") _
                                            Or frm_Chamou.Equals("frm_Rel_Faturamento") _
                                            Or frm_Chamou.Equals("frm_Materiais")

            ' In the three ObterProduto modes, the filter panel shrinks to 30 pixels and the
            ' search button is hidden.
            If Funcoes.Contains(frm_Nome, New String() {"ObterProduto", "ObterProdutoServico", "ObterProdutoTroca"}) Then
                Me.pnl_Filtros_Pesquisa.Height = 30
                Me.btn_Pesquisar.Visible = False
            Else
                Me.btn_Pesquisar.Visible = True
            End If

            Select Case frm_Nome


                Case "frm_Compras_Cotacao_Itens"

                    Dim campoPrecoFornecedor = "COMPRAS FORNEC. ATUAL"

                    ' Either branch leaves the supplier price field in the list exactly once and
                    ' as its last item.
                    If Not Me.cmb_Campos.Items.Contains(campoPrecoFornecedor) Then
                        Me.cmb_Campos.Items.Add(campoPrecoFornecedor)
                    Else
                        Me.cmb_Campos.Items.Remove(campoPrecoFornecedor)
                        Me.cmb_Campos.Items.Add(campoPrecoFornecedor)
                    End If

                Case "frm_Pedidos_Conferencia_Entrega"
                    ' In delivery conference mode, a search runs as soon as the form loads, after
                    ' the repository and service above exist.
                    Call Pesquisar(False)

            End Select

            ' Each column's visibility and width is copied to the totals grid so the two grids
            ' line up. The loop indexes the totals grid by the stock grid's column count, so the
            ' totals grid needs at least as many columns.
            For i As Integer = 0 To Me.dgv_Estoque.ColumnCount - 1
                Me.dgv_Estoque_Totais.Columns(i).Visible = Me.dgv_Estoque.Columns(i).Visible
                Me.dgv_Estoque_Totais.Columns(i).Width = Me.dgv_Estoque.Columns(i).Width
            Next

            ' DoubleBuffered is not public on DataGridView, so it is set on the search grid
            ' through reflection.
            Call GetType(DataGridView).InvokeMember(
                "DoubleBuffered",
                Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty,
                Nothing,
                Me.dgv_Pesquisa,
                New Object() {True}
            )

        Catch ex As Exception
            Trata_Erros(ex.Message _
                        & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
