' Controls the item screen tied to frm_Orcamentos and the TBL_ORCAMENTOS_ITENS table. It sets
' which fields and toolbar buttons can be used for a new item, for an edit and for the settled
' state, opens the report, starts an edit and cancels one. Controla_Botoes is the hub: Alterar and
' Cancelar both end by calling it. It reads the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags from
' TbPermissoes and form-level switches for lot, warehouse, typed cost and currency. Starting a new
' item resets the screen snapshots in Vetor_Dados_Anterior and Vetor_Dados_Atual, and returning to
' the settled state compares them.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Lote
Imports Microsoft.Web.WebView2.Core
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    Dim TbOrcamentoItens As New ADODB.Recordset
    Dim TbOrcamento_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for the current user. Controla_Botoes and Relatorio read X_INCLUIR, X_EXCLUIR
    ''' and X_ALTERAR from its current record. ADO throws if the recordset is closed or has no
    ''' current row, so it must be open and positioned before either runs. Such an error ends in
    ''' Trata_Erros, and the buttons are left half configured.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Default warehouse code and description, copied into txt_Almoxarifado and lbl_Almoxarifado
    ''' when a new item starts. This only happens when the code is numeric, so the empty default
    ''' leaves those controls untouched.
    ''' </summary>
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Only matters when Usa_Controle_por_Almoxarifado is 1. In that case False keeps the warehouse
    ''' controls disabled in both the new and the edit modes.
    ''' </summary>
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    ''' <summary>
    ''' Kept as text even though it holds a number. When Controla_Botoes assigns the integer 0 to
    ''' it, VB converts that to "0".
    ''' </summary>
    Dim Vl_Unitario_Condicao_Especial As String = "0"
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Private X_Cod_Identificacao_OBS As Boolean = False
    Dim X_Sugerir_OBS_NF As Boolean = True
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Dim Pr_Comissao_Item As String = ""
    Private X_Validar_Comissao_Tabela_Preco As Boolean = False
    Private Nr_Registro_Ultimas_Vendas As String = ""
    Private Cod_Tabela_Preco_Validar As String = ""
    Dim Pr_Indice_Forma_Pagamento As String = ""
    Dim Nr_Metodo_Calculo_Indice_Forma_Pagamento As String = ""
    ''' <summary>
    ''' Switches Panel18, txt_VlCusto and lab_VlCusto between visible and hidden in both the new and
    ''' the edit modes.
    ''' </summary>
    Private X_Utiliza_Custo_Digitado As Boolean = False
    Private X_Nome_Venda_Produto As Boolean = False

    Private Cod_Vendedor_Indicador As String = ""
    Friend Cod_CME As String = ""
    Private Ds_CME As String = ""
    ''' <summary>
    ''' Each form instance builds its own repository over the shared instance returned by
    ''' RepositorioBaseEmpresarial.ObterInstancia.
    ''' </summary>
    Private _usuarioRepositorio As IUsuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Dim Ds_UF_Entidade As String = ""
    Dim Pr_Reducao_ICMS As String = "0"
    Dim Aliquota_Margem_ST As String = "0"
    Dim Aliquota_ICMS As String = "0"
    Dim Aliquota_ICMS_ST As String = "0"
    ''' <summary>
    ''' Declared as String but initialised with the number 0, which VB converts implicitly to "0".
    ''' </summary>
    Private Al_PIS As String = 0
    Private Al_COFINS As String = 0

    Dim gerarObservacao As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Bloquear_Janela_Orcamento As Boolean = False

    Dim X_Permite_Desconto_Item_Promocao As Boolean = False
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean = False
    Private Nr_Largura_Minima_Produto As String = "0"
    Private Nr_Altura_Minima_Produto As String = "0"
    Private Nr_Metro_Quadrado_Minimo_Produto As String = "0"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copies icons from the shared frm_Principal.img_Menus list by position. Index 96 needs at
    ''' least 97 images in that list. If any index is out of range, the exception goes to
    ''' Trata_Erros and the icons after the failing one stay unset.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the screen into one mode: 1 starts a new item, 3 edits the loaded item, and 4 returns
    ''' to the settled state after saving or loading. Every branch is gated by the permission flags.
    ''' After the Select, the unit-value, lot, delete and FCP-ST rules are applied last, so they
    ''' override anything the branches set.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the window repaint so the waiting message shows before the slower configuration
            ' work starts.
            System.Windows.Forms.Application.DoEvents()
            Me.Tag = ""

            ' 1- iniciar
            ' 2- consultar
            ' 3- alterar
            ' 4- cancelar

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' With no include, delete or alter right, all fields go to mode 2 and the edit
                ' buttons are disabled. The Select and the unit-value permission step are skipped,
                ' but the lot check and the final status lines after End If still run.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' No case handles command 2. For that value only HabilitarValorUnitario runs
                ' inside this branch.
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Configura_Campos(Me)
                        ' This block decides the final state of btn_Excluir and overrides what the
                        ' X_INCLUIR test above set. For example, a user with include but no delete
                        ' right ends with delete disabled.
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                            btn_Excluir_Item.Enabled = True
                            btn_Excluir_Multiplos.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                            btn_Excluir_Item.Enabled = False
                            btn_Excluir_Multiplos.Enabled = False
                        End If

                        ' Resetting both snapshots to one element matters later. The Length > 1
                        ' test in command 4 then skips the history call on the first save of a new
                        ' item and only starts comparing from the next save.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        X_Produto_Condicao_Especial = False
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        Ds_Mensagem_Promocao = ""

                        lbl_Tabela_Preco.Text = ""
                        lbl_Tabela_Preco_Nome.Text = ""

                        Cod_Tabela_Preco_Validar = ""

                        ed_VlTotal_Liquido_Item.Text = 0

                        Cod_CME = ""
                        Ds_CME = ""

                        Pr_Comissao_Item = ""

                        Vl_Unitario_Condicao_Especial = 0

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ed_VlTotal_Media_Lucro.Enabled = False
                        ed_VlTotal_Media_Margem.Enabled = False
                        ed_PrTotal_Media_Margem.Enabled = False

                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        ' Computes the next item number with Busca_MaxItem over items whose
                        ' CD_ORCAMENTO equals the parent form's lbl_Cod. The parent form must
                        ' already show its code.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " + frm_Orcamentos.lbl_Cod.Text)

                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False

                        'ValorUnitario
                        If X_Altera_Valor_Orcamento = False Then
                            txt_VlUnitario.Enabled = False
                            txt_VlUnitario_Moeda.Enabled = False
                        Else
                            txt_VlUnitario.Enabled = True
                            txt_VlUnitario_Moeda.Enabled = True
                        End If

                        ' The currency test overrides the X_Altera_Valor_Orcamento choice above
                        ' for txt_VlUnitario_Moeda. A numeric txt_Moeda on the parent form always
                        ' enables currency entry and disables txt_ValorUnitarioSt.
                        If IsNumeric(frm_Orcamentos.txt_Moeda.Text) = True Then
                            txt_ValorUnitarioSt.Enabled = False
                            txt_VlUnitario_Moeda.Enabled = True
                            lab_VlUnitario_Moeda.Enabled = True

                        Else
                            txt_ValorUnitarioSt.Enabled = True
                            txt_VlUnitario_Moeda.Enabled = False
                            lab_VlUnitario_Moeda.Enabled = False

                        End If
                        ' Keeps the grid's currency columns in step with whether currency entry is
                        ' active, so they are hidden whenever txt_VlUnitario_Moeda is disabled.
                        If txt_VlUnitario_Moeda.Enabled = False Then
                            txt_ValorUnitarioSt.Enabled = True
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                        Else
                            txt_ValorUnitarioSt.Enabled = False
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                        End If
                        'Fim ValorUnitario

                        Formata_Campos()

                        ' Lot controls follow the global Usa_Controle_por_Lote setting. The
                        ' _loteServico call at the end of this procedure can still adjust them for
                        ' the current product.
                        If Usa_Controle_por_Lote = 1 Then
                            txt_Lote.Enabled = True
                            lbl_Lote.Enabled = True
                            btn_Lote.Enabled = True
                            lkb_Lote.Enabled = True
                        Else
                            txt_Lote.Enabled = False
                            lbl_Lote.Enabled = False
                            btn_Lote.Enabled = False
                            lkb_Lote.Enabled = False
                        End If

                        ' Warehouse fields are usable only when warehouse control is on and
                        ' X_Permitir_Usuario_Almoxarifado also allows it.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado = True Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lab_Almoxarifado.Enabled = True
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lab_Almoxarifado.Enabled = False
                        End If

                        If X_Utiliza_Custo_Digitado = True Then
                            Panel18.Visible = True
                            txt_VlCusto.Visible = True
                            lab_VlCusto.Visible = True
                        Else
                            Panel18.Visible = False
                            txt_VlCusto.Visible = False
                            lab_VlCusto.Visible = False
                        End If

                        ' Pre-fills the default warehouse only when its code is numeric. An empty
                        ' or non-numeric default leaves the current text as it is.
                        If IsNumeric(Cod_Almoxarifado_Padrao) = True Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        Carrega_Dados_Cabecalho()

                        ' The payment-linked discount is applied only when X_Usa_Desconto_Valor is
                        ' set. Command 3 repeats this step.
                        If X_Usa_Desconto_Valor = True Then
                            Usar_Desconto_Vinculado_Forma_Pagamento()
                        End If

                        txt_DescCampo = ""
                        frm_Principal.ErrorProvider.Clear()


                    ' Unlike command 1, editing does not reset the snapshots, the promotion state
                    ' or the item number, so the values already loaded stay in place. Without
                    ' X_ALTERAR nothing in this case runs, and only the trailing steps apply.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                                btn_Excluir_Item.Enabled = True
                                btn_Excluir_Multiplos.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                                btn_Excluir_Item.Enabled = False
                                btn_Excluir_Multiplos.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            'Valor Unitario
                            If X_Altera_Valor_Orcamento = False Then
                                ' Here txt_ValorUnitarioSt is enabled when the unit value itself
                                ' is locked. The currency test below can still disable it again.
                                txt_ValorUnitarioSt.Enabled = True
                                txt_VlUnitario.Enabled = False
                                txt_VlUnitario_Moeda.Enabled = False
                            Else
                                txt_ValorUnitarioSt.Enabled = False
                                txt_VlUnitario.Enabled = True
                                txt_VlUnitario_Moeda.Enabled = True
                            End If

                            If IsNumeric(frm_Orcamentos.txt_Moeda.Text) = True Then
                                txt_ValorUnitarioSt.Enabled = False
                                txt_VlUnitario_Moeda.Enabled = True
                                lab_VlUnitario_Moeda.Enabled = True

                            Else
                                txt_ValorUnitarioSt.Enabled = True
                                txt_VlUnitario_Moeda.Enabled = False
                                lab_VlUnitario_Moeda.Enabled = False

                            End If
                            If txt_VlUnitario_Moeda.Enabled = False Then
                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False

                            Else
                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True

                            End If
                            'Fim ValorUnitario

                            If Usa_Controle_por_Lote = 1 Then
                                txt_Lote.Enabled = True
                                lbl_Lote.Enabled = True
                                btn_Lote.Enabled = True
                                lkb_Lote.Enabled = True
                            Else
                                txt_Lote.Enabled = False
                                lbl_Lote.Enabled = False
                                btn_Lote.Enabled = False
                                lkb_Lote.Enabled = False
                            End If

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado = True Then
                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    lab_Almoxarifado.Enabled = True
                                Else
                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    lab_Almoxarifado.Enabled = False
                                End If
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If

                            If X_Utiliza_Custo_Digitado = True Then
                                Panel18.Visible = True
                                txt_VlCusto.Visible = True
                                lab_VlCusto.Visible = True
                            Else
                                Panel18.Visible = False
                                txt_VlCusto.Visible = False
                                lab_VlCusto.Visible = False
                            End If

                            If X_Usa_Desconto_Valor = True Then
                                Usar_Desconto_Vinculado_Forma_Pagamento()
                            End If

                            ed_VlTotal_Media_Lucro.Enabled = False
                            ed_VlTotal_Media_Margem.Enabled = False
                            ed_PrTotal_Media_Margem.Enabled = False

                        End If

                    ' Settled state: fields go read-only, and Novo, Editar and the delete buttons
                    ' follow their permission flags. The promotion data is then refreshed and the
                    ' screen snapshot is taken.
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                            btn_Excluir_Item.Enabled = True
                            btn_Excluir_Multiplos.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                            btn_Excluir_Item.Enabled = False
                            btn_Excluir_Multiplos.Enabled = False
                        End If
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' The last argument, False, differs from the True that Alterar passes.
                        ' Here the real txt_VlUnitario box is handed over, not a copy.
                        Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Orcamentos.txt_FrPagto.Text, frm_Orcamentos.txt_DtEmissao.Text, txt_VlUnitario, _
                        X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' History is only passed on when a previous snapshot exists. Trace: after
                        ' a new item, Anterior has one element, so nothing is sent. On the save
                        ' after a later edit, Anterior holds the earlier capture and both arrays
                        ' go to Grava_Vetor_Dados_Tela with lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORCAMENTOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current capture becomes the baseline that the next settled state is
                        ' compared against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        'ValorUnitarioSt
                        txt_ValorUnitarioSt.Enabled = False

                End Select
                ' Runs after every case and overrides the txt_VlUnitario enabling set above. The
                ' final state comes from the user's database flag, not from
                ' X_Altera_Valor_Orcamento.
                HabilitarValorUnitario()
            End If

            ' Runs even in the read-only branch, so lot controls are adjusted for the product
            ' currently shown in every mode.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, lkb_Lote, txt_Lote, lbl_Lote, btn_Lote, False)

            st_Status.Text = "Pronto."
            ' Placed last so that, when StatusOrcamento is 2, delete stays disabled whatever the
            ' permission flags set earlier.
            If StatusOrcamento = 2 Then btn_Excluir.Enabled = False
            ed_VlFcpSt.Enabled = False
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enables txt_VlUnitario only when the user's row in TBL_USUARIOS allows changing the value.
    ''' The database is queried on every call.
    ''' </summary>
    Private Sub HabilitarValorUnitario()
        If ObterPermissaoValorUnitarioUsuario() Then
            txt_VlUnitario.Enabled = True
        Else
            txt_VlUnitario.Enabled = False
        End If
    End Sub
    Private Function ObterPermissaoValorUnitarioUsuario() As Boolean
        ' The user code is interpolated into the SQL text, and False is passed as the value to
        ' fall back on, so the field stays locked unless the flag reads true.
        Return retornarValorConsulta(Of Boolean)($"SELECT X_ALTERA_VALOR_ORCAMENTO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", False, False)
    End Function

    ''' <summary>
    ''' Panel visibility simply mirrors exibirMediaMargemLucro each time this runs.
    ''' </summary>
    Private Sub VisualizarMediaMargemLucro()
        'Estatistica-Menu Informações Itens
        pnl_Media_Valores.Visible = exibirMediaMargemLucro

        'Fim Estatistica
    End Sub
    ''' <summary>
    ''' Makes sure the item is saved before printing. It then sets Ds_Formula_Relatorio to filter
    ''' SEL_ORCAMENTOS by ed_Orcamento and opens rel_Orcamento.lay. The formula must be set before
    ''' Centra_Relatorio is called.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_ID.Text) = True Then
                ' An unsaved item is saved first. If lbl_ID is still not numeric afterwards, the
                ' save did not produce an ID and printing is abandoned.
                Gravar(0, False)
                If Not IsNumeric(lbl_ID.Text) = True Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' btn_Editar is disabled while the screen is in new or edit mode. Only then is
                    ' the user, if allowed to alter, asked whether to save before printing.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0, False)
                        End If
                    End If
                End If
            End If


            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS.CD_ORCAMENTO} = " + Me.ed_Orcamento.Text

            Centra_Relatorio( _
             "rel_Orcamento.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Starts editing the loaded item. Each guard returns early: disabled edit button, status or
    ''' permission checks, an overdue parent due date, or the allowed-days limit from the
    ''' registration date. Only after all of them pass are the promotion value, the mode switch and
    ''' the lot reload applied.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' Checks the button state so that other ways of calling this cannot bypass the mode
            ' rules set by Controla_Botoes.
            If Not btn_Editar.Enabled Then Exit Sub

            If Not ValidarEdicaoPermissaoSituacao("ALTERAR") Then Exit Sub

            If Not ValidarPermissaoAdicionarAlterarItens() Then
                Exit Sub
            End If

            If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) = True Then Exit Sub

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            'Trava de Range(0) Desistencia Promocional para que seja exibidi valor 0 de Desconto para o Item
            Dim Desistencia_Promo As Decimal
            ' A non-numeric unit value gives 0. For example, "abc" becomes 0 and "10" becomes 10.
            Decimal.TryParse(txt_VlUnitario.Text, Desistencia_Promo)
            ' A temporary TextBox holds the parsed value so Get_Produto_Promocao works on a copy
            ' and not on txt_VlUnitario. Its return value then replaces the real field's text.
            Dim tb_Desistencia_Promo = New TextBox()
            tb_Desistencia_Promo.Text = Desistencia_Promo

            txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Orcamentos.txt_FrPagto.Text, frm_Orcamentos.txt_DtEmissao.Text, tb_Desistencia_Promo, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

            ' The mode switch comes after the promotion value is set, so command 3's enabling
            ' rules apply to the updated value.
            Controla_Botoes(3)

            X_Alteracao_Item = True

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

            ' Fills LotesIndisponiveis for this order's items so lot quantities can be checked
            ' while editing.
            CarregarLotesQuantidadeIndisponivel(Me.ed_Orcamento.Text, "TBL_ORCAMENTOS_ITENS", LotesIndisponiveis)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes in one of two ways. A saved item (numeric lbl_ID) is reloaded
    ''' through Localizar using ed_Item. An unsaved one has its fields reset with Type_Cast, the
    ''' last-sales grid cleared, and new-item mode restarted.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Carrega_Grid_Ultima_Venda(0)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#Region "Variáveis Globais"
    'Array
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Both arrays start with a single element. Command 4 relies on that length to tell a real
    ''' earlier snapshot from the reset state.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Editou As Boolean = False
    Dim X_Alteracao_Item As Boolean = False
    'Boolean
    Dim X_Usa_Desconto_Valor As Boolean = False

    Private X_Retornou_Pesquisa_Produto As Boolean = False
    Private X_Metodo_Calculo_Margem As Boolean = False
    Private UtilizarMetodoGlobalCalculoMargem As Boolean = False
    Private UsaControleLote As Boolean = False
    ''' <summary>
    ''' Filled by Alterar through CarregarLotesQuantidadeIndisponivel and replaced on each edit.
    ''' </summary>
    Private LotesIndisponiveis As New List(Of Produto)
    Private CamposCalculoInterno As New CamposCalculoValorUnitarioSt


#End Region

#Region "Propriedades"
    Private _possuiCondicaoEspecial As Boolean = False
    Private _materialRepositorio As IMaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private AlmoxarifadoRepositorio As IAlmoxarifadoRepositorio = New AlmoxarifadoRepositorio
    Private _empresaRepositorio As Mivorio.Empresarial.Repositorio.Interfaces.IEmpresaRepositorio = New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Dim controlarLiberacaoDesconto As Boolean = False
#End Region
End Class
