' Drives the pre-sale item entry form by using the current user's permission row for this form,
' held in TbPermissoes, to decide which toolbar buttons and fields are active. Controla_Botoes
' reads the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so that recordset must already be open
' before it runs. Its mode 1 clears state for a new item, mode 3 opens the shown item for editing,
' and mode 4 returns to viewing, refreshes promotion data and passes screen snapshots on for
' change recording. Alterar, Cancelar and Excluir lead into those modes, and Excluir also zeroes
' the order's header discount before deleting the item row. Each routine reports exceptions
' through Trata_Erros with its own method name.
Imports System.Reflection
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents pic_Produto As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Tabela_Preco_Nome As System.Windows.Forms.Label
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents btn_TabelaPreco As Button
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents lkb_Produto As LinkLabel
    Friend WithEvents lbl_PrDesconto_Cascata As Label
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents txtLote As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblLote As Label
    Friend WithEvents btnLote As Button

    '    +------------------------------------------+
    '    |      ROTINAS ESPECIFICAS DO FORMULÁRIO   |
    '    +------------------------------------------+
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' DoEvents lets the status text repaint before the blocking query runs.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim Sql As String = ""

            ' OBTENDO AS PERMISSÕES DO USUÁRIO
            With TbPermissoes
                ' A client-side cursor is set before opening; the open itself goes through
                ' Abrir_RecordSet, which also receives this method's name and the form name.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The filter pairs the form's Name with the logged-in user code, so the row
                ' fetched is this user's permission for this form only.
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                      "(DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & CStr(Variaveis.Codigo_Usuario) & ")"
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            End With

            Sql = String.Empty

            ' Read-only is declared only when all three flags are False; any single True flag
            ' leaves the caption unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        ' CARREGA AS IMAGENS UTILIZADAS NO FORMULARIO PARA PADRONIZAR OS MENUS
        Try
            ' Icons come from the main form's shared image list so this toolbar matches it; an
            ' index missing from that list throws into the Catch, and buttons later in the
            ' sequence are left without images.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' CONFIGURA OS BOTÕES DE MENU DO FORMULÁRIO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Comando picks the screen state: 1 prepares a blank item, 3 unlocks the current
                ' item, 4 locks it for viewing; any other value changes only the status text.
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
                        ' Both snapshots are reset to a single element, so Length is 1; the Length
                        ' > 1 check in mode 4 then skips change recording until a real snapshot
                        ' has been stored.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Promotion state from the previous item is cleared so a new product
                        ' starts without an inherited promotion, message or price table.
                        X_Produto_Promocao = False
                        Me.Promocao = Nothing

                        Ds_Mensagem_Promocao = ""
                        lbl_Tabela_Preco.Text = ""
                        Cod_Tabela_Preco_Validar = ""

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        ' Unit price is editable only when X_Altera_Valor_Pre_Venda is set; the
                        ' reason field for a changed price starts hidden.
                        If X_Altera_Valor_Pre_Venda = False Then
                            txt_VlUnitario.Enabled = False
                        Else
                            txt_VlUnitario.Enabled = True
                        End If
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                        txt_VlDesconto.Enabled = True
                        txt_PrDesconto.Enabled = True
                        lab_VlDesconto.Enabled = True
                        lab_PrDesconto.Enabled = True
                        ' Formatting and header loading run after the field states are set, and
                        ' leftover error markers on the main form's ErrorProvider are cleared.
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                        ' When X_Usa_Desconto_Valor is set, the discount tied to the payment
                        ' method is applied as the last step of this mode, after the header data
                        ' has been loaded.
                        If X_Usa_Desconto_Valor Then
                            Usar_Desconto_Vinculado_Forma_Pagamento()
                        End If

                    Case 3
                        ' Editing requires X_ALTERAR; without it mode 3 leaves every control as it
                        ' was. Delete is offered only if X_EXCLUIR is also granted.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            If X_Altera_Valor_Pre_Venda = False Then
                                txt_VlUnitario.Enabled = False
                            Else
                                txt_VlUnitario.Enabled = True
                            End If
                            If X_Usa_Desconto_Valor Then
                                Usar_Desconto_Vinculado_Forma_Pagamento()
                            End If
                        End If

                    Case 4
                        Habilita_Campo(2, Me)
                        ' Viewing locks the fields, while Novo and Editar stay available according
                        ' to the include and change rights.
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

                        ' Promotion data is re-read for the product shown, using the main pre-sale
                        ' form's payment method and issue date; the promotion variables passed
                        ' here are the same ones mode 1 clears.
                        Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Pre_Venda.txt_FrPagto.Text, frm_Pre_Venda.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)

                        ' The current screen is captured and, together with the previous snapshot,
                        ' the table name and lbl_ID, handed to Grava_Vetor_Dados_Tela. Example:
                        ' right after mode 1 the previous array has Length 1, so the first pass
                        ' only stores a snapshot and a later pass compares against it.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_PDV_PRE_VENDA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The current snapshot becomes the baseline for the next mode-4 pass.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' Printing is refused with an information box; the Try only guards the message
            ' display.
            MsgBox("Impressão de Pré-Venda não Permitida. [EM ACORDO COM PAF-ECF]", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '    +------------------------------------------+
    '    |    ROTINAS-TIPO - CONTROLE DE DADOS      |
    '    +------------------------------------------+
    Private Sub Alterar()

        Try
            ' VERIFICO SE O USUÁRIO TEM PERMISSÃO DE ALTERAÇÃO
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' Item-level permission and the allowed age of the record, judged from ed_DtCadastro,
            ' must both pass before mode 3 is entered.
            If Not ValidarPermissaoAdicionarAlterarItens() Then
                Exit Sub
            End If

            ' Verifico se é possível fazer alteração dos dados.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then
                Exit Sub
            End If
            Controla_Botoes(3)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric lbl_ID marks a stored item, so cancelling reloads it by item number
            ' through Localizar and drops the edits; otherwise Type_Cast resets the unsaved entry
            ' and mode 1 prepares a blank item.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()

            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()

        Try

            ' Blocks the action when delete is disabled, for example when it is triggered from the
            ' menu while the button is off.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Only a stored item, one with a numeric lbl_ID, is deleted from the database; an
            ' unsaved one just asks whether to abandon the entry. Answering No to either prompt
            ' restores the status text and stops.
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then st_Status.Text = "Pronto." : Exit Sub
                Loading_Inicia(False)
                ' The order's header discount is zeroed in the database and on the main form
                ' before the item row is removed. CLng throws on a non-numeric order or item
                ' number, and the Catch reports it before any SQL is run.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = 0  WHERE CD_PRE_VENDA = " & CStr(CLng(ed_Pedido.Text)))
                frm_Pre_Venda.txt_VlDesconto.Text = "0,00"

                Deleta_Dados("TBL_PDV_PRE_VENDA_ITENS", "(CD_PRE_VENDA = " & CStr(CLng(ed_Pedido.Text)) & ") AND (CD_ITEM = " & CStr(CLng(ed_Item.Text)) & ")")
                ' Linha_Atual is decremented, for example from 3 to 2, before Atualiza_Item runs.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then st_Status.Text = "Pronto." : Exit Sub
            End If

            ' Totals are reloaded and Novo(2) runs in both branches, so after a delete or an
            ' abandoned entry the form is set up for the next product.
            Carrega_Totais_Itens()

            Novo(2)

            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
