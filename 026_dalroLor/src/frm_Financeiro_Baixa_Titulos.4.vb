' Handles startup, tab switching and cancelling of the collective settlement on the title
' settlement form. The Shown handler runs once in a fixed order: it sets tab order and
' permissions, decides the current-account control flag and copies user, branch and financial
' settings into shared variables. It then uses those variables to set up the controls. The tab
' Click handler and the cancel handler read those controls and the filter checkboxes (X_Todos,
' X_Baixados) to enable the right buttons for the selected tab. Both end in the same state when
' the collective toggle is off, with btn_Todos and btn_Nenhum disabled.
Imports ADODB
Imports nMivorio
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Integradores.Comuns
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every step runs inside one Try, so an exception at any point skips all later setup and only
    ''' reports through Trata_Erros.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim _tba_OrdemTab As New TabOrder.TabOrderManager(Me)
        Dim objOrdemTab As TabOrder.TabOrderManager.TabScheme

        Try
            ' The integer 1 is assigned to the TabScheme enum and passed to the manager created
            ' for this form.
            objOrdemTab = 1
            _tba_OrdemTab.SetTabOrder(objOrdemTab)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Carrega_Imagens()

            ' Carrega Configuracoes do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A numeric group code means access is checked against the group table; otherwise it
            ' is checked per user. Finding one or more rows sets Usa_Controle_Conta_Corrente to 1,
            ' and finding none sets it to 0.
            If IsNumeric(Cod_Grupo_Usuario) = True Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            ' The interest base date is taken from the server through Busca_DataHora_Servidor, not
            ' from the local clock.
            txt_DtBase_Juros.Text = Busca_DataHora_Servidor(1)

            Dim Ds_Config_Usuario As New DataSet
            Ds_Config_Usuario = Get_Configuracoes_Usuario()
            ' Only the first row is read. If there is no table or no row, the X_ variables keep
            ' whatever values they already held, and the same applies to the branch and financial
            ' blocks below.
            If Ds_Config_Usuario.Tables.Count > 0 Then
                If Ds_Config_Usuario.Tables(0).Rows.Count > 0 Then

                    X_Baixa_Remessa = Ds_Config_Usuario.Tables(0).Rows(0).Item("X_BAIXA_FINANCEIRO_COM_REMESSA").ToString()
                    X_Permitir_Gerar_Titulo_Unico_CR = Ds_Config_Usuario.Tables(0).Rows(0).Item("X_PERMITIR_GERAR_LANCAMENTO_FINANCEIRO_UNICO_CR").ToString()
                    X_Permite_Atualizar_Situacao_Titulos = Ds_Config_Usuario.Tables(0).Rows(0).Item("X_PERMITE_ATUALIZAR_SITUACAO_TITULOS").ToString()
                    X_Permite_Exclusao_Multiplas_Baixas = Ds_Config_Usuario.Tables(0).Rows(0).Item("X_PERMITE_EXCLUSAO_MULTIPLA_BAIXA_TITULO").ToString()

                End If
            End If

            Dim Ds_Config_Filial As New DataSet
            Ds_Config_Filial = Get_Configuracoes_Filial()
            If Ds_Config_Filial.Tables.Count > 0 Then
                If Ds_Config_Filial.Tables(0).Rows.Count > 0 Then

                    Nr_Regime_Apuracao_Custo = Ds_Config_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString()

                    ' Cod_Historico_Adto is overwritten only when the stored value is numeric, so
                    ' a blank or null column keeps the previous code.
                    If IsNumeric(Ds_Config_Filial.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString()) Then
                        Cod_Historico_Adto = Ds_Config_Filial.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString()
                    End If

                End If
            End If

            Dim Ds_Config_Financeiras As New DataSet
            Ds_Config_Financeiras = Get_Configuracoes_Financeiras()
            If Ds_Config_Financeiras.Tables.Count > 0 Then
                If Ds_Config_Financeiras.Tables(0).Rows.Count > 0 Then

                    Pr_Juro_Padrao = Ds_Config_Financeiras.Tables(0).Rows(0).Item("PR_JUROS_PADRAO").ToString()
                    Pr_Multa_Padrao = Ds_Config_Financeiras.Tables(0).Rows(0).Item("PR_MULTA_PADRAO").ToString()
                    X_Controle_Pagamento = Ds_Config_Financeiras.Tables(0).Rows(0).Item("X_CONTROLE_AUTORIZACAO_PAGAMENTO").ToString()
                    X_Custos_Parcelas = Ds_Config_Financeiras.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString()
                    Nr_Dias_Data_Base_Juros_Multa = Ds_Config_Financeiras.Tables(0).Rows(0).Item("NR_DIAS_DATA_BASE_JUROS_MULTA").ToString()
                    X_Gerar_Multa_Separado = Ds_Config_Financeiras.Tables(0).Rows(0).Item("X_CONTABLIZA_MULTA_SEPARADO_BAIXA").ToString()

                End If
            End If

            ' If X_Permitir_Baixar_Adto is true, the combo is set to index 1 and can be edited. If
            ' it is false, the combo is fixed at index 0.
            If X_Permitir_Baixar_Adto Then
                cmb_Baixa_Adto_Cliente.SelectedIndex = 1
                cmb_Baixa_Adto_Cliente.Enabled = True
            Else
                cmb_Baixa_Adto_Cliente.SelectedIndex = 0
                cmb_Baixa_Adto_Cliente.Enabled = False
            End If

            If Not X_Permite_Atualizar_Situacao_Titulos Then
                btn_SituacaoTitulos.Visible = False
            Else
                btn_SituacaoTitulos.Visible = True
            End If

            ' When the flag is true, the authorisation column is shown. Otherwise only the
            ' authorise menu item is disabled, and the column keeps its designer visibility.
            If X_Controle_Pagamento = True Then
                dgv_Contas_APagar.Columns.Item("_X_AUTORIZADO_EXTENSO_CP").Visible = True
            Else
                mnu_Autorizar_Pagamento.Enabled = False
            End If

            dgv_Contas_AReceber.Columns.Item("X_BAIXAR").Visible = True
            dgv_Contas_APagar.Columns.Item("X_BAIXAR_CP").Visible = True

            ' The default interest, fine and tolerance-day values from the financial settings
            ' become the starting contents of the editable fields.
            txt_PrJuros_Mensal.Text = Pr_Juro_Padrao
            txt_PrMulta_Mensal.Text = Pr_Multa_Padrao
            txt_NrDias_Tolerancia.Text = Nr_Dias_Data_Base_Juros_Multa

            txt_Filial.Text = Codigo_Filial

            ' The branch description is looked up only when the code is numeric, filtering on both
            ' branch and company codes.
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Filial Logada."
                Application.DoEvents()

                lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "DS_FILIAL",
                                                       "TBL_EMPRESAS_FILIAIS",
                                                       "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa,
                                                       "",
                                                       "")
            End If

            Label30.Visible = False
            lbl_VlBaixado.Visible = False

            ' Configura_Campos, Formata_Campos and Habilita_Campo(1) run after all the settings
            ' above have been applied.
            Call Configura_Campos(Me)
            Call Formata_Campos()
            Call Habilita_Campo(1, Me)

            CustomizacaoLayout()

            ' Depending on the service result, this may add the payment-order print item to the
            ' menu.
            AdequacaoRamoAtividade(Codigo_Empresa)

            ' The system-wide X_VALIDAR_CLIENTES_FILIAL setting is read as a Boolean into
            ' validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Delete starts disabled. tab_Titulos_Click enables it only while X_Baixados is
            ' checked.
            btn_Excluir.Enabled = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub CustomizacaoLayout()

        PanelPrincipal.BackColor = SystemColors.ButtonFace

    End Sub

    ''' <summary>
    ''' Only the service's ExisteAdequacao result decides whether the extra print option is added.
    ''' </summary>
    Private Sub AdequacaoRamoAtividade(codigoEmpresa As Integer)
        If _adequacaoRamoAtividadeServico.ExisteAdequacao() Then
            AdicionarCampoImpressaoOrdemPagamento()
        End If
    End Sub

    Private Sub AdicionarCampoImpressaoOrdemPagamento()

        ' The menu item is created at runtime, so it does not exist on the form unless this method
        ' has run.
        btn_Imprimir_Ordem_Pagamento = New ToolStripMenuItem With {
            .Name = "btn_Imprimir_Ordem_Pagamento",
            .Size = New Size(296, 22),
            .Text = "Imprimir Ordem de Pagamento"
        }
        btn_Imprimir.DropDownItems.Add(btn_Imprimir_Ordem_Pagamento)

    End Sub

    ''' <summary>
    ''' Any open validation errors in the situation-update group are cleared before the buttons are
    ''' reconfigured.
    ''' </summary>
    Private Sub tab_Titulos_Click(sender As System.Object, e As System.EventArgs) Handles tab_Titulos.Click

        If grbAtualizarSituacaoTitulos.Visible = True Then
            RemoverErrosGrupoAtualizarSituacaoTitulos()
        End If

        ' The branch is chosen by comparing the tab's caption text. A caption that matches neither
        ' case skips both blocks, and only the reset at the end runs.
        Select Case tab_Titulos.SelectedTab.Text
            Case "Contas a Receber"

                btn_Gerar_Cheques.Enabled = False
                btn_Gerar_Cheques_Unico.Enabled = False
                btn_GeraCP_Agrupado.Enabled = False
                btn_GeraCR_Agrupado.Enabled = True
                btn_SituacaoTitulos.Enabled = True
                btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Enabled = True
                btn_Incluir_Serasa_Pefin.Enabled = True
                btn_Excluir_Serasa_Pefin.Enabled = True

                ' With X_Todos or X_Baixados checked, both collective settlement and grouped
                ' generation are disabled. This overrides the True set just above, so, for
                ' example, with X_Baixados checked btn_GeraCR_Agrupado ends up disabled.
                If (X_Todos.Checked = True) Or (X_Baixados.Checked = True) Then
                    btn_Baixa_Coletiva.Enabled = False
                    btn_GeraCR_Agrupado.Enabled = False
                Else
                    btn_Baixa_Coletiva.Enabled = True
                    btn_GeraCR_Agrupado.Enabled = True
                End If

                If (X_Baixados.Checked = True) Then
                    btn_Excluir.Enabled = True
                Else
                    btn_Excluir.Enabled = False
                End If

                ' The X_BAIXAR column is made visible only when the collective toggle is on; it is
                ' not hidden here when the toggle is off. btn_Todos and btn_Nenhum follow the
                ' toggle state.
                If btn_Baixa_Coletiva.Checked = True Then
                    dgv_Contas_AReceber.Columns.Item("X_BAIXAR").Visible = True
                    btn_Nenhum.Enabled = True
                    btn_Todos.Enabled = True
                Else
                    btn_Nenhum.Enabled = False
                    btn_Todos.Enabled = False
                End If

            Case "Contas a Pagar"

                btn_Gerar_Cheques.Enabled = True
                btn_Gerar_Cheques_Unico.Enabled = True
                btn_GeraCP_Agrupado.Enabled = True
                btn_GeraCR_Agrupado.Enabled = False
                btn_SituacaoTitulos.Enabled = False
                ' The situation-update button is unchecked and its group hidden, so that panel
                ' never stays open on the payables tab.
                btn_SituacaoTitulos.Checked = False
                btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Enabled = False
                btn_Incluir_Serasa_Pefin.Enabled = False
                btn_Excluir_Serasa_Pefin.Enabled = False
                ControlarExibicaoGrupoAtualizarSituacaoTitulos(False)

                If (X_Todos.Checked = True) Or (X_Baixados.Checked = True) Then
                    btn_Baixa_Coletiva.Enabled = False
                    btn_GeraCP_Agrupado.Enabled = False
                Else
                    btn_Baixa_Coletiva.Enabled = True
                    btn_GeraCP_Agrupado.Enabled = True
                End If

                If (X_Baixados.Checked = True) Then
                    btn_Excluir.Enabled = True
                Else
                    btn_Excluir.Enabled = False
                End If

                If btn_Baixa_Coletiva.Checked = True Then
                    dgv_Contas_APagar.Columns.Item("X_BAIXAR_CP").Visible = True
                    btn_Nenhum.Enabled = True
                    btn_Todos.Enabled = True
                Else
                    btn_Nenhum.Enabled = False
                    btn_Todos.Enabled = False
                End If

        End Select

        ' The btn_Nenhum click handler is called directly with the form as sender, so it runs even
        ' when that button was just disabled.
        btn_Nenhum_Click(Me, e)

        ' The totals are set to 0, and Formata_Campos runs after them so they get the same
        ' formatting as at startup.
        lbl_VlJuros_Selecionado.Text = 0
        lbl_VlSaldo_Selecionado.Text = 0
        lbl_VlSaldo_Total_Selecionado.Text = 0
        lbl_VlMulta_Selecionado.Text = 0

        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' The cancel handler leaves the toggle, the settlement group and btn_Todos/btn_Nenhum in the
    ''' same state that tab_Titulos_Click produces when the collective toggle is unchecked.
    ''' </summary>
    Private Sub cmd_Cancelar_Baixa_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Cancelar_Baixa.Click

        btn_Baixa_Coletiva.Checked = False

        gb_BaixaColetiva.Visible = False
        btn_Nenhum.Enabled = False
        btn_Todos.Enabled = False

    End Sub

End Class
