' Manages the consumed-material items of a production order. It loads the user's permission row
' for this form, sets the toolbar images, and switches buttons and field editability by mode. It
' validates input and writes items through an ADODB recordset, then reloads them. Controla_Botoes
' and Relatorio read the INCLUIR, EXCLUIR and ALTERAR flags from TbPermissoes, so that recordset
' must already hold the user's row, as Get_Permissao_User_OLD loads it. Vetor_Dados_Anterior and
' Vetor_Dados_Atual hold screen snapshots used to log changes. TbOrdemProducao_Consumo is opened
' on the first save and kept open for later saves.
Imports ADODB

Partial Public Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission view row for this form and the logged-in user into TbPermissoes and
    ''' appends a read-only suffix to the window title when the user may neither insert, delete nor
    ''' alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status label repaint before the query blocks the UI thread.
            Call System.Windows.Forms.Application.DoEvents()

            '
            '//Verifica Permissão de Acesso
            '
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's client-side cursor location, so the fetched permission row stays
                ' readable from memory.
                .CursorLocation = 3
            End With
            ' The filter pairs the form's Name with Codigo_Usuario, so the form name must match
            ' DS_NOMEFORM exactly or no permission row is found.
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = ""
            ' Only the first row of the result is inspected; any single true flag keeps the title
            ' unchanged.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then Me.Text = Me.Text & " - SOMENTE LEITURA"

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Pulls icons by fixed position from the main form's shared image list, so these indices must
    ''' stay aligned with that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            '
            '//Seta Imagens na Toolbar
            '
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Ficha_Tecnica.Image = frm_Principal.img_Menus.Images(36)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 starts a new item, 3 enters editing, and 4 returns to browsing
    ''' after a save, delete or cancel. Any other value changes no buttons. A user with no insert,
    ''' delete or alter right gets every field and button locked whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Aguarde... Configurando Menu."
            Call System.Windows.Forms.Application.DoEvents()

            '
            '//Verifica Permissões
            '

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1

                        '//Novo
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element makes the length check in case 4
                        ' skip change logging for a record that was only just started.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then
                            txt_Produto.Focus()
                        End If
                        Call Formata_Campos(False)
                        Call Carrega_Dados_Cabecalho()
                        Call frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission this case does nothing, so the form stays in its
                    ' current state.
                    Case 3

                        '//Editar
                        '
                        '//Verifica Alterar
                        '
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If

                    Case 4

                        '//Salvar, Excluir OU Cancelar
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        Call frm_Principal.ErrorProvider.Clear()

                        '
                        '//Rotina de Registro de Alterações nos Dados da Tela
                        '
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Logging needs a real earlier snapshot. After case 1 the previous array
                        ' has length 1, so the first save only stores a baseline. A later case 4
                        ' compares two full snapshots and writes the differences against lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Before printing, the record must exist. An unsaved record is saved first, and if lbl_ID is
    ''' still not numeric afterwards, the validation failed and the report is dropped.
    ''' </summary>
    Private Sub Relatorio()
        Try

            '
            '//Verifica Dados
            '
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        ' Editar is disabled while a record is being created or edited, so the
                        ' save prompt only appears when unsaved edits may exist.
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Aguarde... Configurando Relatório."
            Call System.Windows.Forms.Application.DoEvents()

            '
            '//Seta Tamanho da Tela
            '
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '
            '//Define Fórmula
            '
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_ENTRADA} = " & ed_Entrada.Text
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Editing is refused when the Editar button is off or when Verifica_Dias_Alterar_Dados rejects
    ''' the record's registration date.
    ''' </summary>
    Private Sub Alterar()
        Try

            '
            '//Verifica se o Botão Alterar Está Desabilitado
            '
            If btn_Editar.Enabled = False Then Exit Sub

            '
            '//Verifica Dias Permitidos
            '
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub

            '
            '//Controla Botões
            '
            Call Controla_Botoes(3)

            '
            '//Seta o Foco no Cmpo Produto do Formulário
            '
            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is discarded by reloading it from the database through Localizar using its
    ''' item number. An unsaved one is reset to empty fields and new-item mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            '
            '//Verifica Dados Cabeçalho
            '
            If IsNumeric(lbl_ID.Text) = True Then
                ' CLng raises an error if ed_Item is not numeric, and the Catch block reports it.
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved item, asks for confirmation, deletes the row, updates the row counter and items,
    ''' then recalculates totals and resets the form. For an unsaved item it only asks to abandon
    ''' the entry.
    ''' </summary>
    Private Sub Excluir()
        Try

            '
            '//Verifica se o Botão Excluir Está Desabilitado
            '
            If btn_Excluir.Enabled = False Then Exit Sub

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Call System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                '
                '//Confirma Exclusão Registro
                '
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                '
                '//Inicia Processo de Gravação
                '
                Call Loading_Inicia(False)

                '
                '//Deleta Dados
                '
                Call Deleta_Dados("TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS", "(CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ") AND (CD_ITEM_PRODUZIDO = " & CLng(Val(ed_Item_Producao.Text)) & ")")

                '
                '//Subtrai Um Item da Variavel
                '
                Linha_Atual -= 1

                '
                '//Atualiza Itens
                '
                Call Atualiza_Item()

            Else

                '
                '//Cancelar Cadastro
                '
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            '
            '//Carrega Valores
            '
            Call Carrega_Totais_Itens()

            '
            '//Inicializa Campos
            '
            Call Novo(2)

            '
            '//Seta o Foco no Campo Material
            '
            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the item, inserts or updates its row, reloads it, recalculates the order totals,
    ''' then sends the New key to start the next entry.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            '
            '//Verifica se o Botão Salvar Está Desabilitado
            '
            If btn_Salvar.Enabled = False Then Exit Sub

            '
            '//Sai do Campo para Disparar Validação
            '
            Call System.Windows.Forms.SendKeys.Send("{TAB}")

            '
            '//Formata Campos
            '
            Call Formata_Campos(False)

            '
            '//Mostra Mensagem
            '
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Call System.Windows.Forms.Application.DoEvents()

            '
            '//Verifica Campos Obrigatórios
            '
            If IsNumeric(txt_Produto.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The text is compared numerically, so "0" or "-1" marks the quantity field as an
            ' error.
            If txt_NrQuantidade_Apontada.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            ' When any control carries an error mark, nothing is written and focus moves to the
            ' first marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '
            '//Formata Campos
            '
            Call Formata_Campos(False)

            '
            '//Mostra Mensagem
            '
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Call System.Windows.Forms.Application.DoEvents()

            '
            '//Inicia Processo de Gravação
            '
            Call Loading_Inicia(False)

            '
            '//Abre Consulta
            '
            Dim SQL As String
            With TbOrdemProducao_Consumo
                ' The recordset is opened only once, with a condition that selects almost nothing,
                ' just to get an updatable pessimistic cursor. Later saves reuse it while it stays
                ' open.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS WHERE (CD_ENTRADA = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = ""
                End If

                ' A non-numeric lbl_ID means a new item. The row is appended and the creator
                ' recorded, and the next item number is computed within the current order and
                ' produced item. Otherwise the fields go into the recordset's current row.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS", "CD_ENTRADA = " & frm_Ordem_Producao.lbl_Cod.Text & " AND CD_ITEM_PRODUZIDO = " & CLng(Val(ed_Item_Producao.Text)))
                End If
                .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                ' Lot and warehouse are optional. Non-numeric text is stored as NULL instead of
                ' failing the conversion.
                If IsNumeric(txt_Lote.Text) Then
                    .Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If
                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If
                .Fields("CD_ITEM_PRODUZIDO").Value = ed_Item_Producao.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                ' Blank or whitespace-only notes are stored as NULL.
                If (Trim(txt_OBS.Text) <> "") Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If
                ' CDbl raises an error for non-numeric quantity or cost, which sends execution to
                ' the Catch block before Update.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade_Apontada.Text)
                .Fields("VL_CUSTO_UNITARIO").Value = CDbl(ed_VlCusto_Medio.Text)
                ' The update timestamp comes from the database server clock through
                ' Busca_DataHora_Servidor, not from the local machine.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            '
            '//Mostra Mensagem
            '
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            '
            '//Carrega Dados Produto
            '
            If Not IsNumeric(lbl_ID.Text) Then
                ' After Update the new row exposes its generated CD_ID, which marks the form as
                ' saved. Both branches then reload the item through Localizar.
                lbl_ID.Text = TbOrdemProducao_Consumo!CD_ID.Value
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            End If

            '
            '//Carrega Valores
            '
            Call Carrega_Totais_Itens()

            '
            '//Seta Comando da Tecla
            '
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            '
            '//Mostra Mensagem
            '
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' Discards pending field changes on the open recordset so the failed row is not
            ' carried into the next save.
            With TbOrdemProducao_Consumo
                If .State <> 0 Then .CancelUpdate()
            End With
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
