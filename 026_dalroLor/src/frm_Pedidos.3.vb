' Prepares the order form for the logged-in user: it reads that user's permission row for this
' form into TbPermissoes, assigns toolbar images from the main form's image list, and switches
' fields and buttons between blank-entry, editing and read-only states. Get_Permissao_User_OLD
' must run before Controla_Botoes, because Controla_Botoes reads the X_INCLUIR, X_ALTERAR and
' X_EXCLUIR fields from the same shared recordset. Controla_Botoes also shares the
' Vetor_Dados_Atual and Vetor_Dados_Anterior snapshots across calls, so a change log is written
' only after a snapshot has been taken. Every method routes exceptions to Trata_Erros with the
' method name attached.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    'Identificação da permissão do usuário para este formulário.
    Private Function Get_Permissao_User_OLD() As Byte
        ' The declared return type is Byte, so the final Return Nothing gives 0 on both the
        ' success and the error path; callers get no permission value from the result.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the database call blocks the UI thread.
            Application.DoEvents()

            Dim xSQL As String = ""

            ' TbPermissoes is the form-level recordset that Controla_Botoes reads later, so it is
            ' opened here on the shared connection with a client-side cursor.
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                'Identifica permissões no sistema conforme o usuário logado.
                xSQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Variaveis.Codigo_Usuario) + ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, xSQL)
            End With

            xSQL = ""

            'Processa as permissões de acesso para o Usuário logado.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' On failure the status text keeps its "Aguarde..." message, because nothing resets it
            ' on this path.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Return Nothing
    End Function

    Private Sub Carrega_Imagens()
        'Carrega Imagens do formulário.
        Try
            ' Each button takes a fixed index from the main form's shared ImageList; an index
            ' beyond the list throws, and the catch leaves later buttons without images.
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Fracionamento.Image = frm_Principal.img_Menus.Images(19)
            btn_Importar_Dados.Image = frm_Principal.img_Menus.Images(71)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            btn_Status_Perdido.Image = frm_Principal.img_Menus.Images(22)
            btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)

            ' The lot-classification button is only given an image and shown when the company flag
            ' is set; otherwise its visibility is left unchanged.
            If EmpresaUtilizaControleLote Then
                btnClassificarLotes.Image = frm_Principal.img_Menus.Images(28)
                btnClassificarLotes.Visible = True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Manipula os botões de acordo com a permissão do usuário logado.
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        ' One CancelEventArgs instance is passed to both the branch and status validation
        ' handlers; its Cancel value is never read here, so setup carries on whatever the handlers
        ' decide.
        Dim Validar_Vendedor_Pedido As CancelEventArgs

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Caso o login execute o sistema sem acesso.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                'Caso o usuário logado possua permissões de acesso.
                Select Case Comando
                    ' Command 1 sets up a blank order: fields are enabled only with include
                    ' rights, then totals, dates and defaults are filled in.
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete is offered in new mode whenever the user may include and delete.
                            btn_Excluir.Enabled = CBool(TbPermissoes.Fields("X_EXCLUIR").Value = True)
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)
                        Call Set_Registro_Bloqueado(True, 0, TbPedidos, Me)

                        ' ReDim to (0) leaves one-element arrays, so the Length > 1 test in
                        ' command 4 skips the change log on the first save after this reset.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        btn_Reprocessar_Impostos_Grade_Tributaria.Visible = False
                        Vl_Desconto_Itens = ""
                        Vl_Desconto_Servico = ""
                        ed_VlTotalNF.Text = 0
                        ed_NrItens.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlServicos.Text = 0
                        ed_VlBase_ICMS.Text = 0
                        ed_VlICMS.Text = 0
                        ed_VlBase_ICMS_Subst.Text = 0
                        ed_VlICMS_Subst.Text = 0
                        ed_VlIPI.Text = 0
                        ed_Vl_Desconto_Produtos.Text = 0
                        ed_Vl_Desconto_Servico.Text = 0
                        edVlFcpSt.Text = 0
                        ed_ValorBaseIbsCbs.Text = 0
                        ed_ValorIbsEstadual.Text = 0
                        ed_ValorIbsMunicipal.Text = 0
                        ed_ValorCbs.Text = 0
                        ed_ValorBaseImpostoSeletivo.Text = 0
                        ed_ValorImpostoSeletivo.Text = 0

                        ' Emission and delivery dates take the server's value for argument 1 and
                        ' the delivery hour takes the value for argument 3, rather than the local
                        ' clock.
                        txt_DtEmissao.Text = CStr(Busca_DataHora_Servidor(1))
                        txt_DtEntrega.Text = CStr(Busca_DataHora_Servidor(1))
                        txt_HrEntrega.Text = CStr(Busca_DataHora_Servidor(3))
                        txt_Impostos.Text = "Inclusos"
                        txt_Validade.Text = "30 Dias"

                        lbl_Nota_Fiscal.Text = ""

                        Call Get_Cotacao_Moeda()

                        'seta código da filial
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ' The branch code is placed in the field and its Validating handler is
                        ' called directly, so the dependent lookups run without the user leaving
                        ' the field.
                        ed_Filial.Text = (Variaveis.Codigo_Filial)
                        Validar_Vendedor_Pedido = New CancelEventArgs()
                        Me.ed_Filial_Validating(Me, Validar_Vendedor_Pedido)
                        txt_DescCampo = ""

                        'verifica se tem configurado o fluxograma para faturamento do pedido
                        frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
                        Application.DoEvents()

                        ' When the company has a billing flow configured, the starting status is
                        ' the one at CD_ITEM = 1 of that flow; otherwise it comes from the global
                        ' status table filtered to CD_STATUS > 0.
                        If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) > 0 Then
                            'seta código do status para o primeiro item
                            frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                            Application.DoEvents()

                            txt_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
                            txt_Status_Validating(Me, Validar_Vendedor_Pedido)
                            'limpa variável de retorno do busca campo tabela e chaves primárias
                            txt_DescCampo = ""
                        Else
                            'seta código do status para o primeiro item
                            frm_Principal.st_Status.Text = "Buscando Status."
                            Application.DoEvents()

                            txt_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")
                            txt_Status_Validating(Me, Validar_Vendedor_Pedido)
                            'limpa variável de retorno do busca campo tabela e chaves primárias
                            txt_DescCampo = ""
                        End If

                        ' The default freight and order-type codes are applied only when they are
                        ' numeric, and each one is validated at once so its dependent fields are
                        ' filled.
                        If IsNumeric(Cod_Frete_Padrao) Then
                            txt_Frete.Text = Cod_Frete_Padrao
                            Dim Msg As New CancelEventArgs
                            Call txt_Frete_Validating(Me, Msg)
                        End If

                        If IsNumeric(Cod_Tipo_Pedido_Padrao) Then
                            txt_Tipo_Pedido.Text = Cod_Tipo_Pedido_Padrao
                            Dim Msg As New CancelEventArgs
                            Call txt_Tipo_Pedido_Validating(Me, Msg)
                        End If

                        'Formata Campos
                        Call Formata_Campos()

                        Call Funcoes.ValidarConfiguracoesPedidos(Me)

                        ' Clearing the stored authorizing user means a new order does not inherit
                        ' a financial-pendency authorization from the previous record.
                        Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                        frm_Principal.ErrorProvider.Clear()
                        ' This runs last, so the seller-balance tooltip uses whatever seller code
                        ' the earlier validations left in txt_Vendedor.
                        Call Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
                    Case 3
                        ' Command 3 enters edit mode only with alter rights; without them nothing
                        ' in this case runs and the form stays as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            ' When this call returns True, the method returns before enabling
                            ' anything, and the status text is not set to "Pronto.".
                            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then
                                Exit Sub
                            End If

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            ' Resetting the flag at the start of editing means only changes made
                            ' in this session are counted.
                            X_Alterou_Valores = False

                            ' Internal notes that contain both the mobile-order and payment-term
                            ' markers are locked against editing.
                            If txt_Observacoes_Internas.Text.Contains("Pedido Mobile") AndAlso txt_Observacoes_Internas.Text.Contains("Prazo de Pagamento") Then
                                txt_Observacoes_Internas.Enabled = False
                            End If
                        End If

                    ' Command 4 returns to view mode: fields are disabled, Save, Delete and Cancel
                    ' are turned off, and New and Edit depend on the include and alter rights.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        Call Set_Registro_Bloqueado(True, 2, TbPedidos, Me)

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
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        'Gravar Log Alterações
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline, so the next save logs only
                        ' the changes made after this one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        Call Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
            ' This field is disabled after every command, including right after Habilita_Campo
            ' enables the form, so it stays read-only.
            edVlFcpSt.Enabled = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
