' Drives the item-entry screen of a note: it switches fields and buttons between new, edit and
' saved states, saves items, prints the note mirror, and edits, cancels or deletes items.
' Controla_Botoes is the hub that the other routines call. It reads the TbPermissoes flags
' X_INCLUIR, X_ALTERAR and X_EXCLUIR together with configuration flags such as
' Usa_Controle_por_Almoxarifado and X_Altera_CME. Saving goes through GravarItens, which picks
' either the automatic lot path or a plain Gravar(0, False). The fields Vetor_Dados_Anterior and
' Vetor_Dados_Atual carry screen snapshots across calls, so an audit record is written only after
' a real record has been loaded or saved. lbl_ID being numeric is the test used throughout for
' whether the current item is already stored.
Imports ADODB
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

#Region "ALTERAR CONTROLE DOS BOTÕES"
    ''' <summary>
    ''' Comando 1 sets up a new item, 3 sets up editing and 4 restores the locked state after a save
    ''' or cancel. The Select has no Case Else, so any other value only runs the common tail that
    ''' disables the discount and net-value boxes. Every error is passed to Trata_Erros along with
    ''' this method's name.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the longer enable/disable work starts.
            Application.DoEvents()

            Me.Tag = ""

            ' If the user has none of the three permissions, the form is locked and every editing
            ' button is disabled whatever Comando is, and the Select is skipped.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'NOVO
                        ' Habilita_Campo gets 1 when the user may insert and 2 otherwise, the same
                        ' codes used below for edit mode (1) and for the saved state (2).
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' If Set_Registro_Bloqueado returns True the method leaves here. The
                        ' snapshot reset, the rest of the field setup, the common tail and the
                        ' "Pronto." status are all skipped.
                        If Set_Registro_Bloqueado(True, 1, TbNotaEmitidaCabecalho, Me) Then
                            Exit Sub
                        End If

                        Call Configura_Campos(Me)

                        ' Shrinking both snapshots to one element matters because mode 4 writes an
                        ' audit entry only when Vetor_Dados_Anterior has more than one element. A
                        ' brand-new item therefore never logs a diff against data left over from
                        ' the previous item. The promotion state of the previous item is cleared
                        ' here as well.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        Ds_Mensagem_Promocao = ""

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        If Me.txt_Produto.Enabled = True Then Me.txt_Produto.Focus()

                        'NOVO ITEM
                        Me.txt_Aliquota_ICMS.Enabled = True
                        Me.lab_Aliquota_ICMS.Enabled = True

                        ' Unit-conversion fields are editable only when Cod_Operacao is 1. Edit
                        ' mode applies the same rule.
                        If Cod_Operacao <> 1 Then
                            Me.txt_Unidade_Conversao.Enabled = False
                            Me.lbl_Unidade_Conversao.Enabled = False
                            Me.lab_Unidade_Conversao.Enabled = False
                            Me.btn_Unidade_Conversao.Enabled = False
                        Else
                            Me.txt_Unidade_Conversao.Enabled = True
                            Me.lbl_Unidade_Conversao.Enabled = True
                            Me.lab_Unidade_Conversao.Enabled = True
                            Me.btn_Unidade_Conversao.Enabled = True
                        End If

                        ' The pre-calculated cost label and the unit-value reason fields start
                        ' hidden. Mode 4 shows the label again only when its value is above zero.
                        Me.lbl_VlCusto_Unitario_PreCalculo.Visible = False
                        Me.txt_Motivo_VlUnitario.Visible = False
                        Me.lab_Motivo_VlUnitario.Visible = False

                        Call ConfiguraCamposLote()

                        'ALMOXARIFADO
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado = True Then
                                Me.txt_Almoxarifado.Enabled = True
                                Me.lbl_Almoxarifado.Enabled = True
                                Me.btn_Almoxarifado.Enabled = True
                                Me.lab_Almoxarifado.Enabled = True
                            Else
                                Me.txt_Almoxarifado.Enabled = False
                                Me.lbl_Almoxarifado.Enabled = False
                                Me.btn_Almoxarifado.Enabled = False
                                Me.lab_Almoxarifado.Enabled = False
                            End If
                        Else
                            Me.txt_Almoxarifado.Enabled = False
                            Me.lbl_Almoxarifado.Enabled = False
                            Me.btn_Almoxarifado.Enabled = False
                            Me.lab_Almoxarifado.Enabled = False
                        End If

                        'ALMOXARIFADO DESTINO
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Transferencia = True Then
                                Me.txt_Almoxarifado_Destino.Enabled = True
                                Me.lbl_Almoxarifado_Destino.Enabled = True
                                Me.btn_Almoxarifado_Destino.Enabled = True
                                Me.lab_Almoxarifado_Destino.Enabled = True
                            Else
                                Me.txt_Almoxarifado_Destino.Enabled = False
                                Me.lbl_Almoxarifado_Destino.Enabled = False
                                Me.btn_Almoxarifado_Destino.Enabled = False
                                Me.lab_Almoxarifado_Destino.Enabled = False
                            End If
                        Else
                            Me.txt_Almoxarifado_Destino.Enabled = False
                            Me.lbl_Almoxarifado_Destino.Enabled = False
                            Me.btn_Almoxarifado_Destino.Enabled = False
                            Me.lab_Almoxarifado_Destino.Enabled = False
                        End If

                        'VALOR UNITARIO 
                        If xAlteraValorFaturamento = False Then
                            Me.txt_VlUnitario.Enabled = False
                            Me.txt_VlUnitario.BackColor = System.Drawing.SystemColors.ButtonFace
                        Else
                            Me.txt_VlUnitario.Enabled = True
                            Me.txt_VlUnitario.BackColor = System.Drawing.SystemColors.Window
                        End If

                        ' The default warehouse is pre-filled only when its code is numeric. A
                        ' blank default leaves the field untouched.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            Me.txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            Me.lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        'ZERA O FATOR 
                        Nr_Fator_Conversao = 0

                        Call Formata_Campos()

                        Call Carrega_Dados_Cabecalho()


                        ' A positive internally configured seller takes priority over the
                        ' customer's own seller. The Validating handler is invoked directly with a
                        ' fresh CancelEventArgs, so the seller code runs through the same checks
                        ' as when the user leaves the field. frm_Chamou is set to this form's name
                        ' first.
                        If CodigoVendedorInternoConfigUsuario > 0 Then
                            frm_Chamou = Name
                            Call ObterVendedorInternoConfiguracaoDoUsuario()
                            txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs())
                        Else
                            Call Get_Vendedor_Cliente()
                        End If


                        ' With a nonzero user code, the CME controls and the ICMS rate follow
                        ' X_Altera_CME and X_Altera_ICMS, overriding the ICMS enable set a few
                        ' lines earlier. With user code 0, the ICMS rate stays enabled.
                        If Codigo_Usuario <> 0 Then

                            If X_Altera_CME = True Then
                                Me.lkb_CME.Enabled = True
                            Else
                                Me.lkb_CME.Enabled = False
                            End If
                            If X_Altera_CME = True Then
                                Me.txt_CME.Enabled = True
                            Else
                                Me.txt_CME.Enabled = False
                            End If
                            If X_Altera_CME = True Then
                                Me.btn_CME.Enabled = True
                            Else
                                Me.btn_CME.Enabled = False
                            End If

                            If X_Altera_ICMS = True Then
                                Me.txt_Aliquota_ICMS.Enabled = True
                            Else
                                Me.txt_Aliquota_ICMS.Enabled = False
                            End If
                            If X_Altera_ICMS = True Then
                                Me.lab_Aliquota_ICMS.Enabled = True
                            Else
                                Me.lab_Aliquota_ICMS.Enabled = False
                            End If
                        End If

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        txt_DescCampo = ""

                    ' Without X_ALTERAR nothing in this branch runs, so fields and buttons keep
                    ' their previous state and only the common tail applies.
                    Case 3 'EDITAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            ' In edit mode Excluir depends only on the delete permission, while in
                            ' new mode it follows the insert permission.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                            Call ConfiguraCamposLote()

                            'ALMOXARIFADO
                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado = True Then
                                    Me.txt_Almoxarifado.Enabled = True
                                    Me.lbl_Almoxarifado.Enabled = True
                                    Me.btn_Almoxarifado.Enabled = True
                                    Me.lab_Almoxarifado.Enabled = True
                                Else
                                    Me.txt_Almoxarifado.Enabled = False
                                    Me.lbl_Almoxarifado.Enabled = False
                                    Me.btn_Almoxarifado.Enabled = False
                                    Me.lab_Almoxarifado.Enabled = False
                                End If
                            Else
                                Me.txt_Almoxarifado.Enabled = False
                                Me.lbl_Almoxarifado.Enabled = False
                                Me.btn_Almoxarifado.Enabled = False
                                Me.lab_Almoxarifado.Enabled = False
                            End If

                            'ALMOXARIFADO DESTINO
                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Transferencia = True Then
                                    Me.txt_Almoxarifado_Destino.Enabled = True
                                    Me.lbl_Almoxarifado_Destino.Enabled = True
                                    Me.btn_Almoxarifado_Destino.Enabled = True
                                    Me.lab_Almoxarifado_Destino.Enabled = True
                                Else
                                    Me.txt_Almoxarifado_Destino.Enabled = False
                                    Me.lbl_Almoxarifado_Destino.Enabled = False
                                    Me.btn_Almoxarifado_Destino.Enabled = False
                                    Me.lab_Almoxarifado_Destino.Enabled = False
                                End If
                            Else
                                Me.txt_Almoxarifado_Destino.Enabled = False
                                Me.lbl_Almoxarifado_Destino.Enabled = False
                                Me.btn_Almoxarifado_Destino.Enabled = False
                                Me.lab_Almoxarifado_Destino.Enabled = False
                            End If

                            'VALOR UNITARIO 
                            If xAlteraValorFaturamento = False Then
                                Me.txt_VlUnitario.Enabled = False
                                Me.txt_VlUnitario.BackColor = System.Drawing.SystemColors.ButtonFace
                            Else
                                Me.txt_VlUnitario.Enabled = True
                                Me.txt_VlUnitario.BackColor = System.Drawing.SystemColors.Window
                            End If

                            If Cod_Operacao <> 1 Then
                                Me.txt_Unidade_Conversao.Enabled = False
                                Me.lbl_Unidade_Conversao.Enabled = False
                                Me.lab_Unidade_Conversao.Enabled = False
                                Me.btn_Unidade_Conversao.Enabled = False
                            Else
                                Me.txt_Unidade_Conversao.Enabled = True
                                Me.lbl_Unidade_Conversao.Enabled = True
                                Me.lab_Unidade_Conversao.Enabled = True
                                Me.btn_Unidade_Conversao.Enabled = True
                            End If

                            ' ICMS and Funrural rates first go through the two Bloqueia_ routines.
                            ' With a nonzero user code, the X_Altera_ICMS block below then sets
                            ' the ICMS box again, so its final state comes from the user flag.
                            Call Bloqueia_Aliquota_ICMS()
                            Call Bloqueia_Aliquota_Funrural()

                            If Codigo_Usuario <> 0 Then

                                If X_Altera_CME = True Then
                                    Me.lkb_CME.Enabled = True
                                Else
                                    Me.lkb_CME.Enabled = False
                                End If
                                If X_Altera_CME = True Then
                                    Me.txt_CME.Enabled = True
                                Else
                                    Me.txt_CME.Enabled = False
                                End If
                                If X_Altera_CME = True Then
                                    Me.btn_CME.Enabled = True
                                Else
                                    Me.btn_CME.Enabled = False
                                End If

                                If X_Altera_ICMS = True Then
                                    Me.txt_Aliquota_ICMS.Enabled = True
                                Else
                                    Me.txt_Aliquota_ICMS.Enabled = False
                                End If
                                If X_Altera_ICMS = True Then
                                    Me.lab_Aliquota_ICMS.Enabled = True
                                Else
                                    Me.lab_Aliquota_ICMS.Enabled = False
                                End If
                            End If
                        End If

                    ' The saved/cancelled state locks the fields, sets Novo and Editar from the
                    ' insert and alter permissions, and always disables Salvar, Excluir and
                    ' Cancelar.
                    Case 4 'SALVAR E CANCELAR
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        ' The converted quantity and value are appended to the label's current
                        ' text whenever the conversion unit is numeric.
                        If IsNumeric(Me.txt_Unidade_Conversao.Text) Then
                            Me.lbl_Unidade_Conversao.Text = Me.lbl_Unidade_Conversao.Text & " Qtde Convert.: " & Me.lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " _
                                                             & Me.lbl_VlUnitario_Convertido.Text & "  "
                        End If


                        ' Forcing non-numeric text to "0" lets the comparison below convert the
                        ' text to a number. For example, an empty label becomes "0", which is not
                        ' above 0, so the label is hidden.
                        If Not IsNumeric(Me.lbl_VlCusto_Unitario_PreCalculo.Text) Then Me.lbl_VlCusto_Unitario_PreCalculo.Text = "0"

                        If lbl_VlCusto_Unitario_PreCalculo.Text > 0 Then
                            Me.lbl_VlCusto_Unitario_PreCalculo.Visible = True
                        Else
                            Me.lbl_VlCusto_Unitario_PreCalculo.Visible = False
                        End If

                        ' Promotion data is reloaded only for outgoing notes, recognised by the
                        ' parent form's operation label reading "SAÍDA". The call uses the
                        ' parent's payment-term and issue-date fields together with the promotion
                        ' fields of this form.
                        If My.Forms.frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" Then
                            Call Get_Produto_Promocao(Me, False, txt_Produto.Text, My.Forms.frm_Outras_Notas.txt_FrPagto.Text, My.Forms.frm_Outras_Notas.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao,
                                                          Pr_Maximo_Desconto_Promocao, False, Promocao)
                        End If

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        ' The current screen is captured. If the previous snapshot came from a
                        ' loaded record (more than one element), the differences are written
                        ' against TBL_NOTAS_EMITIDAS_ITENS under the item id. The current snapshot
                        ' then becomes the previous one. Because arrays are reference types, both
                        ' variables refer to the same array until one of them is reassigned.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_ITENS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' These two boxes are disabled after the Select, so no mode can leave them editable.
            txtValorDesconto.Enabled = False
            txtValorLiquido.Enabled = False

            Me.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "GRAVAR ITENS DA NOTA"
    ''' <summary>
    ''' The automatic lot path is taken only when four conditions all hold: the product uses lot
    ''' control, the automatic lot search type is not Nenhum, the note is outgoing, and the NF-e
    ''' purpose is 1 or 4. Otherwise the item is saved with Gravar(0, False). TryParse leaves
    ''' vCdProduto at 0 when the product text is not an integer.
    ''' </summary>
    Private Sub GravarItens()

        Dim vCdProduto As Integer

        Integer.TryParse(txt_Produto.Text, vCdProduto)

        If _loteServico.UsaControleLote(vCdProduto) _
            AndAlso _loteServico.ObterTipoBuscaLoteAutomatica <> Enumeradores.TipoBuscaAutomaticaLote.Nenhum _
            AndAlso My.Forms.frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" Then

            ' X_Gravar_Produto_Lote is set before the automation runs. With any other purpose, for
            ' example 2, execution falls through to the ordinary save.
            If My.Forms.frm_Outras_Notas.txt_Finalidade_NFe.Text = 1 OrElse My.Forms.frm_Outras_Notas.txt_Finalidade_NFe.Text = 4 Then
                X_Gravar_Produto_Lote = True
                Call AutomatizaControleLotes()
                Exit Sub
            End If
        End If

        Call Gravar(0, False)

    End Sub
#End Region

#Region "AUTOMATIZA A GRAVAÇÃO NA UTILIZAÇÃO DO CONTROLE DE LOTES"
    ''' <summary>
    ''' Validates the required item fields through the main form's ErrorProvider and saves only when
    ''' no error is marked. It returns False both on a validation failure and after saving, and
    ''' GravarItens discards the result.
    ''' </summary>
    Private Function AutomatizaControleLotes() As Boolean

#Region "VALIDAÇÕES"
        ' Every check runs before the single test below, so all failing fields are marked at once
        ' instead of stopping at the first one.
        If Not IsNumeric(txt_Produto.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_CME.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Vendedor.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Comparing the text boxes with numbers relies on implicit conversion. Text that cannot be
        ' converted, such as an empty box, raises an exception. This function has no handler of
        ' its own, so that exception leaves it.
        If txt_NrQuantidade.Text <= 0 Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        End If

        If txt_VlUnitario.Text <= 0 Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Example: a discount of 150 against a total of 100 marks the discount field. A discount
        ' equal to the total is accepted.
        If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
        End If

        If txt_PrDesconto.Text > 100 Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
        End If

        ' The lot code is required only when the lot field is enabled, which ConfiguraCamposLote
        ' decides from the product's lot-control setting.
        If txt_Lote.Enabled = True Then
            If Not IsNumeric(txt_Lote.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)

            Return False
        End If
#End Region

        ' Progress is shown on the main form's status bar, not on this form's own one.
        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação Automática dos Itens"
        Application.DoEvents()

        Call Gravar(0, False)

        Return False
    End Function
#End Region

#Region "CONFIGURA CAMPOS DO LOTE"
    ''' <summary>
    ''' Lot fields follow the product's lot-control setting. For a blank or non-integer product
    ''' code, TryParse passes 0, so the result depends on UsaControleLote(0).
    ''' </summary>
    Private Sub ConfiguraCamposLote()

        Dim vCdProduto As Integer

        Integer.TryParse(txt_Produto.Text, vCdProduto)

        If _loteServico.UsaControleLote(vCdProduto) Then
            Me.txt_Lote.Enabled = True
            Me.lbl_Lote.Enabled = True
            Me.btn_Lote.Enabled = True
            Me.lkb_Lote.Enabled = True
        Else
            Me.txt_Lote.Enabled = False
            Me.lbl_Lote.Enabled = False
            Me.btn_Lote.Enabled = False
            Me.lkb_Lote.Enabled = False
        End If

    End Sub
#End Region

#Region "EMITIR ESPELHO DE NOTA"
    ''' <summary>
    ''' An item without a numeric id is saved first, and the report is abandoned if it still has no
    ''' id afterwards. A stored item is offered a save only when the user may alter and Editar is
    ''' disabled, meaning the form is in new or edit mode.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_ID.Text) Then

                Call GravarItens()

                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call GravarItens()
                        End If
                    End If
                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            ' The selection formula limits the report to the current note. For example, note 120
            ' gives "{SRE_NOTAS_EMITIDAS.CD_NOTA} = 120".
            Ds_Formula_Relatorio = "{SRE_NOTAS_EMITIDAS.CD_NOTA} = " & ed_Nota.Text

            Call Centra_Relatorio("rel_NotaEmitidas_Itens.lay", "DADOS DA NOTA FISCAL.", "Relatório de Nota Fiscal", New Opcoes_Relatorio(True, True), "", 0)


        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "ALTERAR ITENS DA NOTA"
    ''' <summary>
    ''' Editing passes a chain of guards in order: the parent form's permission, the document type's
    ''' edit block, and a refusal for document types 1 and 3. Only after these does it load the
    ''' unavailable lots, check Editar and the allowed day range, and then switch to mode 3.
    ''' </summary>
    Private Sub Alterar()
        Try

            If Not My.Forms.frm_Outras_Notas.IsPermitirAlterar() Then
                Exit Sub
            End If

            If X_Bloquear_Edicao_Dados Then
                MsgBox("Tipo de Documento não Permite Edição de Dados!" & vbNewLine &
                       "Verifique as Configurações." & vbNewLine &
                       "[Menu / Faturamento / Cadastros / Tipo de Documento]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Document types 1 and 3 are refused with a message that the entry was generated
            ' automatically.
            If My.Forms.frm_Outras_Notas.txt_TipoDoc.Text = 1 Or My.Forms.frm_Outras_Notas.txt_TipoDoc.Text = 3 Then
                MsgBox("Atenção... Você não pode Alterar. " & "Lançamento Gerado Automático. Se estiver tudo certo emita a Nota." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES." _
                       , MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Unavailable lot quantities for this note are loaded before the Editar check, so they
            ' are refreshed even when editing then stops.
            Funcoes.CarregarLotesQuantidadeIndisponivel(Me.ed_Nota.Text, "TBL_NOTAS_EMITIDAS_ITENS", Me.LotesIndisponiveis)

            If btn_Editar.Enabled = False Then
                Exit Sub
            Else

                If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then
                    Exit Sub
                End If

                Call Controla_Botoes(3)

                ' For purpose 1 or 4 the total is editable only when X_Altera_Valor_Total_Item is
                ' True, since "True And x" equals x. Every other purpose locks it.
                If My.Forms.frm_Outras_Notas.txt_Finalidade_NFe.Text = 1 Or My.Forms.frm_Outras_Notas.txt_Finalidade_NFe.Text = 4 Then
                    ed_VlTotal.Enabled = True And X_Altera_Valor_Total_Item
                Else
                    ed_VlTotal.Enabled = False
                End If

                If txt_Produto.Enabled = True Then txt_Produto.Focus()

            End If

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CANCELA ITENS DO PEDIDO"
    ''' <summary>
    ''' A stored item is reloaded through Localizar, using its item number as the search key, which
    ''' discards unsaved changes. An unsaved one is cleared with Type_Cast and prepared again as a
    ''' new item.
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

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EXCLUIR ITENS DA NOTA"
    ''' <summary>
    ''' Works only when Excluir is enabled. A stored item, after confirmation, has its dependent
    ''' rows, the item row and its split costs deleted. An unsaved item only asks whether to abandon
    ''' entry.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            Else

                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_ID.Text) Then

                    If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    Call Loading_Inicia(False)

                    ' Val returns 0 for non-numeric text, so both keys become 0 instead of raising
                    ' an exception.
                    Dim vCdNota As Long = CLng(Val(ed_Nota.Text))
                    Dim vCdItem As Long = CLng(Val(ed_Item.Text))

                    ' Dependent rows are deleted first, in this order: imported documents, serial
                    ' numbers, import declaration and its additions, and export data. The item row
                    ' comes next and the split costs last. Costs are matched on CD_LANCAMENTO
                    ' equal to the note number.
                    Deleta_Dados("TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS", "(CD_NOTA = " & vCdNota & ") AND (CD_ITEM = " & vCdItem & ")")

                    'EXCLUI OS DADOS DO NÚMERO DE SÉRIE
                    Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", "CD_NOTA = " & vCdNota & " AND CD_ITEM_NF = " & vCdItem)

                    'EXCLUI OS DADOS DA DECLARAÇÃO DE IMPORTAÇÃO
                    Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", "CD_NOTA = " & vCdNota & " AND CD_ITEM_NF = " & vCdItem)
                    Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", "CD_NOTA = " & vCdNota & " AND CD_ITEM_NF = " & vCdItem)

                    'REMOVE ITEM DE EXPORTAÇÃO
                    Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", "CD_NOTA = " & vCdNota & " AND CD_ITEM_NF = " & vCdItem)

                    Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS", "(CD_NOTA = " & vCdNota & ") AND (CD_ITEM = " & vCdItem & ")")

                    'DELETA DADOS DA TBL_CUSTOS_DESDOBRADOS
                    Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & vCdNota & ") AND (CD_ITEM_NF = " & vCdItem & ")")

                    Call Zerar_Valores_Rateio(False)

                    ' The line counter is decremented before Atualiza_Item so that it reflects one
                    ' fewer item.
                    Linha_Atual -= 1

                    Call Atualiza_Item()

                    Funcoes.CarregarLotesQuantidadeIndisponivel(Me.ed_Nota.Text, "TBL_NOTAS_EMITIDAS_ITENS", Me.LotesIndisponiveis)

                Else
                    If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                ' Both the delete and the abandon paths recompute the item totals, reset the
                ' screen with Novo(2) and recalculate the note header totals for the note and its
                ' entity.
                Call Carrega_Totais_Itens()

                Call Novo(2)

                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_EMITIDAS", ed_Nota.Text, ed_Entidade.Text)

                If txt_Produto.Enabled = True Then txt_Produto.Focus()

            End If

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
