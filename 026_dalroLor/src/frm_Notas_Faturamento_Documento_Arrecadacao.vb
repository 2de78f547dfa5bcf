''' <summary>
''' Maintains the rows of TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO that belong to the invoice
''' open in frm_Notas_Faturamento, each keyed by that invoice's CD_LANCAMENTO and a per-invoice
''' CD_ITEM. Toolbar buttons send their configured keys, and the form's KeyDown handler sends each
''' key to Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Gravar writes through the shared
''' TbNFEntradaItens recordset and then calls Localizar, which reloads the item from the SEL view
''' and refreshes the header, grid and button state. Localizar reads its key from the shared
''' Codigo_Pesquisado, so callers set it just before the call. TbPermissoes is filled in Load before
''' anything reads it, and Controla_Botoes(4) keeps screen snapshots for the change log.
''' </summary>
Public Class frm_Notas_Faturamento_Documento_Arrecadacao

#Region "Declara Tabelas"

    ''' <summary>
    ''' Shared recordset for the item on screen. Gravar either opens it on an empty result to add a
    ''' row, or updates the row that Localizar left open. Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbNFEntradaItens As New ADODB.Recordset
    ''' <summary>
    ''' Gets its connection and client cursor in Load and is closed with the other recordsets in
    ''' FormClosed.
    ''' </summary>
    Private TbNFEntrada_Total As New ADODB.Recordset
    ''' <summary>
    ''' Holds this user's X_INCLUIR, X_ALTERAR and X_EXCLUIR rights for the form. Controla_Botoes,
    ''' Relatorio and FormClosing read its fields, so Load fills it before calling anything else.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

#End Region

#Region "Declara Variaveis"
    ''' <summary>
    ''' Linha_Atual is the grid row to reselect and iTopRow is the first visible row to scroll back
    ''' to after the grid is rebound. A negative Linha_Atual makes Carrega_Grid_Itens skip the
    ''' reselection.
    ''' </summary>
    Private Linha_Atual, iTopRow As Integer
    ''' <summary>
    ''' Set to 1 or 0 from X_USA_CONTROLE_LOTES by Carrega_Configuracoes_Empresa.
    ''' </summary>
    Private Usa_Controle_por_Lote As Byte
    Private Usa_Controle_por_Almoxarifado As Byte
    ''' <summary>
    ''' Set to 1 or 0 from X_NATUREZA_ESTOQUE_USUARIO by Carrega_Configuracoes_Empresa.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' Screen snapshot returned by Carrega_Vetor_Dados_Tela each time Controla_Botoes(4) runs. A
    ''' length of 1 means it is only the empty slot left by ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot that the next save is compared against to write the change log.
    ''' Controla_Botoes(1) resets it to one empty slot, so a brand-new entry logs nothing on its
    ''' first save.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
#End Region


#Region "Permissão do Usuário"

    ''' <summary>
    ''' Opens the permission row for this form's Name and the logged user. When all three rights are
    ''' false, it appends " - SOMENTE LEITURA" to the caption. If no row comes back, the Fields
    ''' access throws and the error goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query runs; the same pattern
            ' appears throughout the form.
            System.Windows.Forms.Application.DoEvents()

            'ABRIR A TABELA DE PERMISSÕES DO USUÁRIO...
            With TbPermissoes
                ' A client-side cursor gives a reliable RecordCount and keeps the rows readable
                ' after the query returns.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                "WHERE (DS_NOMEFORM = '" & Name & "') " & _
                                "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text + " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Function

#End Region

#Region "Informações Iniciais"

    ''' <summary>
    ''' Each toolbar icon is taken by a fixed position in the shared frm_Principal.img_Menus list,
    ''' so reordering that list changes these icons.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

#End Region

#Region "Controle dos Botões"
    ''' <summary>
    ''' Sets field and toolbar state for a mode. Comando 1 prepares a blank entry, 3 opens the
    ''' loaded entry for editing, and 4 returns to view mode after a load or save. Any other value
    ''' only runs the read-only check. Habilita_Campo receives 1 where input is allowed and 2 where
    ''' it is not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three rights gets every command locked, and the GoTo skips
            ' the mode branches, so the screen stays view-only whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo Sair_Menu
            End If

            Select Case Comando

                Case 1 'NOVO
                    ' Without the insert right the blank form still opens, but it stays locked
                    ' with Salvar and Excluir off.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Habilita_Campo(1, Me)
                        ' In new mode Excluir means abandoning the unsaved entry, so it follows
                        ' the insert right rather than the delete right.
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshots go back to a single slot, so the first save of this entry
                    ' skips Grava_Vetor_Dados_Tela.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    ' An empty item number means none is assigned yet; Gravar fills it from
                    ' Busca_MaxItem on insert.
                    ed_Item.Text = ""

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    If txt_Estado.Enabled = True Then
                        txt_Estado.Focus()
                    End If

                    ' Formata_Campos writes 0.00 into the emptied value box.
                    ' Carrega_Dados_Cabecalho copies the parent header so that ed_Entrada holds
                    ' the CD_LANCAMENTO needed by Gravar and the grid query.
                    Formata_Campos()
                    Carrega_Dados_Cabecalho()

                    frm_Principal.ErrorProvider.Clear()

                Case 3 'EDITAR

                    ' Without the alter right nothing changes here and the form stays in view
                    ' mode.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        ' While editing, Excluir is a real delete, so it follows X_EXCLUIR.
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True
                    End If

                Case 4 'SALVAR
                    ' View mode after a load or save: fields are locked, and only Novo and Editar
                    ' are re-enabled, each by its own right.
                    Habilita_Campo(2, Me)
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

                    Formata_Campos()
                    frm_Principal.ErrorProvider.Clear()

                    ' The snapshot is taken after the record is already on screen, so it reflects
                    ' the stored values.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' Example: after Novo the baseline has one slot, so nothing is logged. After
                    ' Localizar loads item 2 the baseline is a real snapshot, so the next save
                    ' (which reloads through Localizar) compares the edited screen with it and
                    ' logs the differences under lbl_ID.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' What is now on screen becomes the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

Sair_Menu:
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub
#End Region

#Region "Funções e Subs de Apoio ao Menu"

    ''' <summary>
    ''' Makes sure the entry is stored before printing, then opens the print setup and the report
    ''' for the whole invoice.
    ''' </summary>
    Private Sub Relatorio()

        Try
            ' An unsaved entry is saved first. If the save is refused (button disabled or
            ' validation marks left), lbl_ID stays non-numeric and printing is abandoned.
            If IsNumeric(lbl_ID.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' With the alter right, a disabled Editar means the record is open for editing, so
                ' pending changes are offered for saving. Answering No prints what is already
                ' stored.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Yes
                            Gravar(0)
                    End Select
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter uses CD_LANCAMENTO alone, so the report lists every document of the
            ' invoice, not just the item on screen. CLng throws on an empty ed_Entrada and the
            ' error reaches Trata_Erros.
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO.CD_LANCAMENTO} = " & CLng(ed_Entrada.Text)

            Centra_Relatorio("rel_NotaFiscal_Entrada_Documento_Arrecadacao.lay", "DADOS DA NOTA FISCAL DE ENTRADA - DOC. ARRECAD..", "Relatório de Nota Fiscal de Entrada - Documento Arrecadação", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Guarding on the button state means the edit key does nothing when the current mode or the
    ''' rights leave Editar disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)
            If txt_Estado.Enabled = True Then
                txt_Estado.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards pending input. An unsaved entry is reset to a blank one; a saved entry is read back
    ''' from the database by its item number.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Type_Cast(Me)
                Controla_Botoes(1)
            Else
                ' Localizar takes its key from the shared Codigo_Pesquisado, which must be set
                ' right before the call.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the stored item and renumbers the rest, or abandons an unsaved entry. Both paths end
    ''' on a fresh blank entry.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' A numeric lbl_ID means the row exists in the table; otherwise there is nothing to
            ' delete and only the new entry is dropped.
            If IsNumeric(lbl_ID.Text) = True Then

                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)
                ' Deletion uses the same launch and item pair that Localizar reads by.
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO", "(CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                ' Moves the remembered grid row up one, so the reloaded grid selects the row above
                ' the deleted one. Deleting the row at index 0 gives -1, which Carrega_Grid_Itens
                ' treats as no selection.
                Linha_Atual = Linha_Atual - 1

                ' Closes the gap left in the item numbers before the grid is reloaded.
                Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' The grid is reloaded with the new numbering. Novo(2) also closes the shared
            ' recordset, so the next save starts from an empty result instead of the deleted row.
            Carrega_Totais_Itens()
            Novo(2)

            If txt_Estado.Enabled = True Then
                txt_Estado.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the screen, writes the entry through TbNFEntradaItens, then reloads it so the
    ''' screen, grid and change-log snapshot all match the stored row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Dim Sql As String

        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a Tab so the field being typed in loses focus and runs its own LostFocus and
            ' Validating handlers.
            SendKeys.Send("{TAB}")
            ' Normalising first guarantees that CDbl below gets a number. An empty value box
            ' becomes 0.00, which fails the greater-than-zero rule instead of throwing.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Each failed rule only marks its control. The decision to stop is made once,
            ' afterwards, from whether any mark remains.
            If IsNumeric(txt_Estado.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_OBSSped.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Código da Informação Complementar é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(txt_DtVencimento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(txt_DtPagamento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtPagamento, "Data de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_VlDocumento.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDocumento, "O Valor do Documento deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' True means marks remain, including any left by earlier Validating handlers. Nothing
            ' is written, and focus goes to a marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Else

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                System.Windows.Forms.Application.DoEvents()

                Loading_Inicia(False)
                With TbNFEntradaItens

                    ' State 0 means closed, as after Novo. The CD_LANCAMENTO = 0 filter returns
                    ' the table's columns for AddNew. Open without a connection argument relies on
                    ' the ActiveConnection set in Load.
                    If .State = 0 Then

                        'CRIA O OBJETO COM OS CAMPOS NECESSÁRIOS PARA GRAVAÇÃO
                        Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO WHERE (CD_LANCAMENTO = 0)"
                        TbNFEntradaItens.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Sql = String.Empty

                    End If

                    ' A non-numeric lbl_ID marks a new entry. The creator, creation time and next
                    ' item number for the launch are set only here. On edit, the row Localizar
                    ' opened is updated in place.
                    If IsNumeric(lbl_ID.Text) = False Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                        ' Busca_MaxItem reads the launch from frm_Notas_Faturamento.lbl_Cod, while
                        ' CD_LANCAMENTO below comes from ed_Entrada. They agree because
                        ' Carrega_Dados_Cabecalho copies one into the other.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO", "CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text))
                    End If

                    .Fields("CD_LANCAMENTO").Value = ed_Entrada.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DS_MODELO").Value = cmb_Modelo.Text
                    .Fields("CD_ESTADO").Value = txt_Estado.Text
                    .Fields("CD_OBSERVACAO_SPED").Value = txt_OBSSped.Text
                    ' CDbl turns the formatted text (with group separators from Formata_Campos)
                    ' back into a number for the money column.
                    .Fields("VL_DOCUMENTO").Value = CDbl(txt_VlDocumento.Text)
                    .Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
                    .Fields("DT_PAGAMENTO").Value = txt_DtPagamento.Text

                    ' Blank optional texts are stored as NULL, which Localizar checks with
                    ' IsDBNull when reading them back.
                    If Trim(txt_Complemento.Text) <> "" Then
                        .Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
                    Else
                        .Fields("DS_COMPLEMENTO").Value = DBNull.Value
                    End If

                    If Trim(txt_NrDocumento.Text) <> "" Then
                        .Fields("NR_DOCUMENTO").Value = txt_NrDocumento.Text
                    Else
                        .Fields("NR_DOCUMENTO").Value = DBNull.Value
                    End If

                    If Trim(txt_Autenticacao_Bancaria.Text) <> "" Then
                        .Fields("DS_AUTENTICACAO_BANCARIA").Value = txt_Autenticacao_Bancaria.Text
                    Else
                        .Fields("DS_AUTENTICACAO_BANCARIA").Value = DBNull.Value
                    End If

                    ' Both date stamps come from the server clock through Busca_DataHora_Servidor
                    ' rather than the local machine.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    ' Commits the new or changed row in the recordset opened with a pessimistic
                    ' lock.
                    .Update()

                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                System.Windows.Forms.Application.DoEvents()

                ' A new row first gets lbl_ID from the identity value generated by the insert.
                ' Both branches then reload the item by number, so view mode, grid selection and
                ' the change-log comparison all run through Localizar.
                If IsNumeric(lbl_ID.Text) = False Then
                    lbl_ID.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO")
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                Else
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                End If

                Carrega_Totais_Itens()
                st_Status.Text = "Pronto."

            End If


        Catch ex As Exception
            ' If the write failed part-way, the pending field changes on the current row are
            ' dropped so they are not carried into the next Gravar.
            If TbNFEntradaItens.State = 1 AndAlso Not TbNFEntradaItens.BOF AndAlso Not TbNFEntradaItens.EOF Then TbNFEntradaItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads one item of the parent launch by item number from the SEL view, which also carries
    ''' user logins and lookup descriptions, and fills the form from it.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Codigo_Pesquisado is shared state; 0 means no item was requested.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            Dim Sql As String
            With TbNFEntradaItens


                ' Closing first allows the recordset to be reopened with the new query.
                If .State = 1 Then .Close()

                'BUSCA O CLIENTE PESQUISADO
                Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO WHERE (CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared right after use, so a later call without a fresh key stops at the guard
                ' instead of reloading the same item.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Each column is copied only when it holds a usable value; where the column is
                ' null, the control keeps what Type_Cast left in it.
                If TbNFEntradaItens.RecordCount > 0 Then

                    If IsNumeric(TbNFEntradaItens.Fields("CD_ID").Value) = True Then lbl_ID.Text = TbNFEntradaItens.Fields("CD_ID").Value

                    If IsNumeric(TbNFEntradaItens.Fields("CD_ITEM").Value) = True Then ed_Item.Text = TbNFEntradaItens.Fields("CD_ITEM").Value

                    If IsNumeric(TbNFEntradaItens.Fields("CD_ESTADO").Value) = True Then txt_Estado.Text = TbNFEntradaItens.Fields("CD_ESTADO").Value
                    If IsNumeric(TbNFEntradaItens.Fields("CD_OBSERVACAO_SPED").Value) = True Then txt_OBSSped.Text = TbNFEntradaItens.Fields("CD_OBSERVACAO_SPED").Value

                    If IsNumeric(TbNFEntradaItens.Fields("VL_DOCUMENTO").Value) = True Then txt_VlDocumento.Text = TbNFEntradaItens.Fields("VL_DOCUMENTO").Value

                    If IsDBNull(TbNFEntradaItens.Fields("DS_COMPLEMENTO").Value) = False Then txt_Complemento.Text = TbNFEntradaItens.Fields("DS_COMPLEMENTO").Value
                    If IsDBNull(TbNFEntradaItens.Fields("NR_DOCUMENTO").Value) = False Then txt_NrDocumento.Text = TbNFEntradaItens.Fields("NR_DOCUMENTO").Value
                    If IsDBNull(TbNFEntradaItens.Fields("DS_AUTENTICACAO_BANCARIA").Value) = False Then txt_Autenticacao_Bancaria.Text = TbNFEntradaItens.Fields("DS_AUTENTICACAO_BANCARIA").Value

                    If IsDBNull(TbNFEntradaItens.Fields("DS_MODELO").Value) = False Then cmb_Modelo.Text = TbNFEntradaItens.Fields("DS_MODELO").Value

                    If IsDate(TbNFEntradaItens.Fields("DT_VENCIMENTO").Value) = True Then txt_DtVencimento.Text = TbNFEntradaItens.Fields("DT_VENCIMENTO").Value
                    If IsDate(TbNFEntradaItens.Fields("DT_PAGAMENTO").Value) = True Then txt_DtPagamento.Text = TbNFEntradaItens.Fields("DT_PAGAMENTO").Value

                    If IsDate(TbNFEntradaItens.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = TbNFEntradaItens.Fields("DT_CADASTRO").Value
                    If IsDate(TbNFEntradaItens.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = TbNFEntradaItens.Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    If IsDBNull(TbNFEntradaItens.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = TbNFEntradaItens.Fields("DS_LOGIN").Value
                    If IsDBNull(TbNFEntradaItens.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = TbNFEntradaItens.Fields("DS_LOGINAT").Value
                    ' The state appears as DS_ESTADO/DS_UF, the same format txt_Estado_Validating
                    ' writes.
                    If IsDBNull(TbNFEntradaItens.Fields("DS_ESTADO").Value) = False Then lbl_Estado.Text = TbNFEntradaItens.Fields("DS_ESTADO").Value & "/" & TbNFEntradaItens.Fields("DS_UF").Value

                    If IsDBNull(TbNFEntradaItens.Fields("DS_OBSERVACAO_SPED").Value) = False Then lbl_OBSSped.Text = TbNFEntradaItens.Fields("DS_OBSERVACAO_SPED").Value

                Else
                    ' With no matching row the form goes to view mode without refreshing the
                    ' header or grid.
                    Controla_Botoes(4)
                    Exit Sub
                End If

            End With

            ' The Validating handlers exit when a field's text equals txt_DescCampo. Storing the
            ' focused control's text here stops a freshly loaded value from being checked again.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Button state comes last, so the snapshot taken inside Controla_Botoes(4) sees the
            ' loaded values and the refreshed grid.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank entry. Comando 0 is the user's own command, 2 comes from Excluir, and any
    ''' other value skips both special steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' Leaving here keeps the screen unchanged, so no blank entry can be started on such an
            ' invoice.
            If frm_Notas_Faturamento.ed_Status.Text = 2 Or frm_Notas_Faturamento.ed_Status.Text = 99 Then
                'NOTA CANCELADA OU EXCLUÍDA...
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then 'CHAMOU PELO MENU DE NOVO
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' A disabled Editar means the current entry is in new or edit mode, so its input
                ' is offered for saving. If that save leaves validation marks, no new entry is
                ' started and the user stays on the data to correct.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Yes
                            Gravar(0)
                            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End Select
                End If
            End If

            If Comando = 2 Then 'chamou pelo menu de Excluir...
                ' Dropping the row the recordset pointed at makes the next Gravar open an empty
                ' result rather than work on a deleted row.
                If TbNFEntradaItens.State = 1 Then
                    TbNFEntradaItens.Close()
                End If
            End If

            ' Type_Cast and Formata_Campos reset the fields before Controla_Botoes(1) applies the
            ' new-entry state and reloads the header.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

#End Region

#Region "Carrega / Inclui / Atualiza Itens"

    ''' <summary>
    ''' Copies the parent invoice's header into this form. ed_Entrada becomes the CD_LANCAMENTO used
    ''' by Gravar, Excluir, the grid query and the report, so this runs in Controla_Botoes(1),
    ''' Localizar and Shown before any of them need it.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Entrada.Text = frm_Notas_Faturamento.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Notas_Faturamento.txt_Cliente.Text
            lbl_Fornecedor.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            ed_Documento.Text = frm_Notas_Faturamento.ed_Documento.Text
            ed_Especie.Text = frm_Notas_Faturamento.txt_Especie.Text
            ed_DtEntrada.Text = frm_Notas_Faturamento.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Notas_Faturamento.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid and reformats the value box. Every path that changes the set of items calls
    ''' this afterwards.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

#End Region

#Region "Formata Campos"

    ''' <summary>
    ''' Keeps the value box always numeric. Non-numeric text becomes 0, and Standard format gives
    ''' two decimals with group separators in the current culture; for example, 1234.5 shows as
    ''' 1,234.50 under en-US.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_VlDocumento.Text) = False Then
                txt_VlDocumento.Text = 0
            End If

            txt_VlDocumento.Text = Format(txt_VlDocumento.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

#End Region

#Region "Carrega Grid de Itens"

    ''' <summary>
    ''' Rebinds the grid to every item of the launch in CD_ITEM order, then restores the remembered
    ''' selection and scroll position.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim Ds_t450mov As New DataSet
            Dim Bs_t450mov As New BindingSource
            Dim Qry As String

            'PROCESSA SQL PARA ATUALIZAR O DETALHAMENTO...
            Qry = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO WHERE (CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            'CRIA OBJETO DO DATASET QUE ALIMENTA A CONSULTA..
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            ' Set_Data_Pesquisa fills the DataSet under the given table name, and that same name
            ' is then used as the DataMember.
            Set_Data_Pesquisa(Qry, Ds_t450mov, "SEL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO", 0)
            Bs_t450mov.DataSource = Ds_t450mov
            Bs_t450mov.DataMember = Ds_t450mov.Tables("SEL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO").TableName
            ' A new DataSet and BindingSource are built on each call, so the grid always shows a
            ' fresh read.
            dgv_Detalhamento.DataSource = Bs_t450mov

            If dgv_Detalhamento.RowCount() = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else

                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' Restores the row chosen by a double-click or adjusted by Excluir, then
                    ' scrolls back to iTopRow. For example, deleting the row at index 3 reselects
                    ' index 2 at the old scroll position.
                    If Linha_Atual >= 0 Then
                        dgv_Detalhamento.Rows(0).Selected = False
                        dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                        dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                        dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                    End If
                End If


                dgv_Detalhamento.Focus()
            End If

            Loading_Fim(False)
            Dim Sql As String = String.Empty


            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the launch's items to 1..n in their current CD_ITEM order; for example, items 1, 3
    ''' and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim TbAux As New ADODB.Recordset
            Dim Sql As String

            With TbAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'BUSCA O CLIENTE PESQUISADO
                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO WHERE (CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbAux, Sql)
                Sql = String.Empty

                ' Rows are visited in ascending order and each gets a number no greater than its
                ' old one. So when old 4 becomes 3, the row that held 3 has already moved to 2,
                ' and no two rows end up sharing a number.
                If .RecordCount > 0 Then
                    Dim iItem As Integer = 1
                    .MoveFirst()
                    While .EOF = False

                        ' The WHERE clause uses the old number from the client-side snapshot,
                        ' which still holds the values as first read.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO SET CD_ITEM = " & iItem & " WHERE (CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")

                        iItem = iItem + 1
                        .MoveNext()
                    End While
                End If

                .Close()
            End With

            TbAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

#End Region

#Region "Alinha Colunas"

    ''' <summary>
    ''' Sets header alignment for the view's columns by name. Turning off AutoGenerateColumns keeps
    ''' later rebinds from adding columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ESTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DS_COMPLEMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

#End Region

#Region "Funções e Subs Próprias do Form"

    ''' <summary>
    ''' Closes each open recordset and drops the references before Libera_Form runs for this form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Documento_Arrecadacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbNFEntradaItens.State = 1 Then
                TbNFEntradaItens.Close()
            End If
            TbNFEntradaItens = Nothing

            If TbNFEntrada_Total.State = 1 Then
                TbNFEntrada_Total.Close()
            End If

            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Sends each configured command key (the Cd_ values) to its action. The toolbar buttons send
    ''' the same keys, so mouse and keyboard share one path.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Documento_Arrecadacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift = 0 compares the Boolean with zero, so a command fires only when Shift is
            ' not held.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Estado.Enabled = True Then
                    txt_Estado.Focus()
                End If
            Else
                If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                    e.Handled = False
                    Gravar(0)
                Else
                    If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                        e.Handled = False
                        Relatorio()
                    Else
                        If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                            e.Handled = False
                            Alterar()
                        Else
                            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                                e.Handled = False
                                Excluir()
                            Else
                                ' Focus is moved before Cancelar, which may reload the item or
                                ' reset the form.
                                If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                                    e.Handled = False
                                    If txt_Estado.Enabled = True Then
                                        txt_Estado.Focus()
                                    End If
                                    Cancelar()
                                Else
                                    If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                                        e.Handled = False
                                        Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO", "SEL_NOTAS_FATURAMENTO_DOCUMENTOS_ARRECADACAO")
                                    Else
                                        If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                                            e.Handled = False
                                            Me.Close()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Every key press passes through Enter_Tab for the whole form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Documento_Arrecadacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' When opened from another form with frm_Nome "CHAMOU_CADASTRO" and a key in
    ''' Codigo_Pesquisado, it loads that item straight away, and skips header alignment and
    ''' maximising.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Documento_Arrecadacao_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If

            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            ' For an invoice with status 2 or 99, Novo refuses to start an entry, so item 1 is
            ' loaded for viewing instead.
            If (frm_Notas_Faturamento.ed_Status.Text = 2 Or frm_Notas_Faturamento.ed_Status.Text = 99) Then 'cancelada ou excluída

                Codigo_Pesquisado = 1
                Localizar()

            End If

            WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions first because Novo reaches Controla_Botoes, which reads
    ''' TbPermissoes. The recordsets get their connection before any Open. Company settings load
    ''' before the first blank entry.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Documento_Arrecadacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            'BUSCA AS PERMISSÕES DO USUÁRIO PARA O FORMULÁRIO
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Gravar and Localizar call Open with no connection argument, so the connection set
            ' here is the one they use.
            With TbNFEntradaItens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbNFEntrada_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Carrega_Configuracoes_Empresa()

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Offers to save when a user with the alter right closes during new or edit mode. Cancel keeps
    ''' the form open, and an MDI-parent close answered No disposes it.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Documento_Arrecadacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = MsgBoxResult.Yes
                            Gravar(0)
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If
                ' Closing is refused while validation marks remain, for example after a Yes whose
                ' save failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the configured key so the click takes the same route through KeyDown as the keyboard
    ''' shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub


    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.GotFocus
        ' The last argument passed to ComFocus is 0 here, and 1 for the state and SPED code
        ' fields.
        ComFocus(Me, CType(txt_NrDocumento, TextBox), "Número do Documento.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' Each character typed into the document number goes through Letras with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.LostFocus
        SemFocus(Me, CType(txt_NrDocumento, TextBox), 1)
    End Sub

    Private Sub txt_VlDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDocumento.GotFocus
        ComFocus(Me, CType(txt_VlDocumento, TextBox), "Valor do Documento.", 0)
    End Sub

    Private Sub txt_VlDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDocumento.KeyPress
        ' NumerosD receives the key code together with the current text and returns the character
        ' code to keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDocumento.LostFocus
        SemFocus(Me, CType(txt_VlDocumento, TextBox), 1)
    End Sub

    ''' <summary>
    ''' Re-checks the value rule as soon as the field is left, so the mark is set or cleared before
    ''' Gravar checks for marks.
    ''' </summary>
    Private Sub txt_VlDocumento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDocumento.Validating

        Try

            ' An unchanged value, as stored by Localizar or on focus, is not checked again.
            If txt_VlDocumento.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' An empty message is passed on success, the counterpart of the error text set on
            ' failure.
            If CDbl(txt_VlDocumento.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDocumento, "", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDocumento, "O Valor do Documento deve ser Maior que Zero[0].", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    Private Sub txt_DtVencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.GotFocus
        ComFocus(Me, CType(txt_DtVencimento, TextBox), "Data de Vencimento.", 0)
    End Sub

    Private Sub txt_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_DtVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus
        SemFocus(Me, CType(txt_DtVencimento, TextBox), 1)
    End Sub

    ''' <summary>
    ''' An empty date is only marked, so the user can leave the field and Gravar blocks the save
    ''' later. A date that Format_Data rejects cancels the move and keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
        Try

            If txt_DtVencimento.Text = txt_DescCampo Then Exit Sub

            If txt_DtVencimento.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                If Format_Data(CType(txt_DtVencimento, TextBox), txt_DtVencimento.Text) = False Then
                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_DtPagamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtPagamento.GotFocus
        ComFocus(Me, CType(txt_DtPagamento, TextBox), "Data de Pagamento.", 0)
    End Sub

    Private Sub txt_DtPagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtPagamento.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_DtPagamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtPagamento.LostFocus
        SemFocus(Me, CType(txt_DtPagamento, TextBox), 1)
    End Sub

    ''' <summary>
    ''' Same rules as the due date: empty is marked, and an invalid date keeps focus.
    ''' </summary>
    Private Sub txt_DtPagamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtPagamento.Validating
        Try

            If txt_DtPagamento.Text = txt_DescCampo Then Exit Sub

            If txt_DtPagamento.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtPagamento, "A Data de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                If Format_Data(CType(txt_DtPagamento, TextBox), txt_DtPagamento.Text) = False Then
                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the double-clicked item. The row index and scroll position are saved first, so the
    ''' grid rebuilt inside Localizar comes back to the same place.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The key goes through the shared Codigo_Pesquisado, which Localizar reads and then
            ' clears.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow().Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow().Index
            Localizar()

            ' Reasserts the cell selection and scroll after Localizar has rebound the grid and
            ' moved focus.
            dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads two company flags into Byte fields as 1 or 0. A missing company row makes the Fields
    ''' access throw into Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            System.Windows.Forms.Application.DoEvents()

            'CONTROLE DE LOTES
            '-----------------
            Dim TbAux As New ADODB.Recordset
            Dim Sql As String

            With TbAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT X_USA_CONTROLE_LOTES, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbAux, Sql)
                Sql = String.Empty

                If TbAux.Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                If TbAux.Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                .Close()
            End With

            TbAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try


    End Sub

    Private Sub txt_Complemento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento.LostFocus
        SemFocus(Me, CType(txt_Complemento, TextBox), 1)
    End Sub

    Private Sub txt_Complemento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento.GotFocus
        ComFocus(Me, CType(txt_Complemento, TextBox), "Informações Complementares.", 0)
    End Sub

    ''' <summary>
    ''' KeyCode 13 is Enter. On this field Enter asks before saving, and No is the default answer.
    ''' </summary>
    Private Sub txt_Complemento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Complemento.KeyDown
        If e.KeyCode = 13 Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works only for a stored entry. frm_Nome is set to this form's name before the change-log
    ''' search opens, the same shared value Shown checks.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_Autenticacao_Bancaria_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Autenticacao_Bancaria.GotFocus
        ComFocus(Me, CType(txt_Autenticacao_Bancaria, TextBox), "Autenticação Bancária.", 0)
    End Sub

    Private Sub txt_Autenticacao_Bancaria_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Autenticacao_Bancaria.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_Autenticacao_Bancaria_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Autenticacao_Bancaria.LostFocus
        SemFocus(Me, CType(txt_Autenticacao_Bancaria, TextBox), 1)
    End Sub

    Private Sub txt_ObsSped_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBSSped.GotFocus
        ' Passes 1 as the last ComFocus argument, like txt_Estado.
        ComFocus(Me, CType(txt_OBSSped, TextBox), "Código da Informação Complementar.", 1)
    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBSSped.LostFocus
        SemFocus(Me, CType(txt_OBSSped, TextBox), 1)
    End Sub

    Private Sub txt_ObsSped_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' The SPED code accepts only what Numeros lets through for each key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ObsSped_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            ' The configured search key opens the same lookup as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ObsSped_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the SPED code against TBL_MENSAGENS and shows its text in lbl_OBSSped. An empty code
    ''' is marked and the label cleared before the unchanged-value shortcut is tried.
    ''' </summary>
    Private Sub txt_ObsSped_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating

        Try

            If txt_OBSSped.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Código da Informação Complementar é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_OBSSped.Text = ""
                Exit Sub
            End If

            ' An unchanged code, as loaded or as shown on focus, skips the database lookup.
            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_OBSSped.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Aux As New ADODB.Recordset
                With Tb_Aux

                    Dim Sql As String

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & CLng(txt_OBSSped.Text)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Tb_Aux, Sql)
                    Sql = String.Empty

                    ' An unknown code is marked and focus is held in the field, so the user must
                    ' correct it before moving on.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                End With
                Tb_Aux = Nothing
            Else
                lbl_OBSSped.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Código da Informação Complementar é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic search on "frm_Mensagem". The "_Mensagem" suffix on frm_Nome tells the
    ''' search which field of this form made the call.
    ''' </summary>
    Private Sub btn_ObsSped_Click(sender As Object, e As System.EventArgs) Handles btn_OBSSped.Click
        Try
            frm_Nome = Name & "_Mensagem"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Estado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Estado.GotFocus
        ComFocus(Me, CType(txt_Estado, TextBox), "Código do Estado.", 1)
    End Sub

    Private Sub txt_Estado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Estado.LostFocus
        SemFocus(Me, CType(txt_Estado, TextBox), 1)
    End Sub

    Private Sub txt_Estado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Estado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Estado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Estado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Estado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the state code against TBL_ENDERECO_ESTADOS and shows DS_ESTADO/DS_UF in lbl_Estado.
    ''' Empty or non-numeric codes are marked, and an unknown code also holds focus.
    ''' </summary>
    Private Sub txt_Estado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Estado.Validating

        Try

            If txt_Estado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Estado.Text = ""
                Exit Sub
            End If

            ' An unchanged code skips the lookup, so a value loaded by Localizar is not queried
            ' again.
            If txt_Estado.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Estado.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Aux As New ADODB.Recordset
                With Tb_Aux

                    Dim Sql As String

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & CLng(txt_Estado.Text)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Tb_Aux, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Estado.Text = .Fields("DS_ESTADO").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tb_Aux = Nothing
            Else
                lbl_Estado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the three-column search on "frm_Estados" with frm_Nome suffixed "_Estados", which
    ''' identifies this caller and field.
    ''' </summary>
    Private Sub btn_Estado_Click(sender As Object, e As System.EventArgs) Handles btn_Estado.Click
        Try
            frm_Nome = Name & "_Estados"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name)
        End Try
    End Sub
End Class
