' Manages the item screen of a requisition. Get_Permissao_User_OLD loads the user's permission row
' for this form into TbPermissoes. That recordset must already be open before Controla_Botoes,
' Relatorio, or any method that calls them reads its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
' Controla_Botoes switches the form between states by command code: 1 from Cancelar, 3 from
' Alterar, and 4. Conversao_Unidade derives converted quantity and unit value from a unit's
' factor. Relatorio, Alterar, Cancelar and Excluir are the toolbar actions that save, print, edit,
' reload or delete an item and then hand control back to Controla_Botoes or other form methods.
Imports ADODB
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.IO.MemoryStream
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Bibliotecas.Extensoes

Partial Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a client-side query for the row matching this form's name and the current user, and
    ''' leaves TbPermissoes open so later methods can keep reading its flags. When all three flags
    ''' are False, it adds " - SOMENTE LEITURA" to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' DoEvents lets the status text repaint before the blocking database call runs.
            Application.DoEvents()

            Dim Sql_2 As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql_2 = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql_2)
            Sql_2 = String.Empty
            ' Reads the current row directly; if no row matched, reading Fields at EOF raises an
            ' error that the Catch passes to Trata_Erros, and the title stays unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Text = Text + " - SOMENTE LEITURA"

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Every toolbar image comes from frm_Principal.img_Menus by fixed position, so inserting or
    ''' reordering images in that list changes the icons here. Index 3 is not used, and the history
    ''' button uses index 96.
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
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Serie.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the state to apply: only 1, 3 and 4 are handled, and any other value skips
    ''' straight to the lote validation at the end. A user with no include, delete or alter flag is
    ''' locked to read-only whatever Comando is, and the Select is skipped.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In state 1, Salvar and Excluir follow only the include flag.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ' Shrinks both snapshot arrays to one element each, so Length is 1. The
                        ' first state-4 pass after this therefore skips change logging and only
                        ' stores its snapshot as the previous one.
                        ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)
                        ' Clears the promotion variables that state 4 passes to
                        ' Get_Produto_Promocao, so a new item does not inherit the last item's
                        ' promotion.
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        ' Whether the unit value can be edited depends on
                        ' X_Altera_Valor_Requisicao, not on the permission flags.
                        If X_Altera_Valor_Requisicao = False Then txt_VlUnitario.Enabled = False Else txt_VlUnitario.Enabled = True
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        ' Lote controls are enabled only when Usa_Controle_por_Lote equals exactly
                        ' 1.
                        If Usa_Controle_por_Lote = 1 Then
                            txt_Lote.Enabled = True
                            lbl_Lote.Enabled = True
                            btn_Lote.Enabled = True
                        Else
                            txt_Lote.Enabled = False
                            lbl_Lote.Enabled = False
                            btn_Lote.Enabled = False
                        End If
                        ' Almoxarifado controls need both the module setting (=1) and
                        ' X_Permitir_Usuario_Almoxarifado; either one off disables all four
                        ' controls.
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
                        ' The default almoxarifado is filled in after the enable checks, so it is
                        ' set even when the user cannot change it. It is skipped when the default
                        ' code is not numeric.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If
                        txt_DescCampo = ""
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without the alter flag, state 3 changes nothing at all; buttons and
                        ' fields stay as they were.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            ' While editing, Excluir depends on the delete flag, unlike state 1,
                            ' where it follows the include flag.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            If X_Altera_Valor_Requisicao = False Then
                                txt_VlUnitario.Enabled = False
                            Else
                                txt_VlUnitario.Enabled = True
                            End If
                            If Usa_Controle_por_Lote = 1 Then
                                txt_Lote.Enabled = True
                                lbl_Lote.Enabled = True
                                btn_Lote.Enabled = True
                            Else
                                txt_Lote.Enabled = False
                                lbl_Lote.Enabled = False
                                btn_Lote.Enabled = False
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
                        End If
                    ' State 4 is the display state: fields are disabled, Novo and Editar follow
                    ' the include and alter flags, and Salvar, Excluir and Cancelar are turned
                    ' off.
                    Case 4
                        Call Habilita_Campo(2, Me)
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
                        ' Appends the converted quantity and value to the conversion label only
                        ' when a numeric conversion unit is present.
                        If IsNumeric(txt_Unidade_Conversao.Text) Then lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                        frm_Principal.ErrorProvider.Clear()

                        ' Passes the product, the default payment code and the header's emission
                        ' date, along with the same promotion variables that state 1 clears.
                        Call Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, frm_Requisicao.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)

                        ' Takes a snapshot of the screen values. When the previous snapshot holds
                        ' real data (Length > 1), both are handed to Grava_Vetor_Dados_Tela for
                        ' this item's ID. The current snapshot then becomes the baseline, so each
                        ' display compares against the one before it.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_REQUISICAO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' Runs after every state, including the read-only path, with the current product code
            ' and the lote controls.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, lab_Lote, txt_Lote, lbl_Lote, btn_Lote, False)

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the factor for the unit code typed in txt_Unidade_Conversao. Converted quantity =
    ''' quantity × factor, and converted unit value = unit value ÷ factor. For example, quantity 10,
    ''' unit value 24 and factor 12 give 120 and 2. A non-numeric code or an unknown unit resets the
    ''' labels and sets Nr_Fator_Conversao to 0.
    ''' </summary>
    Private Sub Conversao_Unidade()
        Try
            If Not IsNumeric(txt_Unidade_Conversao.Text) Then
                lbl_Unidade_Conversao.Text = ""
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_NrQuantidade_Convertida.Visible = False
                lbl_VlUnitario_Convertido.Visible = False
                Nr_Fator_Conversao = 0
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Verificando Unidade de Conversão."

            Application.DoEvents()

            Dim Tb1 As Recordset = New Recordset
            Dim Sql_Produto As String

            With Tb1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' CLng rounds any decimal to a whole code, and invariant formatting keeps
                ' culture-specific separators out of the SQL text.
                Sql_Produto = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & CLng(txt_Unidade_Conversao.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, Sql_Produto)
                Sql_Produto = String.Empty
                ' The client-side cursor set above is what gives RecordCount a real row count
                ' here.
                If .RecordCount > 0 Then
                    Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                    lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                Else
                    lbl_Unidade_Conversao.Text = ""
                    lbl_NrQuantidade_Convertida.Text = 0
                    lbl_VlUnitario_Convertido.Text = 0
                    lbl_NrQuantidade_Convertida.Visible = False
                    lbl_VlUnitario_Convertido.Visible = False
                    Nr_Fator_Conversao = 0
                    ' Closes the recordset before the early exit, because the Close below is
                    ' skipped on this path.
                    Tb1.Close()
                    Exit Sub
                End If
                Tb1.Close()
                Tb1 = Nothing
            End With

            st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."

            Application.DoEvents()
            ' The factor > 0 check prevents division by zero; with a zero factor the converted
            ' labels keep their earlier values.
            If IsNumeric(txt_Unidade_Conversao.Text) And Nr_Fator_Conversao > 0 Then
                lbl_NrQuantidade_Convertida.Text = CDbl(txt_NrQuantidade.Text) * CDbl(Nr_Fator_Conversao)
                lbl_VlUnitario_Convertido.Text = CDbl(txt_VlUnitario.Text) / CDbl(Nr_Fator_Conversao)
            End If
            ' Formatting runs before the label text is built, so the appended numbers appear in
            ' their formatted form.
            Call Formata_Campos()
            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the requisition that contains this item. An item without an ID is saved first, and
    ''' printing is abandoned if the save still produces no ID.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' A saved item counts as possibly modified when the user may alter and Editar is
                ' disabled, which is how states 1 and 3 leave it, so the user is asked to save
                ' before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula restricts the report to the current requisition code and is
            ' set before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_REQUISICAO.CD_REQUISICAO} = " & ed_Requisicao.Text
            Call Centra_Relatorio("rel_Requisicao.lay", "REQUISIÇÃO", "Relatório das Requisições.", Nothing, "", 0)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit state only after these checks pass: the header status must not be 2, and status
    ''' 3 is blocked unless X_Altera_Requisicao_Parcial allows partial changes. Editar must be
    ''' enabled, and Verifica_Dias_Alterar_Dados must accept the registration date.
    ''' </summary>
    Private Sub Alterar()
        Try
            If frm_Requisicao.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Requisicao.lbl_Cod.Text & " FINALIZADO." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If X_Altera_Requisicao_Parcial = False Then
                If frm_Requisicao.ed_Status.Text = 3 Then
                    MsgBox("LANÇAMENTO PARCIALMENTE FINALIZADO!" & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES DE ACORDO COM AS CONFIGURAÇÕES DO USUÁRIO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' A disabled Editar means the user lacks the alter flag or the form is already in
            ' state 1 or 3, so nothing happens.
            If btn_Editar.Enabled = False Then Exit Sub

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            Call Controla_Botoes(3)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved item is discarded and reloaded through Localizar, keyed by its item number. An
    ''' unsaved one is reset by Type_Cast and then returned to state 1.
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
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved item, it deletes the serial-number rows first and the item row second, both
    ''' keyed by requisition and item number. It then recomputes the requisition totals. An unsaved
    ''' item only needs confirmation, and both paths end by reloading totals and calling Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes "No" the default answer, so pressing Enter keeps the item.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' Converting to Long and formatting with the invariant culture keeps the delete
                ' filters numeric and free of separators.
                Dim Cod_Requisicao As Long = CLng(ed_Requisicao.Text)
                Dim Cod_Item As Long = CLng(ed_Item.Text)
                Call Deleta_Dados("TBL_REQUISICAO_ITENS_NUMEROS_SERIE", "(CD_REQUISICAO = " & Cod_Requisicao.ToString(Globalization.CultureInfo.InvariantCulture) & ") AND (CD_ITEM_ORDEM = " & Cod_Item.ToString(Globalization.CultureInfo.InvariantCulture) & ")")
                Call Deleta_Dados("TBL_REQUISICAO_ITENS", "(CD_REQUISICAO = " & Cod_Requisicao.ToString(Globalization.CultureInfo.InvariantCulture) & ") AND (CD_ITEM = " & Cod_Item.ToString(Globalization.CultureInfo.InvariantCulture) & ")")
                ' The row counter is decremented before Atualiza_Item runs.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
                frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                Application.DoEvents()
                ' The total procedure runs on the header code from frm_Requisicao, after both
                ' deletes have completed.
                ConexaoBd.CnBanco.Execute("SP_TOTAL_REQUISICAO " & frm_Requisicao.lbl_Cod.Text)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Call Carrega_Totais_Itens()
            Call Novo(2)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
