' Sets up the toolbar images and switches the note screen's buttons and fields between insert,
' edit and saved states, based on the user's permission record and a command code. On insert (1)
' it resets flags, totals and fields to defaults, then calls the filial, series and freight
' Validating handlers directly so their lookups run as if the user had typed the values. On edit
' (3) it calls Set_Registro_Bloqueado in mode 1 and stops if that returns True. On save (4) it
' locks the fields and writes a change record by comparing the screen snapshot arrays
' Vetor_Dados_Anterior and Vetor_Dados_Atual, which persist between calls. Helpers for third-party
' emission decide from the document species and the Sintegra code which print/NFe buttons and
' number fields stay editable.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports System.Reflection
Imports System.Windows.Forms
Imports Mivorio.FormBase

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every image is taken by a fixed position in the shared frm_Principal.img_Menus list, so
    ''' these numbers must follow that list's order; if a position is missing, the exception goes to
    ''' Trata_Erros and the buttons after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()


        Try

            ' Attaching the shared list to the menu bar lets its items use images from that list.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

            Me.btn_Nota.Image = frm_Principal.img_Menus.Images.Item(21)
            Me.btn_CancelaNF.Image = frm_Principal.img_Menus.Images.Item(22)
            Me.btn_NFE.Image = frm_Principal.img_Menus.Images.Item(24)
            Me.btn_ConsultaNFE.Image = frm_Principal.img_Menus.Images.Item(27)
            Me.btn_Nfe_Detalhes.Image = frm_Principal.img_Menus.Images.Item(30)
            Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
            Me.btn_Visualiza.Image = frm_Principal.img_Menus.Images.Item(61)
            Me.btn_Receituario.Image = frm_Principal.img_Menus.Images.Item(59)
            Me.btn_Ajustar.Image = frm_Principal.img_Menus.Images.Item(70)
            Me.btn_Importar_Dados.Image = frm_Principal.img_Menus.Images.Item(71)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            Me.btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            Me.btn_Markup.Image = frm_Principal.img_Menus.Images.Item(20)

            ' The record-lock indicator takes its image from a separate list,
            ' img_Registro_Bloqueado, not from img_Menus.
            Me.btn_Registro_Bloqueado_Edicao.Image = frm_Principal.img_Registro_Bloqueado.Images.Item(0)

            Me.btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)
            Me.btn_Boleto.Image = frm_Principal.img_Menus.Images.Item(40)


        Catch Ex As Exception
            ' The method name is added to the message so the error report shows which routine
            ' failed.
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Ex)
        End Try

    End Sub
    ''' <summary>
    ''' Carrega a descrição do sintegra
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function carregarDescricaoSintegra() As String
        ' Returns the description for the Sintegra code typed in txtSintegra, or an empty string
        ' when there is no usable code.
        Dim retorno As String

        ' The text goes into the WHERE clause only when it is numeric; for example, "55" queries
        ' CD_SINTEGRA = 55, while "ab" or an empty box returns "" without running a query.
        If (IsNumeric(txtSintegra.Text)) Then
            retorno = retornarValorConsulta(Of String)($"SELECT DS_SINTEGRA FROM DBO.TBL_SINTEGRA_DOCUMENTOS WHERE CD_SINTEGRA = {txtSintegra.Text}", "", False)
        Else
            retorno = ""
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Controla o estado Habilitado ou Desabilitado dos objetos de uma tela
    ''' </summary>
    ''' <param name="Comando">Informe 1 -> Inserir | 3 -> Inicia Edição | 4 -> Salvar</param>
    ''' <remarks></remarks>
    Private Sub Controla_Botoes(ByVal Comando As Byte)



        Try

            ' Application.DoEvents repaints the status bar so the message shows before the slower
            ' lookups below run.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ''##Não possui permissão para nada
            If Me.TbPermissoes.Fields("X_INCLUIR").Value = False And Me.TbPermissoes.Fields("X_EXCLUIR").Value = False And Me.TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' With none of the include, delete or alter permissions, the fields are locked and
                ' the four main buttons disabled whatever Comando is, so no Case runs; the shared
                ' steps after the Select still run.
                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                ' A Comando other than 1, 3 or 4 matches no Case, so only the shared steps after
                ' the Select run.
                Select Case Comando

                    Case 1 ''##INCLUSAO DE NOTA

                        ' Without insert permission the fields stay disabled, but the rest of this
                        ' Case still resets the screen to the new-note defaults.
                        If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                            HabilitarCampo(ed_Documento, True)
                            HabilitarCampo(ed_NFE, True)
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False

                        End If

                        ' Mode 0 is used for a new note, and its return value is ignored here,
                        ' unlike in Case 3.
                        Call Set_Registro_Bloqueado(True, 0, Me.TbNotaEmitida, Me)

                        Call Configura_Campos(Me)

                        Ds_Motivo_Devolucao = ""

                        X_Nota_Importacao = False
                        X_Estoque_Futuro = False
                        X_Credito_IPI = False

                        ' Each array gets a single element (Length 1), so the Length > 1 check in
                        ' Case 4 skips the change record when a newly inserted note is first
                        ' saved.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}

                        ' The default species and brand are written only when they are set; when
                        ' they are empty, the box keeps its previous text.
                        If Desc_Especie <> "" Then
                            txt_Especie.Text = Desc_Especie
                        End If

                        If Desc_Marca <> "" Then
                            txt_Marca.Text = Desc_Marca
                        End If
                        ' The running tax totals for the whole note start at zero for the new
                        ' note.
                        Vl_Pre_Emprego = 0
                        Vl_ICMS_Total_NF = 0
                        Vl_Pis_Total_NF = 0
                        Vl_Cofins_Total_NF = 0
                        Vl_II_Total_NF = 0
                        Vl_Outras_Adicoes = 0
                        txtVlFcpSt.Text = 0


                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        Me.btn_Nota.Enabled = True
                        Me.btn_NFE.Enabled = True
                        Me.btn_Nfe_Detalhes.Enabled = True
                        Me.btnSintegra.Enabled = False

                        ' The Sintegra code starts locked;
                        ' ControlarEdicaoCamposFormaEmissaoTerceiros enables it only for
                        ' third-party emission.
                        HabilitarCampo(txtSintegra, False)

                        HabilitarCampo(txt_Local_Embarque, True)
                        HabilitarCampo(txt_UF_Embarque, True)

                        ' The tax base, tax and total fields below are read-only for the user;
                        ' here they are only set to zero.
                        HabilitarCampo(txtVlFcpSt, False)

                        HabilitarCampo(ed_VlBase_ICMS, False)
                        HabilitarCampo(ed_VlBase_ICMS_Subst, False)
                        HabilitarCampo(ed_VlFunrural, False)
                        HabilitarCampo(ed_VlRoyaltie, False)

                        HabilitarCampo(ed_VlICMS, False)
                        HabilitarCampo(ed_VlICMS_Subst, False)
                        HabilitarCampo(ed_VlIPI, False)
                        HabilitarCampo(ed_VlTotalFUST, False)
                        HabilitarCampo(ed_VlTotalFunttel, False)

                        HabilitarCampo(ed_VlProdutos, False)
                        HabilitarCampo(ed_VlTotalNF, False)
                        HabilitarCampo(ed_VlTotal_Descontos, False)

                        HabilitarCampo(ed_ValorBasePIS, False)
                        HabilitarCampo(ed_ValorPIS, False)
                        HabilitarCampo(ed_ValorBaseCOFINS, False)
                        HabilitarCampo(ed_ValorCOFINS, False)
                        HabilitarCampo(ed_txtValorSenar, False)

                        HabilitarCampo(ed_VlII, False)

                        HabilitarCampo(ed_ValorBaseImpostoSeletivo, False)
                        HabilitarCampo(ed_ValorImpostoSeletivo, False)
                        HabilitarCampo(ed_ValorBaseIbsCbs, False)
                        HabilitarCampo(ed_ValorIbsMunicipal, False)
                        HabilitarCampo(ed_ValorIbsEstadual, False)
                        HabilitarCampo(ed_ValorCbs, False)

                        Me.lab_Local_Embarque.Enabled = True
                        Me.lab_UF_Embarque.Enabled = True
                        Me.lbl_Solicitacao.Text = ""


                        ' Assigning the number 0 to Text stores "0" through implicit conversion.
                        Me.ed_VlBase_ICMS.Text = 0
                        Me.ed_VlBase_ICMS_Subst.Text = 0
                        Me.ed_VlFunrural.Text = 0
                        Me.ed_VlRoyaltie.Text = 0
                        Me.ed_VlICMS.Text = 0
                        Me.ed_VlICMS_Subst.Text = 0
                        Me.ed_VlIPI.Text = 0
                        Me.ed_VlProdutos.Text = 0
                        Me.ed_VlTotalNF.Text = 0
                        Me.ed_NrItens.Text = 0
                        Me.ed_NrPeso_Destino.Text = 0
                        Me.ed_VlTotal_Descontos.Text = 0
                        Me.ed_ValorBasePIS.Text = 0
                        Me.ed_ValorPIS.Text = 0
                        Me.ed_ValorBaseCOFINS.Text = 0
                        Me.ed_ValorCOFINS.Text = 0
                        Me.ed_txtValorSenar.Text = 0
                        Me.ed_Documento.Text = ""
                        Me.ed_NFE.Text = ""
                        ed_NrProtocoloNFE.Text = ""
                        ' The NFe status and the entry status are reset to their starting values
                        ' for an unsent note.
                        AtualizarStatusNfe(0, "")
                        AtualizarStatusLancamento(1)
                        Me.txtSintegra.Text = ""
                        X_Digitacao_Retroativa = False
                        Pr_Cota_Capital = ""

                        ' One CancelEventArgs is shared by the three Validating calls below, and
                        ' its Cancel flag is never checked, so a failed validation does not stop
                        ' the insert.
                        Dim cancelaEvento As New System.ComponentModel.CancelEventArgs

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ' The company's filial is put into the field, and its Validating handler
                        ' is called directly so the filial description and related data load;
                        ' txt_DescCampo is cleared after each such call.
                        Me.ed_Filial.Text = Codigo_Filial
                        Me.ed_Filial_Validating(sender:=Me, e:=cancelaEvento)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
                        Application.DoEvents()

                        If X_Utiliza_Destino_Operacao Then
                            cmb_Nr_Destino_Operacao.Enabled = True
                            Pnl_Destino_Operacao.Visible = True
                        Else
                            cmb_Nr_Destino_Operacao.Enabled = False
                            Pnl_Destino_Operacao.Visible = False
                        End If

                        frm_Principal.st_Status.Text = "Buscando dados da Série."
                        Application.DoEvents()
                        ' When no numeric default series is known, the active series for this
                        ' filial and company is looked up. The filial filter reads ed_Filial, so
                        ' this must run after the filial is filled above. The result is kept in
                        ' Nr_Serie_Padrao_NF, so later inserts skip the query.
                        If Not IsNumeric(Nr_Serie_Padrao_NF) Then Nr_Serie_Padrao_NF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & Me.ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")

                        Me.txt_SerieNF.Text = Nr_Serie_Padrao_NF
                        Me.txt_SerieNF_Validating(sender:=Me, e:=cancelaEvento)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                        ' Freight type 1 is the default, and its Validating handler fills in its
                        ' description.
                        Me.txt_Frete.Text = 1
                        Me.txt_Frete_Validating(sender:=Me, e:=cancelaEvento)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Validando Status."

                        ' The dates come from the server, not the workstation clock; argument 1
                        ' fills the date fields, and argument 3 fills the exit time below.
                        Me.txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        Me.txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        ed_Lancamento_Faturamento.Text = ""

                        ' The exit date and time are filled in only when X_Data_Hora_Saida_NF is
                        ' set; otherwise they keep their previous content.
                        If X_Data_Hora_Saida_NF Then
                            Me.txt_DtSaida.Text = Busca_DataHora_Servidor(1)
                            Me.txt_Hora_Saida.Text = Busca_DataHora_Servidor(3)
                        End If

                        ' The NFe purpose and type both default to 1, and their labels are read
                        ' back from those fields with CLng.
                        Me.txt_Finalidade_NFe.Text = 1
                        Me.txt_Tipo_NFe.Text = 1

                        Me.lbl_Finalidade_NFe.Text = Get_Finalidade_NFe(CLng(Me.txt_Finalidade_NFe.Text))
                        Me.lbl_Tipo_NFe.Text = Get_Tipo_NFe(CLng(Me.txt_Tipo_NFe.Text))

                        ' The presence-indicator combo is set from the configured Nr_Ind_Pres
                        ' through its index in the collection.
                        Me.cmb_Nr_Ind_Pres.SelectedIndex = Get_Index_Colecao_Nr_Ind_Pres(Nr_Ind_Pres)

                        ' The ICMS TRR message button appears only for company type 5; Case 4
                        ' repeats this check.
                        If Cod_Tipo_Empresa = 5 Then
                            Me.btn_Mensagem_ICMS_TRR.Visible = True
                        Else
                            Me.btn_Mensagem_ICMS_TRR.Visible = False
                        End If

                        Me.btn_Atualizar_Ficha_Tecnica.Enabled = False

                        pnlTipoNotaFinalidade.Visible = False

                        txtTipoOperacao.Enabled = False

                        frm_Principal.ErrorProvider.Clear()
                        ' Field formatting runs last, after all the default values are in place.
                        Call Formata_Campos()


                    Case 3 ''##OPCAO ALTERAR

                        ' Without alter permission this Case does nothing, and the screen keeps
                        ' its current state.
                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            ' When mode 1 returns True, the whole routine stops here, so the
                            ' shared steps after the Select do not run and the status bar keeps
                            ' the "Aguarde..." text.
                            If Set_Registro_Bloqueado(True, 1, Me.TbNotaEmitida, Me) Then
                                Exit Sub
                            End If

                            Ds_Motivo_Devolucao = ""
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            ' The changed-values flag starts over for this edit session.
                            X_Alterou_Valores = False

                            Call Configura_Campos(Me)

                            If Me.TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            ' Outside third-party emission, the document and NFe numbers can be
                            ' edited only during retroactive entry;
                            ' ControlarEdicaoCamposFormaEmissaoTerceiros, called below, can
                            ' re-enable them, so it must run after this.
                            Me.ed_Documento.Enabled = X_Digitacao_Retroativa
                            Me.ed_NFE.Enabled = X_Digitacao_Retroativa

                            Me.btn_Cancelar.Enabled = True

                            ' For a future-stock note, the goods-arrival buttons are active and
                            ' the exit date and time are locked and greyed; for any other note,
                            ' the reverse applies.
                            If X_Estoque_Futuro Then

                                Me.btn_Informar_Chegada_Mercadoria.Enabled = True

                                Me.btn_Estornar_Chegada_Mercadoria.Enabled = True

                                txt_DtSaida.Enabled = False
                                txt_Hora_Saida.Enabled = False
                                lab_DtSaida.Enabled = False
                                lab_Hora_Saida.Enabled = False

                                txt_DtSaida.BackColor = SystemColors.ButtonFace
                                txt_Hora_Saida.BackColor = SystemColors.ButtonFace

                            Else

                                Me.btn_Informar_Chegada_Mercadoria.Enabled = False

                                Me.btn_Estornar_Chegada_Mercadoria.Enabled = False

                                txt_DtSaida.Enabled = True
                                txt_Hora_Saida.Enabled = True
                                lab_DtSaida.Enabled = True
                                lab_Hora_Saida.Enabled = True

                                txt_DtSaida.BackColor = SystemColors.Window
                                txt_Hora_Saida.BackColor = SystemColors.Window

                            End If

                            ' Referencing a rural producer's note is allowed only on a
                            ' counter-note.
                            If X_Contra_Nota Then
                                Me.btn_ReferenciarNF_Produtor_Rural.Enabled = True
                            Else
                                Me.btn_ReferenciarNF_Produtor_Rural.Enabled = False
                            End If

                            If X_Utiliza_Destino_Operacao Then
                                Me.cmb_Nr_Destino_Operacao.Enabled = True
                                Me.Pnl_Destino_Operacao.Visible = True
                            Else
                                Me.cmb_Nr_Destino_Operacao.Enabled = False
                                Me.Pnl_Destino_Operacao.Visible = False
                            End If

                            Me.btn_Atualizar_Ficha_Tecnica.Enabled = False

                            ' The note-type panel shows only when the NFe purpose is 5 or 6.
                            pnlTipoNotaFinalidade.Visible = (txt_Finalidade_NFe.Text = 5 OrElse txt_Finalidade_NFe.Text = 6)

                            ControlarEdicaoCamposFormaEmissaoTerceiros()

                            ' When this check returns True, Exit Select skips only the
                            ' txtTipoOperacao lock below; the shared steps after the Select still
                            ' run.
                            If VerificaConfiguracaoEntidadePublica() Then
                                Exit Select
                            End If

                            txtTipoOperacao.Enabled = False

                        End If

                    Case 4 '##SALVAR

                        ' Saving locks all fields and calls Set_Registro_Bloqueado in mode 2, the
                        ' counterpart to mode 1 used on edit.
                        Call Habilita_Campo(2, Me)

                        Call Set_Registro_Bloqueado(True, 2, Me.TbNotaEmitida, Me)

                        Ds_Motivo_Devolucao = ""

                        ' After saving, New and Edit follow the insert and alter permissions, and
                        ' Save, Delete and Cancel are turned off.
                        If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False

                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Saved notes never allow the exit date and time to be edited; only Case 3
                        ' can enable them again.
                        txt_DtSaida.Enabled = False
                        txt_Hora_Saida.Enabled = False
                        lab_DtSaida.Enabled = False
                        lab_Hora_Saida.Enabled = False

                        If X_Utiliza_Destino_Operacao Then
                            Me.Pnl_Destino_Operacao.Visible = True
                        Else
                            Me.Pnl_Destino_Operacao.Visible = False
                        End If

                        If Cod_Tipo_Empresa = 5 Then
                            Me.btn_Mensagem_ICMS_TRR.Visible = True
                        Else
                            Me.btn_Mensagem_ICMS_TRR.Visible = False
                        End If

                        ' The change record is written only when the previous snapshot has more
                        ' than one element, that is, when it holds real screen values and not the
                        ' 1-element placeholder from Case 1.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Updating the technical sheet is allowed only when the entry status is
                        ' Finalizado.
                        Me.btn_Atualizar_Ficha_Tecnica.Enabled = (_statusLancamento = Enums.Faturamento.EStatusLancamento.Finalizado)

                        ' The current snapshot becomes the baseline, so the next save compares
                        ' against what was just stored.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        ' After a save, the print and NFe buttons are reset from the emission form
                        ' and the document species.
                        ControlarBotoesFormaEmissaoTerceiros()

                End Select

            End If

            ' The steps from here on run for every Comando, unless the edit lock made the routine
            ' exit early.
            CarregarConfiguracaoUnidadeProdutiva()

            ' Reprocessing is shown to user code 0 and to administrators.
            Me.btn_Reprocessar_Faturamento.Visible = (Codigo_Usuario = 0) Or (X_Usuario_Administrador)

            txtVlFcpSt.Enabled = False

            ' The e-doc send button appears only when the NFe status is Cancelada.
            btnEnviarEDoc.Visible = _statusNfe = Enums.Faturamento.EStatusNfe.Cancelada

            cmbEnviadoEdoc.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."


        Catch Ex As Exception
            TrataErroDevolucaoRapida(Ex)
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Ex)
        End Try

    End Sub


    ''' <summary>
    ''' When the productive unit is required, the label turns bold and moves to left 35; otherwise
    ''' it uses regular style at left 52.
    ''' </summary>
    Private Sub CarregarConfiguracaoUnidadeProdutiva()

        Label_UnidadeProdutiva.Font = New Font(Label_UnidadeProdutiva.Font, If(_configuracoesPadroesSistema.UnidadeProdutivaObrigatoria, FontStyle.Bold, FontStyle.Regular))
        Label_UnidadeProdutiva.Left = If(_configuracoesPadroesSistema.UnidadeProdutivaObrigatoria, 35, 52)

    End Sub

    ''' <summary>
    ''' For third-party emission, only the Nota button is enabled and the species is not checked.
    ''' Otherwise the species decides: "", "NF" and "NFS" enable Nota, "NFE" and "NFSE" enable NFE,
    ''' and "NF/NFE" enables both.
    ''' </summary>
    Private Sub ControlarBotoesFormaEmissaoTerceiros()

        If (FormaEmissaoTerceiros) Then
            btn_Nota.Enabled = True
            btn_NFE.Enabled = False
            btn_Nfe_Detalhes.Enabled = False

            Exit Sub
        End If

        Dim especieNota = RetornarEspecieNotaFiscal()

        btn_Nota.Enabled = (especieNota = "" OrElse especieNota = "NF" OrElse
                            especieNota = "NFS" OrElse
                            especieNota = "NF/NFE")

        btn_NFE.Enabled = (especieNota = "NFE" OrElse especieNota = "NFSE" OrElse especieNota = "NF/NFE")
        ' Outside third-party emission, NFe details are always available, whatever the species.
        btn_Nfe_Detalhes.Enabled = True

        ' Per-company NFe customisations are checked only when the NFe button ends up enabled.
        If (btn_NFE.Enabled) Then
            Verifica_Personalizacao_NFE()
        End If

    End Sub

    ''' <summary>
    ''' When a Sintegra code is returned, it and its description are shown. When there is no code
    ''' and the note is not third-party, the Sintegra and series fields are cleared. For third-party
    ''' emission with no code, the fields keep their current values.
    ''' </summary>
    Private Sub ControlarEdicaoCamposFormaEmissaoTerceiros()

        Dim codigoDocumentoSintegra As String = RetornarCodigoSintegra()
        Dim habilitarCamposSintegra As Boolean = FormaEmissaoTerceiros

        If (codigoDocumentoSintegra <> "") Then
            txtSintegra.Text = codigoDocumentoSintegra
            lblSintegra.Text = carregarDescricaoSintegra()
        ElseIf (Not FormaEmissaoTerceiros = True) Then
            txtSintegra.Text = ""
            lblSintegra.Text = ""

            txt_SerieNF.Text = ""
            lbl_SerieNF.Text = ""

        End If

        ' The Sintegra code and its search button can be edited only for third-party emission.
        btnSintegra.Enabled = habilitarCamposSintegra
        HabilitarCampo(txtSintegra, habilitarCamposSintegra)

        ' The document and NFe numbers are always editable for third-party emission; otherwise
        ' they follow X_Digitacao_Retroativa.
        If (FormaEmissaoTerceiros) Then
            HabilitarCampo(ed_Documento, True)
            HabilitarCampo(ed_NFE, True)

        Else
            HabilitarCampo(ed_Documento, X_Digitacao_Retroativa)
            HabilitarCampo(ed_NFE, X_Digitacao_Retroativa)

        End If

    End Sub

    ''' <summary>
    ''' Returns whether the document type is marked for use and consumption, and returns False
    ''' before any query when the input is empty or not an integer.
    ''' </summary>
    Public Function BuscarUsoConsumo(ByVal tipoDocumento As String) As Boolean

        If String.IsNullOrWhiteSpace(tipoDocumento) Then
            Return False
        End If

        Dim codigoTipoDocumento As Long
        ' Only the parsed Long is placed in the query; for example, "12" queries CD_TIPODOCUMENTO
        ' = 12, and "12a" returns False.
        If Not Long.TryParse(tipoDocumento, codigoTipoDocumento) Then
            Return False
        End If

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(String.Format("SELECT X_NOTA_USO_CONSUMO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {0}",
                                                                                                  codigoTipoDocumento))
    End Function

    ''' <summary>
    ''' The panel, its label and the combo show only when the company type is 3 and the document is
    ''' for use and consumption; every other combination hides them and disables the combo.
    ''' </summary>
    Public Sub HabilitaCamposFinalidadeConsumo(ByVal TipoEmpresa As String, _
                                                ByVal UsoConsumo As Boolean)

        If TipoEmpresa = 3 Then
            If UsoConsumo Then
                Me.Panel46.Visible = True
                Me.Label17.Visible = True
                Me.cmbFinalidadeConsumo.Enabled = True
            Else
                Me.Panel46.Visible = False
                Me.Label17.Visible = False
                Me.cmbFinalidadeConsumo.Enabled = False
            End If
        Else
            Me.Panel46.Visible = False
            Me.Label17.Visible = False
            Me.cmbFinalidadeConsumo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the print/NFe buttons first, then the Sintegra and number fields, where both must
    ''' be updated in one step.
    ''' </summary>
    Private Sub ControlarTipoDocumentoFormaEmissaoTerceiros()

        Call ControlarBotoesFormaEmissaoTerceiros()
        Call ControlarEdicaoCamposFormaEmissaoTerceiros()

    End Sub

End Class
