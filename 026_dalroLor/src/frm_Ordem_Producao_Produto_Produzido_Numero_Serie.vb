' Records and edits the serial numbers of one produced item of a production order, copying the
' order header from frm_Ordem_Producao and the entry, item, product and produced quantity from
' frm_Ordem_Producao_Produto_Produzido, so both forms must hold those values while this one is
' open. Each toolbar button sends its configured shortcut key with SendKeys, and the KeyDown
' handler routes that key to Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or Close, so
' buttons and keyboard share one path. Gravar validates the serial, checks it for duplicates,
' writes through the shared TbSerie recordset and then calls Localizar, which reloads the row, the
' header and the grid and calls Controla_Botoes(4) to switch to view mode. TbPermissoes is filled
' on Load and read by Controla_Botoes, Relatorio and the closing handler to decide which actions
' are allowed. Vetor_Dados_Atual and Vetor_Dados_Anterior hold snapshots of the screen so that a
' change log is written when a saved record is shown again.
Imports ADODB

Public Class frm_Ordem_Producao_Produto_Produzido_Numero_Serie
    ''' <summary>
    ''' Updatable recordset shared by Gravar and Localizar. Localizar leaves it open on the located
    ''' row, so a save of an existing item (numeric lbl_Item) overwrites that current row. When it
    ''' is closed, Gravar opens it over the table only as a target for AddNew. AddNew is used
    ''' whenever lbl_Item is not numeric, whether or not the recordset is open.
    ''' </summary>
    Dim TbSerie As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled on Load. Its X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags are read by Controla_Botoes, Relatorio and FormClosing. It must have a
    ''' current row before any of them runs; otherwise the field reads fail into Trata_Erros.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index to reselect after the grid reloads. It is set on double-click and lowered by
    ''' one after a delete, and Carrega_Grid_Itens only acts on it when it is above 0.
    ''' </summary>
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Total produced quantity of this entry and item, summed on Load. FormClosing compares it with
    ''' the grid row count, e.g. quantity 5 with 3 serials listed triggers the warning.
    ''' </summary>
    Dim Nr_Total_Itens_NF As Integer

    ''' <summary>
    ''' Screen snapshots for the change log. A one-element array means no baseline yet;
    ''' Controla_Botoes only writes a log when the previous snapshot has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Parses the trimmed text as a whole number with invariant culture and returns its canonical
    ''' digits, so only an optional sign and digits reach the SQL text built from it. " 0042 "
    ''' becomes "42". Empty text or "12.5" raises FormatException, and a value beyond Long raises
    ''' OverflowException; either one goes to the calling method's Try.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Texto As String) As String
        Return Long.Parse(Trim(Texto), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Busca_Count that leaves out the saved row being edited (SERIE.CD_ID, sent as a parameter),
    ''' so a row is not counted against its own serial. With no saved row loaded it is Busca_Count.
    ''' </summary>
    Private Function Busca_Count_Outras_Series(ByVal Tabela As String, ByVal Filtro As String) As Long
        If Not IsNumeric(lbl_ID.Text) Then Return Busca_Count(Tabela, Filtro)
        ' Filtro must use the alias SERIE, because the appended clause tests SERIE.CD_ID. Tabela
        ' and Filtro are joined into the text as given, so any values in them must already be
        ' quoted. Only the id travels as the ? argument.
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT COUNT(*) AS TOTAL FROM " + Tabela + " WHERE " + Filtro + " AND SERIE.CD_ID <> ?", CLng(Codigo_Numerico(lbl_ID.Text)))
        ' The count comes from the TOTAL alias, and the recordset is closed right after it is
        ' read.
        Busca_Count_Outras_Series = CLng(Rs.Fields("TOTAL").Value)
        Rs.Close()
    End Function

    ''' <summary>
    ''' Opens the permission view for this form name and Codigo_Usuario into TbPermissoes. If the
    ''' user has none of the three rights, it marks the window title as read-only. Failures are
    ''' reported through Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim strComando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, strComando)

                strComando = ""

                ' Only a user who can neither insert, delete nor alter gets the suffix. A single
                ' right keeps the title unchanged.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed positions in the main form's shared image list. Position 3 is
    ''' not used here, and the history button takes 96. An index beyond the list raises an exception
    ''' that Trata_Erros reports.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode. Comando 1 starts a new entry, 3 edits a saved one and 4
    ''' shows a saved one; other values change only the status text. A user with none of the three
    ''' rights always gets locked fields and disabled Novo, Salvar, Editar and Excluir, whatever
    ''' Comando is. Habilita_Campo(1, Me) is used where editing is allowed and Habilita_Campo(2, Me)
    ''' where it is not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' In new-entry mode Excluir stays on so the unsaved entry can be
                            ' discarded. When lbl_ID holds no number, Excluir only asks "Cancelar
                            ' Cadastro?".
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element means the next
                        ' Controla_Botoes(4) stores a fresh baseline without writing a log entry.
                        ReDim Me.Vetor_Dados_Atual(0)
                        ReDim Me.Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The header is copied again from the parent forms each time a new entry
                        ' starts, so it follows any change made there.
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR, case 3 changes nothing. Alterar only reaches it when
                        ' btn_Editar is on, and case 4 enables that button only with X_ALTERAR.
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
                        End If
                    Case 4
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

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the record just shown. Example: a new serial is
                        ' saved, and Localizar reaches this point with the one-element previous
                        ' snapshot, so no log is written and this becomes the baseline. After the
                        ' user edits and saves again, the next pass compares the two snapshots and
                        ' records the differences under lbl_Item.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", lbl_Item.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next time the record
                        ' is shown.
                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The report needs a numeric order code in ed_Lancamento. Without one, it first tries to save;
    ''' the reload after a save refills ed_Lancamento from the order form, and if it is still not
    ''' numeric the report is abandoned. While a record is being entered or edited (Editar off) and
    ''' the user can alter, it offers to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(ed_Lancamento.Text) Then
                Gravar(0)

                If Not IsNumeric(ed_Lancamento.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula filters only by the order entry, e.g. entry 42 gives
            ' {...CD_ENTRADA} = 42. The report therefore lists the serials of every item of that
            ' order, not just this item.
            Ds_Formula_Relatorio = "{SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE.CD_ENTRADA} = " + Codigo_Numerico(Me.ed_Lancamento.Text)

            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Editar-button guard makes the shortcut key do nothing when editing is not offered. Focus
    ''' moves to the serial only if Controla_Botoes enabled that field.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved item, reloads it from the database and discards unsaved edits; Localizar reads
    ''' the code from the global Codigo_Pesquisado. Otherwise it clears the form and restarts
    ''' new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Item.Text) Then
                Codigo_Pesquisado = lbl_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved row (numeric lbl_ID) is deleted by CD_ID after confirmation, and the remaining item
    ''' numbers are closed up. An unsaved entry is only confirmed and discarded. Both paths reload
    ''' the grid and start a new entry with Novo(2), which closes TbSerie so the deleted row is not
    ''' used again. DefaultButton2 makes No the default answer.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Série : " + Me.txt_Serie.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                Deleta_Dados("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", "(CD_ID = " + Me.lbl_ID.Text + ")")

                ' Moves the grid selection to the row above after the reload, e.g. deleting the
                ' row at index 3 selects index 2. A result of 0 is not selected explicitly by
                ' Carrega_Grid_Itens.
                Linha_Atual = Linha_Atual - 1

                ' Renumbers the remaining rows, e.g. items 1, 2, 4 become 1, 2, 3 after item 3 is
                ' deleted.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Carrega_Grid_Itens()

            Novo(2)

            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty serial is flagged here as well as in Validating, so the error check below
            ' catches it even if the field never lost focus.
            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A new serial is refused once the grid already holds as many rows as the produced
            ' quantity, e.g. quantity 3 with 3 rows listed. Editing a saved item (numeric
            ' lbl_Item) skips this cap. Non-numeric quantity text makes CDbl throw into the Catch
            ' block.
            If (Me.dgv_Detalhamento.RowCount >= (CDbl(frm_Ordem_Producao_Produto_Produzido.txt_NrQuantidade_Produzida.Text))) Then
                If Not (IsNumeric(Me.lbl_Item.Text)) Then
                    MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" + vbCrLf + vbCrLf +
                           "QUANTIDADE DE SÉRIES PERMITIDAS: " + frm_Ordem_Producao_Produto_Produzido.txt_NrQuantidade_Produzida.Text, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Serie.Text = ""

                    Exit Sub
                End If
            End If

            ' Any message still set in the shared error provider blocks the save and moves focus
            ' to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Série."
            Application.DoEvents()

            ' Single quotes are doubled because the serial is placed inside quoted SQL literals,
            ' e.g. O'B becomes O''B.
            Dim strSerie As String = Replace(Me.txt_Serie.Text, "'", "''")

            ' A serial is a duplicate if it exists on any order with CD_STATUS = 2, anywhere on
            ' this order's entry (across all its items), or in the kardex serial table. The first
            ' two checks exclude the row being edited, so saving a row again with its own serial
            ' passes; the kardex check excludes nothing. OrElse stops at the first hit.
            If (Busca_Count_Outras_Series("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE AS SERIE INNER JOIN TBL_ORDEM_PRODUCAO AS CABECALHO ON SERIE.CD_ENTRADA = CABECALHO.CD_ENTRADA", "SERIE.DS_NR_SERIE = '" + strSerie + "' AND CABECALHO.CD_STATUS = 2") > 0) OrElse
                (Busca_Count_Outras_Series("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE AS SERIE INNER JOIN TBL_ORDEM_PRODUCAO AS CABECALHO ON SERIE.CD_ENTRADA = CABECALHO.CD_ENTRADA", "SERIE.DS_NR_SERIE = '" + strSerie + "' AND CABECALHO.CD_ENTRADA = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Entrada.Text)) > 0) OrElse
                (Busca_Count("TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE", "NR_SERIE = '" + strSerie + "'") > 0) Then
                MsgBox("JÁ EXISTE UMA SÉRIE INFORMADA COM O VALOR ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.txt_Serie.Text = ""

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            ' State 0 is the ADO closed state. The query is opened only to obtain an updatable
            ' recordset over the table for AddNew.
            With TbSerie
                If .State = 0 Then
                    Dim strComando As String = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE WHERE (CD_ENTRADA = 0)"
                    .Open(strComando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    strComando = ""
                End If

                ' A new row gets its CD_ITEM from Busca_MaxItem, scoped to this entry and item. A
                ' saved row keeps the number shown in lbl_Item.
                Dim Cd_Item As String = lbl_Item.Text
                If Not (IsNumeric(lbl_Item.Text)) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", "(CD_ENTRADA = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Entrada.Text) + ") AND (CD_ITEM_NF = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Item.Text) + ")")
                End If

                ' The order and product fields are copied from the parent form on every save, so
                ' editing a row also refreshes them.
                .Fields("CD_ENTRADA").Value = frm_Ordem_Producao_Produto_Produzido.ed_Entrada.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_ITEM_NF").Value = frm_Ordem_Producao_Produto_Produzido.ed_Item.Text
                .Fields("CD_MATERIAL").Value = frm_Ordem_Producao_Produto_Produzido.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_Ordem_Producao_Produto_Produzido.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_Ordem_Producao_Produto_Produzido.lbl_Unidade.Text
                .Fields("NR_QUANTIDADE_PRODUZIDA").Value = CDbl(frm_Ordem_Producao_Produto_Produzido.txt_NrQuantidade_Produzida.Text)
                .Fields("DS_NR_SERIE").Value = txt_Serie.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' lbl_Item is set only after Update succeeds. If the update fails, lbl_Item stays
                ' non-numeric and a retry adds the row again instead of editing it.
                .Update()
                lbl_Item.Text = Cd_Item
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' The identity of the new row fills lbl_ID, so later deletes and duplicate checks
                ' treat the row as saved.
                lbl_ID.Text = Busca_Identity("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE")
            End If

            Codigo_Pesquisado = lbl_Item.Text

            ' Reloads the saved row into TbSerie and the fields, which also switches to view mode
            ' and updates the log snapshot.
            Localizar()

            Carrega_Grid_Itens()

            ' When the global X_Novo_Registro_Item is set, the new-record key is sent so the next
            ' serial can be typed right away.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' If the recordset is open (State 1) and on a record, pending field changes are
            ' cancelled so it is not left in the middle of an edit.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()

            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one serial row by entry, CD_ITEM (from Codigo_Pesquisado) and item, fills the fields,
    ''' and then refreshes the header, grid and button mode. A code of 0 means there is nothing to
    ''' look up.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbSerie
                If .State = 1 Then     'Se estiver aberto, fecha para depois abrir.
                    .Close()
                End If

                Dim strComando As String = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE WHERE (CD_ENTRADA = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Entrada.Text) + ") AND " +
                                           "(CD_ITEM = " + CStr(Codigo_Pesquisado) + ") AND (CD_ITEM_NF = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Item.Text) + ")"
                .Open(strComando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                ' The global search code is cleared as soon as it is used, so a later call does
                ' not load the same row again.
                Codigo_Pesquisado = 0

                strComando = ""

                ' RecordCount is reliable here because Load set a client-side cursor on TbSerie.
                ' With no match, the form stays as Type_Cast left it.
                If .RecordCount <= 0 Then     'Se não encontrou, sai.
                    Loading_Fim(False)

                    Exit Sub
                End If

                ' Each column is copied only when it holds a usable value, so null columns keep
                ' what Type_Cast left in the control.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    Me.lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    Me.lbl_Item.Text = CStr(.Fields("CD_ITEM").Value)
                End If

                If Not (IsDBNull(.Fields("DS_NR_SERIE").Value)) Then
                    txt_Serie.Text = CStr(.Fields("DS_NR_SERIE").Value)
                End If

                If Not (IsDBNull(.Fields("DS_OBS").Value)) Then
                    Me.txt_OBS.Text = CStr(.Fields("DS_OBS").Value)
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    Me.lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    Me.lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not (IsDBNull(.Fields("DS_LOGIN").Value)) Then
                    Me.lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                End If

                If Not (IsDBNull(.Fields("DS_LOGINAT").Value)) Then
                    Me.lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                End If
            End With

            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            ' View mode also takes the change-log snapshot of the values just loaded.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo on, and while a record is open for entry or
    ''' editing (Editar off) it offers to save first. Comando 2 follows a delete and closes TbSerie.
    ''' Every mode then clears the form and enters new-entry mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If (Comando = 2) Then
                If TbSerie.State = 1 Then     'Se estiver aberto, fecha para depois abrir.
                    TbSerie.Close()
                End If
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the order header (PARTE 1) from frm_Ordem_Producao and the item data (PARTE 2) from
    ''' frm_Ordem_Producao_Produto_Produzido. It writes to this form's own status bar.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            'PARTE 1.
            Me.ed_Lancamento.Text = frm_Ordem_Producao.lbl_Cod.Text
            Me.ed_Cliente.Text = frm_Ordem_Producao.txt_Cliente.Text
            Me.lbl_Cliente.Text = frm_Ordem_Producao.lbl_Cliente.Text
            Me.ed_DtEmissao.Text = frm_Ordem_Producao.txt_DtEntrada.Text
            Me.ed_Usuario.Text = frm_Ordem_Producao.lbl_Usuario.Text

            'PARTE 2.
            Me.ed_Produto.Text = frm_Ordem_Producao_Produto_Produzido.txt_Produto.Text
            Me.lbl_Produto.Text = frm_Ordem_Producao_Produto_Produzido.lbl_Produto.Text
            Me.ed_Item.Text = frm_Ordem_Producao_Produto_Produzido.ed_Item.Text
            Me.ed_NrQuantidade.Text = frm_Ordem_Producao_Produto_Produzido.txt_NrQuantidade_Produzida.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM to 1..n for this entry and item, in the current CD_ITEM order. Rows are
    ''' read from a client-side snapshot and updated one by one by their old number. Processing in
    ''' ascending order means each new number is never above the old one and has already been
    ''' vacated, e.g. 1, 2, 4, 5 becomes 1, 2, 3, 4, with 4 moved to 3 before 5 moves to 4.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim rstItens As New ADODB.Recordset
            Dim StrComando As String

            With rstItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim strEntrada As String = Codigo_Numerico(Me.ed_Lancamento.Text)

                StrComando = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE WHERE (CD_ENTRADA = " + strEntrada + ") AND (CD_ITEM_NF = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Item.Text) + ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rstItens, StrComando)

                StrComando = ""

                If .RecordCount > 0 Then
                    Dim Numerador As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF
                        Executar_Consulta("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE SET CD_ITEM = " + Numerador.ToString + " WHERE (CD_ENTRADA = " + strEntrada + ") AND (CD_ITEM_NF = ?) AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")", CLng(Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Item.Text)))

                        Numerador = Numerador + 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            rstItens = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Grid"

    ''' <summary>
    ''' Rebinds the grid to a new DataSet with this entry's and item's serials, ordered by CD_ITEM.
    ''' Gravar's quantity cap counts these rows, so the grid must be reloaded after every save or
    ''' delete.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim dtsItens As New DataSet
            Dim BdsItens As New BindingSource

            Dim StrComando As String = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE WHERE (CD_ENTRADA = " + Codigo_Numerico(Me.ed_Lancamento.Text) + ") AND (CD_ITEM_NF = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Item.Text) + ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(StrComando, dtsItens, "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", 0)

            BdsItens.DataSource = dtsItens
            BdsItens.DataMember = dtsItens.Tables("SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE").TableName
            dgv_Detalhamento.DataSource = BdsItens

            If Me.dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                ' Row 0 is deselected first so that only the remembered row is highlighted.
                Me.dgv_Detalhamento.Rows(0).Selected = False
                Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Loading_Fim(False)

            StrComando = ""
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the header of the second column, so the grid must already have at least two columns;
    ''' Shown calls this before loading data.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closes both recordsets if open (State 1 is the ADO open state), drops them and hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Produto_Produzido_Numero_Serie_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSerie.State = 1 Then
                TbSerie.Close()
            End If
            TbSerie = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is first checked against the produced quantity, e.g. 2 serials for a quantity of 5
    ''' asks for confirmation, with No as the default. For users with X_ALTERAR, an open entry or
    ''' edit (Editar off) triggers a Yes/No/Cancel save prompt, with Cancel as the default. Closing
    ''' is then cancelled while the error provider still flags any field, such as after a failed
    ''' save.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Produto_Produzido_Numero_Serie_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If (Me.dgv_Detalhamento.RowCount < Nr_Total_Itens_NF) Then
                If MsgBox("A Quantidade de Números de Série Cadastradas é Inferior a Quantidade de Produtos da Ordem de Serviço!" + vbCrLf +
                          "Confirma Fechar Cadastro de Séries?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", vbYesNoCancel + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True

                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, this form is disposed right away
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured shortcut keys, pressed without Shift, to the form actions. The toolbar
    ''' buttons reach these branches by sending the same keys. e.Handled stays False, so the key
    ''' keeps going to the other handlers.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Produto_Produzido_Numero_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)

                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves to the serial before Cancelar reloads or clears the form.
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If

                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_Produto_Produzido_Numero_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is handed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions load first because Novo(0) at the end calls Controla_Botoes, which reads
    ''' TbPermissoes. The client-side cursor on TbSerie makes RecordCount usable in Localizar. The
    ''' produced total is summed for this entry and item before the first new entry starts.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Produto_Produzido_Numero_Serie_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbSerie
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Me.Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE_PRODUZIDA", "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "(CD_ENTRADA = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Entrada.Text) + ") AND (CD_ITEM = " + Codigo_Numerico(frm_Ordem_Producao_Produto_Produzido.ed_Item.Text) + ")")

            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Each typed character is replaced by what Letras returns for it with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        SemFocus(Me, txt_Serie, 1)
    End Sub

    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            ' Validation is skipped while the text equals the global txt_DescCampo.
            If txt_Serie.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The error icon is set for an empty serial and cleared otherwise, and the save and
            ' close checks read that state.
            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the observations field offers to save the item, with No as the default
            ' answer.
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, so the action runs through the KeyDown
    ''' handler with the same guards as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_TextChanged(sender As Object, e As EventArgs) Handles txt_Serie.TextChanged

    End Sub

    ''' <summary>
    ''' When the form is opened from a register search (frm_Nome "CHAMOU_CADASTRO" with a search
    ''' code above 0), it goes straight to that item; Localizar also loads the header and grid.
    ''' Otherwise it loads the header and grid and maximizes the window.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Produto_Produzido_Numero_Serie_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Alinha_Header()
                Localizar()
            Else
                Alinha_Header()
                Carrega_Dados_Cabecalho()
                Carrega_Grid_Itens()

                Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history is only offered for a saved item. frm_Nome is set to this form's name
    ''' before the log search opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Item.Text) Then
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                ' The CD_ITEM column of the clicked row becomes the search code, and its index is
                ' kept so that row is selected again after the reload.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
