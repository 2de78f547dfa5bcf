' Sets which item fields and menu buttons the user may use on this invoice-item form, and runs the
' menu actions that change that state. The permission query fills TbPermissoes from the user's row
' for this form. Controla_Botoes then reads its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields,
' together with global settings, to put the form into inclusion (1), edit (3) or cancelled/view
' (4) mode, so TbPermissoes must already be open before it runs. Alterar, Cancelar and Relatorio
' are the menu actions that reach Controla_Botoes or save the record first. The
' Vetor_Dados_Anterior and Vetor_Dados_Atual pair is shared state: inclusion resets it, and cancel
' compares the two and rolls the current one forward to record changes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Math
Imports System.Reflection
Imports ADODB
Imports Microsoft.VisualBasic.CallType
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.LoteEntities
Imports Mivorio.Empresarial.Negocios.Implementacao
Imports System.Drawing.Drawing2D
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Entities.SpedEntities
Imports Mivorio.Empresarial.Bibliotecas.FiscalBibliotecas
Imports Mivorio.Empresarial.Entities.LoteWrappers
Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Rotinas Permissão de Acesso do menu"

    ''' <summary>
    ''' Opens TbPermissoes with the row for this form and the logged-in user, and adds a read-only
    ''' marker to the window title when the user holds none of the three rights. Any error goes to
    ''' Trata_Erros instead of being raised.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text paint before the blocking database query starts.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'adUseClient
            End With

            ' The row is keyed on Me.Name and Codigo_Usuario, so the permissions found depend on
            ' the form's design-time Name staying unchanged.
            Dim ss_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, ss_Sql)

            ss_Sql = ""

            ' The marker is added only when all three flags are False. A single True right keeps
            ' the normal title. The fields are read from the current row, so the query is expected
            ' to return a row.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + (MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Function

#End Region

#Region "Rotinas Menu"

    ''' <summary>
    ''' Assigns the menu icons by position in frm_Principal's shared image lists. Each index has to
    ''' match the order of images in those lists, so reordering a list changes which icon every
    ''' button shows. The blocked-record icon comes from a separate list.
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
            btn_VerificarEstoque_Itens_NF.Image = frm_Principal.img_Menus.Images(102)
            btn_Registro_Bloqueado_Edicao.Image = frm_Principal.img_Registro_Bloqueado.Images(0)
            btnCustos.Image = frm_Principal.img_Menus.Images(69)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the form into a mode chosen by Comando: 1 is inclusion, 3 is edit, 4 is cancel/view.
    ''' Any other value skips the Select Case but still runs the final status, Excluir lock and
    ''' vendor steps.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' The form's Tag is cleared at the start of every mode change.
            Me.Tag = ""

            ' A user with none of the three rights gets a fully locked form whatever Comando asks
            ' for. Habilita_Campo mode 2 is always paired with Save disabled, and mode 1 with Save
            ' enabled.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 ' Inclusão
                        If (TbPermissoes("X_INCLUIR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' This Excluir setting is overwritten a few lines below by the
                            ' X_EXCLUIR check.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' If Set_Registro_Bloqueado returns True, the method returns at once. The
                        ' remaining inclusion setup, the "Pronto." status, the Excluir lock and
                        ' the vendor enabling are all skipped.
                        If Set_Registro_Bloqueado(True, 1, TbNotaFaturamentoCabecalho, Me) Then Exit Sub
                        Call Configura_Campos(Me)

                        If TbPermissoes("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                            btn_Excluir_Item.Enabled = True
                            btn_Excluir_Multiplos.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                            btn_Excluir_Item.Enabled = False
                            btn_Excluir_Multiplos.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes
                        ' Vetor_Dados_Anterior.Length equal 1. The next Case 4 therefore skips the
                        ' history write, because a new item has no earlier state to compare
                        ' against.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' The unit-price fields are configured for the currency typed in the
                        ' parent invoice form's header.
                        Call ControlarValoresUnitarios(Me.txt_VlUnitario, Me.txt_VlUnitario_Moeda, Me.txt_ValorUnitarioSt, frm_Notas_Faturamento.txt_Moeda.Text)

                        ' Promotion state, price-table labels and ST aliquot/margin left over from
                        ' the previous item are reset, so they do not carry into the new item.
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        Ds_Mensagem_Promocao = ""
                        lbl_Tabela_Preco.Text = ""
                        lbl_Desconto_especial.Text = ""
                        lbl_Tabela_Preco_Nome.Text = ""
                        Cod_Tabela_Preco_Validar = ""
                        Me.txt_AliquotaICMS_ST.Text = 0
                        Me.txt_PrMargem_ST.Text = 0

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        txt_VlDesconto.Enabled = X_Permite_Desconto_Item
                        txt_PrDesconto.Enabled = X_Permite_Desconto_Item

                        If txt_Produto.Enabled = True Then
                            txt_Produto.Focus()
                        End If

                        ' A new item starts with a delivered quantity of 1.
                        txt_NrQuantidade_Entregue.Text = 1

                        If X_Comissao_NF = True Then
                            txt_PrComissao.Enabled = True
                        Else
                            txt_PrComissao.Enabled = False
                        End If

                        txt_Aliquota_ICMS.Enabled = True
                        lab_Aliquota_ICMS.Enabled = True

                        ' The CME and ICMS-aliquot controls are gated only when Codigo_Usuario is
                        ' nonzero. With user 0 they keep the state already set, so the ICMS
                        ' aliquot stays enabled from just above.
                        If Codigo_Usuario <> 0 Then
                            If X_Altera_CME = True Then
                                lkb_CME.Enabled = True
                            Else
                                lkb_CME.Enabled = False
                            End If

                            If X_Altera_CME = True Then
                                txt_CME.Enabled = True
                            Else
                                txt_CME.Enabled = False
                            End If

                            If X_Altera_CME = True Then
                                btn_CME.Enabled = True
                            Else
                                btn_CME.Enabled = False
                            End If

                            If X_Altera_ICMS = True Then
                                txt_Aliquota_ICMS.Enabled = True
                            Else
                                txt_Aliquota_ICMS.Enabled = False
                            End If

                            If X_Altera_ICMS = True Then
                                lab_Aliquota_ICMS.Enabled = True
                            Else
                                lab_Aliquota_ICMS.Enabled = False
                            End If
                        End If

                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False

                        ' Formatting, the sales-order lookup and the header data are loaded before
                        ' the lote, warehouse and vendor controls are configured.
                        Call Formata_Campos()
                        Call Get_Venda_Ordem()
                        Call Carrega_Dados_Cabecalho()

                        ' The lote controls are enabled only when the global setting is exactly 1.
                        ' Any other value disables them.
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


                        ' The warehouse controls need both the global setting equal to 1 and the
                        ' user's own warehouse permission.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado Then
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

                        ' The default warehouse is filled in only when its configured code is
                        ' numeric. A value such as "3" fills both fields, while an empty code
                        ' leaves them untouched.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        If X_Altera_Valor_Faturamento = False Then
                            txt_VlUnitario.Enabled = False
                            txt_VlUnitario.BackColor = SystemColors.ButtonFace
                        Else
                            txt_VlUnitario.Enabled = True
                            txt_VlUnitario.BackColor = SystemColors.Window
                        End If

                        ' When the user's configuration names an internal vendor (code > 0),
                        ' frm_Chamou is set to this form before that vendor is fetched. The vendor
                        ' field's Validating handler is then called directly with a fresh
                        ' CancelEventArgs so the vendor is checked. Otherwise the vendor comes
                        ' from the client.
                        If Variaveis.CodigoVendedorInternoConfigUsuario > 0 Then
                            Variaveis.frm_Chamou = Me.Name
                            Funcoes.ObterVendedorInternoConfiguracaoDoUsuario()
                            Call txt_Vendedor_Validating(Me, New CancelEventArgs)
                        Else
                            Call Get_Vendedor_Cliente()
                        End If

                        Variaveis.txt_DescCampo = ""
                        frm_Principal.ErrorProvider.Clear()

                        ' This call receives the lote controls and the product code after the
                        ' generic lote switch above. Any change it makes to those controls is
                        ' therefore the one that stands.
                        _loteServico.ValidarHabilitacaoLoteMaterial(Me.txt_Produto.Text, CType(Me.lkb_Lote, Label), Me.txt_Lote, Me.lbl_Lote, Me.btn_Lote, False)
                    Case 3 ' Alteração
                        ' When X_ALTERAR is False, Case 3 does nothing and every control keeps its
                        ' previous state.
                        If (TbPermissoes("X_ALTERAR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                                btn_Excluir_Item.Enabled = True
                                btn_Excluir_Multiplos.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                                btn_Excluir_Item.Enabled = False
                                btn_Excluir_Multiplos.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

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
                                If X_Permitir_Usuario_Almoxarifado Then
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

                            txt_VlDesconto.Enabled = X_Permite_Desconto_Item
                            txt_PrDesconto.Enabled = X_Permite_Desconto_Item

                            Call ControlarValoresUnitarios(Me.txt_VlUnitario, Me.txt_VlUnitario_Moeda, Me.txt_ValorUnitarioSt, frm_Notas_Faturamento.txt_Moeda.Text)
                            ' Bloqueia_Aliquota_ICMS runs before the user block below. For a
                            ' nonzero user, X_Altera_ICMS therefore has the final say on
                            ' txt_Aliquota_ICMS.Enabled.
                            Call Bloqueia_Aliquota_ICMS()
                            Call Get_Venda_Ordem()

                            If X_Altera_Valor_Faturamento = False Then
                                txt_VlUnitario.Enabled = False
                                txt_VlUnitario.BackColor = SystemColors.ButtonFace
                            Else
                                txt_VlUnitario.Enabled = True
                                txt_VlUnitario.BackColor = SystemColors.Window
                            End If

                            If X_Comissao_NF = True Then
                                txt_PrComissao.Enabled = True
                            Else
                                txt_PrComissao.Enabled = False
                            End If

                            If Codigo_Usuario <> 0 Then
                                If X_Altera_CME = True Then
                                    lkb_CME.Enabled = True
                                Else
                                    lkb_CME.Enabled = False
                                End If

                                If X_Altera_CME = True Then
                                    txt_CME.Enabled = True
                                Else
                                    txt_CME.Enabled = False
                                End If

                                If X_Altera_CME = True Then
                                    btn_CME.Enabled = True
                                Else
                                    btn_CME.Enabled = False
                                End If

                                If X_Altera_ICMS = True Then
                                    txt_Aliquota_ICMS.Enabled = True
                                Else
                                    txt_Aliquota_ICMS.Enabled = False
                                End If

                                If X_Altera_ICMS = True Then
                                    lab_Aliquota_ICMS.Enabled = True
                                Else
                                    lab_Aliquota_ICMS.Enabled = False
                                End If
                            End If

                            ' The armament panel is updated only when a product code is filled in.
                            ' It is shown only for products whose control status is Controlado;
                            ' with an empty code its visibility is left as it was.
                            If Not String.IsNullOrEmpty(txt_Produto.Text) Then
                                Me.pnlArmamento.Visible = Me._buscarRegistroArmamento.BuscarControleArmamento(Me.txt_Produto.Text) = Mivorio.Empresarial.BD.Enumeradores.ControleArmamento.Controlado
                            End If

                            _loteServico.ValidarHabilitacaoLoteMaterial(Me.txt_Produto.Text, CType(Me.lkb_Lote, Label), Me.txt_Lote, Me.lbl_Lote, Me.btn_Lote, False)
                        End If
                    Case 4 ' Cancela
                        ' Cancel/view mode: fields are locked, and Novo, Editar and the delete
                        ' buttons follow the user's rights.
                        Call Habilita_Campo(2, Me)

                        If (TbPermissoes("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If (TbPermissoes("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        ' This value is immediately reassigned by the X_EXCLUIR check that
                        ' follows.
                        btn_Excluir.Enabled = False

                        If (TbPermissoes("X_EXCLUIR").Value = True) Then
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
                        ' Reloads the current product's promotion data using the parent form's
                        ' payment terms and issue date, so the view state matches the product's
                        ' current promotion.
                        Call Get_Produto_Promocao(Me, False, Me.txt_Produto.Text, frm_Notas_Faturamento.txt_FrPagto.Text, frm_Notas_Faturamento.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
                        ' A change is recorded only when the earlier snapshot holds more than one
                        ' element. After an inclusion reset it has length 1 and nothing is
                        ' written; after a loaded item both snapshots are passed with the table
                        ' name and item ID. The current snapshot then becomes the baseline for the
                        ' next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_ITENS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
                End If

            st_Status.Text = "Pronto."

            ' In every mode, delete is disabled when the entry or the NF-e has status Baixado, or
            ' when a receituário exists, whatever the user's rights. OrElse runs
            ' ExisteReceituario's query only when neither status is Baixado.
            If _statusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Baixado OrElse
                _statusNfe = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusNfe.Baixado OrElse
                ExisteReceituario() Then

                btn_Excluir.Enabled = False
            End If

            ' In cancel mode the vendor fields keep the locked state set by Habilita_Campo, and
            ' are not opened by the vendor permission.
            If Comando <> 4 Then
                Me.txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
                Me.btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the whole invoice that this item belongs to, saving the item first when needed.
    ''' </summary>
    Private Sub Relatorio()

        Try
            ' An unsaved item is saved first. If the save still leaves no numeric ID, printing is
            ' abandoned.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0, False)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' Controla_Botoes disables Editar in inclusion and edit modes, so a disabled
                ' Editar means there may be unsaved changes. MsgBox style 36 is Yes/No with a
                ' question icon, and 6 is the Yes answer.
                If (TbPermissoes("X_ALTERAR").Value = True) Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                            Call Gravar(0, False)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered by the entry number (lançamento), so it covers every item of
            ' the invoice, not just this one.
            Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & ed_Lancamento.Text

            Call Centra_Relatorio("rel_NotaFaturamento.lay", "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reports whether any row in TBL_RECEITUARIOS_GERADOS refers to the parent invoice's entry
    ''' code.
    ''' </summary>
    Private Function ExisteReceituario() As Boolean

        Dim _bool As Boolean
        Dim _codigo As Long

        ' If the parent code is not a valid Long, TryParse leaves _codigo at 0 and the count is
        ' taken for entry 0.
        Long.TryParse(frm_Notas_Faturamento.txt_Codigo.Text, _codigo)

        Dim _qtde = Funcoes.retornarValorConsulta(
            String.Format("SELECT COUNT(*) FROM TBL_RECEITUARIOS_GERADOS WHERE CD_LANCAMENTO = {0}", _codigo),
            0, False)

        If _qtde > 0 Then
            _bool = True
        Else
            _bool = False
        End If

        Return _bool

    End Function

    ''' <summary>
    ''' Switches the item into edit mode after four checks, in this order: no linked receituário,
    ''' the parent form allows changes, Editar is enabled, and the change window since the cadastro
    ''' date has not passed.
    ''' </summary>
    Private Sub Alterar()

        Try
            If ExisteReceituario() = True Then
                MsgBox("Atenção... Documento vinculado com receituário agrotóxico. Itens não podem ser editados.", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            If Not frm_Notas_Faturamento.IsPermitirAlterar() Then Exit Sub

            If btn_Editar.Enabled = False Then Exit Sub
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub

            ' Lot quantities marked unavailable for this entry are loaded before edit mode is
            ' entered.
            CarregarLotesQuantidadeIndisponivel(Me.ed_Lancamento.Text, "TBL_NOTAS_FATURAMENTO_ITENS", Me.LotesIndisponiveis)

            Call Controla_Botoes(3)

            ' Taxes are fetched only after the controls have been configured for editing.
            Call Get_Impostos(False)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Discards changes. A saved item (numeric ID) is reloaded through Localizar using its item
    ''' code. An unsaved one is reset through Type_Cast and put back into inclusion mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
