' Manages the toolbar, permissions and edit state of the form for items on an entry invoice.
' Get_Permissao_User_OLD loads this user's permission row for the form into TbPermissoes.
' Controla_Botoes then reads those flags to put the form into a blank new-item state (command 1),
' an editing state (command 3) or a read-only view state (command 4). Alterar and Cancelar check
' their preconditions and then call Controla_Botoes or Localizar. Relatorio saves the item when
' needed before printing the whole invoice. TbPermissoes must hold a row before Controla_Botoes or
' Relatorio read its fields, and command 4 logs changes by comparing screen snapshots.
Imports System.Data.SqlClient
Imports calviFen.IntegracaoContabil.Options
Imports calviFen.IntegracaoContabil.Repositorios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Services
Imports nMivorio.Design.ViewModels.Servicos.Interfaces
Imports Mivorio.Empresarial.UI.Helpers.IBPT

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes on the shared connection with a client-side cursor, filtered by this
    ''' form's name and the logged-in user code. The recordset stays open afterwards because
    ''' Controla_Botoes and Relatorio read its fields later. Any error goes to Trata_Erros together
    ''' with the method name, so callers never receive the exception.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            TbPermissoes.ActiveConnection = CnBanco
            TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")")
            Dim SQL As String = ""
            '-----------------------------------------------------------------------
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' The suffix is added only when include, delete and alter are all False; any one
                ' granted right keeps the normal title.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
            '-----------------------------------------------------------------------
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Points the toolbar and each button at images in the main form's shared menu ImageList by
    ''' fixed index. If an index is missing from that list, the call throws and Trata_Erros reports
    ''' it, and the buttons after that point get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Explicação-> Esta rotina, carrega todas as imagens para o componente LIst do formulário, para serem
            'utilizadas pelo sistema. Isto torna o processamento mais rápido e menos pesado, pois, são poucas
            'variáveis objetos instanciadas. Os nomes dos ícones de cada indice deve ser descrito no próprio componente ImageList.
            'Determina a Imagem List que será utilizada pelo ToolBar...
            bar_Menu.ImageList = frm_Principal.img_Menus
            'Ícone para os botões...
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            ' btn_Serie reuses index 10, so it shows the same image as btn_Detalhamento.
            btn_Serie.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central state switch for the form. Command 1 prepares a blank item, command 3 opens the
    ''' shown item for editing, and command 4 shows it read-only and logs field changes. Any other
    ''' value changes only the status text. Every branch reads TbPermissoes, so the permission row
    ''' must already be loaded.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            'Explicação-> Quando o usuário não tiver permissão de acesso, desabilita todos os botões do form.
            '-----------------------------------------------------------------------
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' This branch runs whatever Comando is, so a user with no include, delete or alter
                ' right can never reach the editing states.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                '-----------------------------------------------------------------------
            Else
                Select Case Comando
                    Case 1
                        '-----------------------------------------------------------------------
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            ' For a new item, Salvar and Excluir follow the include right only.
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        '-----------------------------------------------------------------------
                        Configura_Campos(Me)
                        '-----------------------------------------------------------------------
                        ReDim Vetor_Dados_Atual(0)
                        ' Both snapshots shrink to one element. Because of this, the Length > 1
                        ' test in command 4 skips change logging the first time a newly saved item
                        ' is shown.
                        ReDim Vetor_Dados_Anterior(0)
                        '-----------------------------------------------------------------------
                        ed_Item.Text = ""
                        ' Assigning the Integer 0 to Text shows "0", so the totals start from zero
                        ' rather than blank.
                        ed_TotalVlBase_ICMS.Text = 0
                        ed_TotalVl_ICMS.Text = 0
                        ed_TotalVl_ICMS_Mono.Text = 0
                        ed_TotalVl_ICMSSubst.Text = 0
                        ed_TotalVlBase_ICMSSubst.Text = 0
                        ed_TotalVl_IPI.Text = 0
                        ed_TotalVl_Funrural.Text = 0
                        ed_TotalVl_Custo_Operacao.Text = 0
                        ed_TotalVl_PIS.Text = 0
                        ed_TotalVl_Cofins.Text = 0
                        ed_VlICMS_Frete.Text = 0
                        ed_VlPIS_Frete.Text = 0
                        ed_VlCofins_Frete.Text = 0
                        ed_TotalVl_Produtos.Text = 0
                        ed_VlFcp.Text = 0
                        ed_VlFcpSt.Text = 0
                        lbl_NCM.Text = ""
                        '-----------------------------------------------------------------------
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        '-----------------------------------------------------------------------
                        If (txt_Produto.Enabled = True) Then
                            ' Focus moves only if Habilita_Campo and Configura_Campos left the
                            ' product field enabled.
                            txt_Produto.Focus()
                        End If
                        '-----------------------------------------------------------------------
                        If IsNumeric(frm_NotaFiscal_Entrada.txt_Moeda.Text) Then
                            ' The foreign-currency unit price can be typed only when the invoice
                            ' header form holds a numeric currency code.
                            txt_VlUnitario_Moeda.Enabled = True
                            lab_VlUnitario_Moeda.Enabled = True
                        Else
                            txt_VlUnitario_Moeda.Enabled = False
                            lab_VlUnitario_Moeda.Enabled = False
                        End If
                        If txt_VlUnitario_Moeda.Enabled = False Then
                            ' The currency columns in the detail grid follow the enabled state of
                            ' the currency price field, so they are hidden whenever it is locked.
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                        Else
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                        End If
                        ' Lot fields depend on the product code currently in txt_Produto. When
                        ' that text is not a valid code, the lot check runs for product 0.
                        ConfiguraCamposLote()
                        '-----------------------------------------------------------------------
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            ' Warehouse fields open only when warehouse control is switched on
                            ' (value 1) and this user is allowed to choose a warehouse. The label
                            ' is bold unless EspecieNFSe is set.
                            If X_Permitir_Usuario_Almoxarifado Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lab_Almoxarifado.Enabled = True
                                '-----------------------------------------------------------------------
                                lab_Almoxarifado.Font = New Font(lab_Almoxarifado.Font, CType(IIf(EspecieNFSe, FontStyle.Regular, FontStyle.Bold), FontStyle))
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                                '-----------------------------------------------------------------------
                                lab_Almoxarifado.Font = New Font(lab_Almoxarifado.Font, FontStyle.Regular)
                            End If
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lab_Almoxarifado.Enabled = False
                            '-----------------------------------------------------------------------
                            lab_Almoxarifado.Font = New Font(lab_Almoxarifado.Font, FontStyle.Regular)
                        End If
                        'Se for UNÁRIA usa o Almoxarifado Padrão... Preguiça de fazer Um Novo Check para LIberar 
                        'apenas o Almoxerifado padrão, como sempre foi....
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            ' The default warehouse is filled in even when the warehouse fields
                            ' are disabled, so a new item starts with it whenever a numeric
                            ' default exists.
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If
                        '-----------------------------------------------------------------------
                        Nr_Fator_Conversao = 0
                        '-----------------------------------------------------------------------

                        X_Alterou_Base_Imposto_Seletivo = False
                        ' Both flags are reset for each new item, so earlier manual edits of the
                        ' selective-tax and IBS/CBS bases do not carry over.
                        X_Alterou_Base_IbsCbs = False
                        ' The IBS, CBS and selective tax rates can be typed only for a new item;
                        ' command 3 locks them again.
                        txtAliquotaIBSMunicipal.Enabled = True
                        txtAliquotaIBSEstadual.Enabled = True
                        txtAliquotaCBS.Enabled = True
                        txtAliquotaImpostoSeletivo.Enabled = True

                        ' Fields are formatted before the header data loads, and validation marks
                        ' from the shared ErrorProvider are cleared last.
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                        '-----------------------------------------------------------------------
                    Case 3
                        ' The whole edit setup depends on the alter right; without it, command 3
                        ' leaves the form unchanged.
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Editar stays off while editing. Relatorio relies on this to know
                            ' that unsaved edits may exist.
                            btn_Editar.Enabled = False

                            Configura_Campos(Me)
                            '-----------------------------------------------------------------------
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            ConfiguraCamposLote()

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado Then
                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    lab_Almoxarifado.Enabled = True
                                    '-----------------------------------------------------------------------
                                    lab_Almoxarifado.Font = New Font(lab_Almoxarifado.Font, CType(IIf(EspecieNFSe, FontStyle.Regular, FontStyle.Bold), FontStyle))
                                Else
                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    lab_Almoxarifado.Enabled = False
                                    '-----------------------------------------------------------------------
                                    lab_Almoxarifado.Font = New Font(lab_Almoxarifado.Font, FontStyle.Regular)
                                End If
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                                '-----------------------------------------------------------------------
                                lab_Almoxarifado.Font = New Font(lab_Almoxarifado.Font, FontStyle.Regular)
                            End If

                            '-----------------------------------------------------------------------
                            If IsNumeric(frm_NotaFiscal_Entrada.txt_Moeda.Text) Then
                                txt_VlUnitario_Moeda.Enabled = True
                                lab_VlUnitario_Moeda.Enabled = True
                            Else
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

                            '-----------------------------------------------------------------------
                            If IsNumeric(txt_CME.Text) Then
                                ' When a numeric CME is set, its X_INFORMAR_CONTA_CTB_ENTRADAS
                                ' flag in TBL_CME decides whether the account and history fields
                                ' can be edited. With a non-numeric CME, those fields keep
                                ' whatever state Habilita_Campo and Configura_Campos gave them.
                                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                      Me.Name,
                                                      "X_INFORMAR_CONTA_CTB_ENTRADAS",
                                                      "TBL_CME",
                                                      "CD_CME = " & txt_CME.Text,
                                                      "",
                                                      "") Then
                                    lab_Conta_Contabil.Enabled = True
                                    txt_Conta_Contabil.Enabled = True
                                    lbl_Conta_Contabil.Enabled = True
                                    btn_Conta_Contabil.Enabled = True
                                    lab_Historico.Enabled = True
                                    txt_Historico.Enabled = True
                                    lbl_Historico.Enabled = True
                                    btn_Historico.Enabled = True
                                Else
                                    ' When the CME does not ask for an account, all eight account
                                    ' and history controls are locked together.
                                    lab_Conta_Contabil.Enabled = False
                                    txt_Conta_Contabil.Enabled = False
                                    lbl_Conta_Contabil.Enabled = False
                                    btn_Conta_Contabil.Enabled = False
                                    lab_Historico.Enabled = False
                                    txt_Historico.Enabled = False
                                    lbl_Historico.Enabled = False
                                    btn_Historico.Enabled = False
                                End If
                            End If

                            ' Rates are locked when editing an existing item, unlike command 1.
                            txtAliquotaIBSMunicipal.Enabled = False
                            txtAliquotaIBSEstadual.Enabled = False
                            txtAliquotaCBS.Enabled = False
                            txtAliquotaImpostoSeletivo.Enabled = False

                            '-----------------------------------------------------------------------
                        End If
                    Case 4

                        ' View state: fields are locked, and only Novo and Editar are offered,
                        ' each according to its own right.
                        Habilita_Campo(2, Me)
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        Formata_Campos()
                        If IsNumeric(txt_Unidade_Conversao.Text) Then
                            ' When a conversion unit is set, the converted quantity and the
                            ' converted unit value are appended to the unit label text for
                            ' display.
                            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                        End If

                        frm_Principal.ErrorProvider.Clear()
                        ' The current screen values become a snapshot. A change log is written
                        ' against the item's ID only when the previous snapshot is a real one. For
                        ' example, after command 1 the previous snapshot has length 1, so nothing
                        ' is logged; a later command 4 after an edit compares against the snapshot
                        ' taken here.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline, so the next save logs only
                        ' what changed after this point.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            ' Reached only when no exception occurred; otherwise the status keeps its "Aguarde"
            ' text.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the lot controls on or off according to whether the product in txt_Produto uses lot
    ''' control. Both Controla_Botoes commands 1 and 3 call it.
    ''' </summary>
    Private Sub ConfiguraCamposLote()

        Dim codProduto As Int32

        ' If parsing fails, TryParse leaves codProduto at 0, and that value is passed to
        ' UsaControleLote.
        Int32.TryParse(txt_Produto.Text, codProduto)

        If _loteServico.UsaControleLote(codProduto) Then
            ' When lot control applies, the link label is bold unless EspecieNFSe is set;
            ' otherwise it goes back to regular.
            txt_Lote.Enabled = True
            lbl_Lote.Enabled = True
            btn_Lote.Enabled = True
            lkb_Lote.Enabled = True
            '-----------------------------------------------------------------------
            lkb_Lote.Font = New Font(lkb_Lote.Font, If(EspecieNFSe, FontStyle.Regular, FontStyle.Bold))
        Else
            txt_Lote.Enabled = False
            lbl_Lote.Enabled = False
            btn_Lote.Enabled = False
            lkb_Lote.Enabled = False
            '-----------------------------------------------------------------------
            lkb_Lote.Font = New Font(lkb_Lote.Font, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Prints the whole entry invoice to which this item belongs. An item with no ID is saved
    ''' first. For a saved item, the user is asked whether to save first, but only when the form is
    ''' in an editing state and the user has the alter right.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' Without a numeric ID the item has not been stored, so Gravar(0) runs before printing
            ' is allowed.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                '-----------------------------------------------------------------------
                'Caso, o Usuário pressione o CANCELAR na tela de Confs. de Impressão...
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
                '-----------------------------------------------------------------------

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button means the form is in command 1 or 3, where unsaved
                    ' changes may exist.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            '----------------------------------------------------------------------
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The filter uses the invoice entry code rather than the item ID, so the report covers
            ' the full invoice and not only this item.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA} = " & ed_Entrada.Text
            Centra_Relatorio("rel_NotaFiscal_Entrada.lay",
                     "DADOS DA NOTA FISCAL DE ENTRADA.",
                     "Relatório de Nota Fiscal de Entrada",
                      New Opcoes_Relatorio(True, True), "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Guards run in order: the invoice is not finalized, Editar is available, and the day limit
    ''' for changes allows it. Only after all three does command 3 open the item for editing.
    ''' </summary>
    Private Sub Alterar()
        Try

            ' Statuses 2 and 99 are treated as finalized here. The text is compared as a number,
            ' so a non-numeric status text raises an error that Trata_Erros handles.
            If (dalroLor.frm_NotaFiscal_Entrada.ed_Status.Text = 2) Or
               (dalroLor.frm_NotaFiscal_Entrada.ed_Status.Text = 99) Then
                MsgBox("Atenção... Nota Fiscal Nr. " & dalroLor.frm_NotaFiscal_Entrada.txt_Documento.Text & " FINALIZADA." & vbCr & "" &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Editar is disabled while already editing or without the alter right, so pressing it
            ' again does nothing.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            ' Verifica_Dias_Alterar_Dados checks the item's registration date; a False result
            ' blocks editing.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then
                Exit Sub
            End If
            Controla_Botoes(3)
            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards changes on screen: a saved item is reloaded from the database, and an unsaved one
    ''' resets the form to a blank new item.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' The item code is passed through Codigo_Pesquisado, which Localizar uses to
                ' reload the stored record.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                ' The fields are reset first, so command 1 starts from a blank form.
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
