' Sets up the toolbar icons and the enabled, visible and cleared state of the invoice form's
' controls for each command the form passes in. Carrega_Imagens maps fixed positions in the main
' form's shared image lists onto the buttons. Controla_Botoes first checks the user's include,
' delete and change permissions, then prepares a fresh entry, opens the record for editing, or
' locks the form and writes change history. Steps that need it, such as the series lookup, run
' only after the branch order has filled the branch field. Errors in either routine go to
' Trata_Erros with the routine's name.
Imports dalroLor.Enums
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Logging
Imports dalroLor.PathIcones
Imports Microsoft.SqlServer
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Extensoes
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Negocio
Imports nMivorio.Negocios.Loja
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoTalroLix.NFE.SaveResumo
Imports Mivorio.Empresarial.Negocios.Faturamento.Nota.LayoutAdicional

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Rotinas Diversas"

    ''' <summary>
    ''' Each button gets an image by a fixed index into frm_Principal.img_Menus, so reordering that
    ''' list changes the icons here; btn_Duplicata and btnCalc both use index 28. An index past the
    ''' list's count throws, and the catch leaves every later button without its image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

            Me.btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            Me.btn_CancelaNF.Image = frm_Principal.img_Menus.Images(22)
            Me.btn_NFE.Image = frm_Principal.img_Menus.Images(24)
            Me.btn_ConsultaNFE.Image = frm_Principal.img_Menus.Images(27)
            Me.btn_Duplicata.Image = frm_Principal.img_Menus.Images(28)
            Me.btn_Nfe_Detalhes.Image = frm_Principal.img_Menus.Images(30)
            Me.btn_Refaz_Contabilizacao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Boleto.Image = frm_Principal.img_Menus.Images(40)
            Me.btn_Receituario.Image = frm_Principal.img_Menus.Images(59)
            Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            Me.btn_Visualiza.Image = frm_Principal.img_Menus.Images(61)
            Me.btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            Me.btn_Importar_Dados.Image = frm_Principal.img_Menus.Images(71)
            Me.btn_Ajustar.Image = frm_Principal.img_Menus.Images(70)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Gerar_Financeiro.Image = frm_Principal.img_Menus.Images(16)
            ' The locked-record button takes its icon from a separate image list, not img_Menus.
            Me.btn_Registro_Bloqueado_Edicao.Image = frm_Principal.img_Registro_Bloqueado.Images(0)
            Me.btnCalc.Image = frm_Principal.img_Menus.Images(28)
            Me.btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)
        Catch ex As Exception
            ' The error text adds the running method's name, read through reflection, so the
            ' report shows which routine failed.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 resets the form for a new entry, 3 opens the loaded record for editing, and 4
    ''' locks the form and records changes; any other value runs only the shared tail after the
    ''' Select.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            With Me
                frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
                ' DoEvents lets the status bar repaint before the slower work below, and it also
                ' processes any pending input.
                Application.DoEvents()

                ' With none of the three permissions, the form is made read-only and the Select
                ' never runs, so the command is ignored apart from the shared tail.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Call Habilita_Campo(2, Me)
                    Me.btn_Novo.Enabled = False
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Excluir.Enabled = False
                Else

                    Select Case Comando

                        Case 1

                            If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                                Call Habilita_Campo(1, Me)
                                Me.btn_Salvar.Enabled = True
                                Me.btn_Excluir.Enabled = True
                            Else
                                Call Habilita_Campo(2, Me)
                                Me.btn_Salvar.Enabled = False
                                Me.btn_Excluir.Enabled = False
                            End If

                            ' Mode 0 is used for a new entry, and its return value is ignored
                            ' here, unlike the check in case 3.
                            Call Set_Registro_Bloqueado(True, 0, TbNotaFaturamento, Me)

                            Call Configura_Campos(Me)

                            ' Both snapshot arrays shrink to one element (Length 1), so the next
                            ' case 4 fails its Length > 1 test and writes no change history for
                            ' this entry; it only takes the baseline snapshot.
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)

                            Me.btn_Novo.Enabled = False
                            Me.btn_Editar.Enabled = False
                            Me.btn_Cancelar.Enabled = True

                            ' These per-note settings are reset so that nothing from the
                            ' previously shown note carries into the new one.
                            Cod_Serie_Enviar_Dados_NFSE = 0
                            X_Faturar_Automaticamente = False

                            ' The default species and brand are applied only when configured; an
                            ' empty default leaves whatever text the fields already hold.
                            If Desc_Especie <> "" Then
                                Me.txt_Especie.Text = Desc_Especie
                            End If

                            If Desc_Marca <> "" Then Me.txt_Marca.Text = Desc_Marca

                            Vl_Base_GNRE_ST = ""
                            VL_GNRE_ST = ""
                            Vl_Desconto_Itens = ""
                            Vl_Desconto_Servicos = ""
                            Me.lbl_Orcamento.Text = ""

                            Me.ed_VlBase_ICMS.Text = 0
                            Me.ed_VlBase_ICMS_Subst.Text = 0
                            Me.ed_VlFunrural.Text = 0
                            Me.ed_VlICMS.Text = 0
                            Me.ed_VlICMS_Subst.Text = 0
                            Me.ed_VlIPI.Text = 0
                            Me.ed_VlProdutos.Text = 0
                            Me.ed_VlServicos.Text = 0
                            Me.ed_VlTotalNF.Text = 0
                            Me.txtTotalMoeda.Text = 0
                            Me.ed_NrItens.Text = 0
                            Me.ed_NrPeso_Destino.Text = 0
                            Me.ed_VlTotal_Descontos.Text = 0
                            Me.ed_VlFcpSt.Text = 0

                            Me.ed_Documento.Text = ""
                            Me.ed_NFE.Text = ""
                            Me.txt_CdOrdemServico.Text = ""
                            Me.ed_NrProtocoloNFE.Text = ""
                            AtualizarStatusNfe(0, "")

                            Me.txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                            ' The competence field keeps only the month and four-digit year of the
                            ' same server date used for the emission date.
                            Me.txt_DtCompetencia.Text = Format(Busca_DataHora_Servidor(1), "MM/yyyy")
                            ' Clearing this flag means a new entry starts with the document and
                            ' NF-e number locked when it is later edited in case 3.
                            X_Digitacao_Retroativa = False

                            If X_Data_Hora_Saida_NF Then
                                Me.txt_DtSaida.Text = Busca_DataHora_Servidor(1)
                                Me.txt_Hora_Saida.Text = Busca_DataHora_Servidor(3)
                            End If

                            If X_Utiliza_Destino_Operacao Then
                                Me.cmb_Nr_Destino_Operacao.Enabled = True
                                Me.Pnl_Destino_Operacao.Visible = True
                            Else
                                Me.cmb_Nr_Destino_Operacao.Enabled = False
                                Me.Pnl_Destino_Operacao.Visible = False
                            End If

                            Dim vEvent1 As New CancelEventArgs()

                            frm_Principal.st_Status.Text = "Buscando dados da Filial."
                            Application.DoEvents()

                            ' The branch must be set before the series lookup below, because that
                            ' query filters on Val(ed_Filial.Text).
                            Me.ed_Filial.Text = Codigo_Filial
                            ' The validating handlers are called directly to load the related
                            ' descriptions. The same CancelEventArgs is reused for the branch,
                            ' series and freight, and its Cancel result is never checked here.
                            Call ed_Filial_Validating(Me, vEvent1)

                            txt_DescCampo = ""

                            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
                            Application.DoEvents()

                            ' A numeric default series is used as it is. Otherwise a CD_SERIE is
                            ' read from the branch's active series rows and stored back into
                            ' Nr_Serie_Padrao_NF, so later calls take the first branch if that
                            ' value is numeric. For example, branch text "12" gives the filter
                            ' CD_FILIAL = 12 AND CD_EMPRESA = <company> AND X_ATIVO = 1.
                            If IsNumeric(Nr_Serie_Padrao_NF) = True Then
                                frm_Principal.st_Status.Text = "Buscando dados da Série."
                                Application.DoEvents()
                                Me.txt_SerieNF.Text = Nr_Serie_Padrao_NF
                                Call txt_SerieNF_Validating(Me, vEvent1)
                                txt_DescCampo = ""
                            ElseIf IsNumeric(Nr_Serie_Padrao_NF) = False Then
                                frm_Principal.st_Status.Text = "Buscando dados da Série."
                                Application.DoEvents()
                                Nr_Serie_Padrao_NF = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & CLng(Val(Me.ed_Filial.Text)) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
                                Me.txt_SerieNF.Text = Nr_Serie_Padrao_NF
                                Call txt_SerieNF_Validating(Me, vEvent1)
                                txt_DescCampo = ""
                            End If

                            frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

                            ' Freight type starts at 1, and its validator then fills the matching
                            ' description.
                            Me.txt_Frete.Text = 1

                            Call txt_Frete_Validating(Me, vEvent1)

                            txt_DescCampo = ""

                            frm_Principal.st_Status.Text = "Validando Status."
                            Application.DoEvents()

                            AtualizarStatusLancamento(1)

                            Me.txt_Tipo_NFe.Text = 1
                            ' The NF-e type label is derived from the code written just above, so
                            ' the two always start in step.
                            Me.lbl_Tipo_NFe.Text = Get_Tipo_NFe(txt_Tipo_NFe.Text)

                            ValidarRamoAtividade()

                            ' The presence indicator combo is positioned by looking up the
                            ' configured Nr_Ind_Pres in its collection, not by using the value
                            ' directly as an index.
                            Me.cmb_Nr_Ind_Pres.SelectedIndex = Get_Index_Colecao_Nr_Ind_Pres(Nr_Ind_Pres)

                            frm_Principal.ErrorProvider.Clear()

                            ' Formatting runs after every field has its starting value, so those
                            ' values are formatted too.
                            Call Formata_Campos()

                            ' In a new entry these stay disabled; case 3 decides the productive
                            ' unit through ClienteTemUnidadeProdutiva and the operation type
                            ' through VerificaConfiguracaoEntidadePublica.
                            Me.txtUnidadeProdutiva.Enabled = False
                            Me.btnUnidadeProdutiva.Enabled = False
                            Me.txtTipoOperacao.Enabled = False

                        Case 3

                            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                                ' Mode 1 returning True stops the routine at once, so nothing is
                                ' enabled and the shared tail below (read-only totals, "Pronto."
                                ' status, e-document button) does not run.
                                If Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) = True Then Exit Sub

                                ' When cmb_Aut_Fat is at index 1, only that combo and Save are
                                ' enabled, and the routine exits before the shared tail.
                                If Me.cmb_Aut_Fat.SelectedIndex = 1 Then

                                    Me.cmb_Aut_Fat.Enabled = True
                                    Me.btn_Salvar.Enabled = True
                                    Exit Sub
                                Else

                                    Call Habilita_Campo(1, Me)

                                    Me.btn_Salvar.Enabled = True
                                    Me.btn_Editar.Enabled = False

                                    Call Configura_Campos(Me)

                                    ' A note linked to a budget (non-empty lbl_Orcamento) keeps
                                    ' its discount panel locked unless
                                    ' X_Permitir_Alterar_Desconto_Orcamento allows changes.
                                    If Me.lbl_Orcamento.Text <> "" Then
                                        If X_Permitir_Alterar_Desconto_Orcamento = False Then
                                            Me.pnl_Desconto.Enabled = False
                                        End If
                                    End If

                                    If X_Utiliza_Destino_Operacao Then
                                        Me.cmb_Nr_Destino_Operacao.Enabled = True
                                        Me.Pnl_Destino_Operacao.Visible = True
                                    Else
                                        Me.cmb_Nr_Destino_Operacao.Enabled = False
                                        Me.Pnl_Destino_Operacao.Visible = False
                                    End If

                                    If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                        Me.btn_Excluir.Enabled = True
                                    Else
                                        Me.btn_Excluir.Enabled = False
                                    End If

                                    ' The document and NF-e number can be typed only for
                                    ' retroactive entries; otherwise they stay under program
                                    ' control.
                                    If X_Digitacao_Retroativa = True Then
                                        Me.ed_Documento.Enabled = True
                                        Me.ed_NFE.Enabled = True
                                    Else
                                        Me.ed_Documento.Enabled = False
                                        Me.ed_NFE.Enabled = False
                                    End If

                                    ' The client's code decides whether the productive unit
                                    ' controls become available during editing.
                                    ClienteTemUnidadeProdutiva(txt_Cliente.Text)

                                    Me.btn_Cancelar.Enabled = True

                                    If Not VerificaConfiguracaoEntidadePublica() Then
                                        Me.txtTipoOperacao.Enabled = False
                                    End If

                                End If

                            End If

                        Case 4

                            Call Habilita_Campo(2, Me)
                            ' Mode 2 is used when the form is locked again after editing.
                            Call Set_Registro_Bloqueado(True, 2, TbNotaFaturamento, Me)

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

                            frm_Principal.ErrorProvider.Clear()

                            If X_Utiliza_Destino_Operacao Then
                                Me.Pnl_Destino_Operacao.Visible = True
                            Else
                                Me.Pnl_Destino_Operacao.Visible = False
                            End If


                            ' The current screen values are captured so they can be compared with
                            ' the snapshot taken at the previous case 4.
                            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            ' History is written only when the earlier snapshot has more than one
                            ' element. After a new entry (Length 1) nothing is written; after a
                            ' later edit of a loaded record the old and new values go to
                            ' TBL_NOTAS_FATURAMENTO history under lbl_Cod.
                            If Vetor_Dados_Anterior.Length > 1 Then
                                Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO",
                                                            Me.lbl_Cod.Text, Vetor_Dados_Atual,
                                                            Vetor_Dados_Anterior)
                            End If

                            ' The snapshot just taken becomes the baseline that the next case 4
                            ' compares against.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual


                    End Select

                End If

                ' The reprocess button is shown when Codigo_Usuario is 0 or the user is an
                ' administrator, in every path that reaches this point.
                If Codigo_Usuario = 0 Or X_Usuario_Administrador Then
                    Me.btn_Reprocessar_Faturamento.Visible = True
                Else
                    Me.btn_Reprocessar_Faturamento.Visible = False
                End If

                ' These totals and tax fields are disabled after every branch that reaches here,
                ' whatever Habilita_Campo set earlier, so they cannot be typed into directly.
                Me.ed_VlFcpSt.Enabled = False
                Me.txtTotalMoeda.Enabled = False

                Me.ed_VlBase_ICMS.Enabled = False
                Me.ed_VlICMS.Enabled = False

                Me.ed_VlBase_ICMS_Subst.Enabled = False
                Me.ed_VlICMS_Subst.Enabled = False

                Me.ed_VlIPI.Enabled = False
                Me.ed_VlAproxTributos.Enabled = False
                Me.ed_VlRetencoes_Produtos.Enabled = False

                Me.ed_VlTotal_Descontos.Enabled = False
                Me.ed_VlRetencoes.Enabled = False
                Me.ed_VlFunrural.Enabled = False
                Me.ed_VlFUST.Enabled = False
                Me.ed_VlFunttel.Enabled = False

                Me.ed_VlProdutos.Enabled = False
                Me.ed_VlServicos.Enabled = False

                Me.ed_ValorBaseImpostoSeletivo.Enabled = False
                Me.ed_ValorImpostoSeletivo.Enabled = False

                Me.ed_ValorBaseIbsCbs.Enabled = False
                Me.ed_ValorIbsMunicipal.Enabled = False
                Me.ed_ValorIbsEstadual.Enabled = False
                Me.ed_ValorCbs.Enabled = False

                Me.ed_VlTotalNF.Enabled = False
                Me.ed_VlTotal_Materiais_Contrato.Enabled = False

                frm_Principal.st_Status.Text = "Pronto."

                ' An empty or non-numeric code field becomes 0 through Val, so the query then
                ' looks up CD_LANCAMENTO = 0.
                Dim statusIntegracaoEDoc = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_STATUS_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {CLng(Val(txt_Codigo.Text))}", 0, False)
                ' The e-document send button appears only for a denied NF-e or when CD_STATUS_NFSE
                ' equals 4; Or evaluates both comparisons, which is harmless here.
                btnEnviarEDoc.Visible = (_statusNfe = EStatusNfe.Denegada) Or (statusIntegracaoEDoc = 4)
                cmbIntegradoEdoc.Enabled = False
            End With
        Catch ex As Exception
            ' Any failure in the setup lands here, leaving the controls as far as they were
            ' configured when the error occurred.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
