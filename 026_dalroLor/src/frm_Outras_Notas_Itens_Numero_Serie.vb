' Maintains the serial numbers recorded for one item of a note, taking the note and item context
' from the open frm_Outras_Notas and frm_Outras_Notas_Itens forms. Load reads permissions,
' prepares TbSerie, sums the item quantity and enters new-record mode, then Shown fills the header
' and grid or locates a record. Toolbar buttons only send keystrokes, which the form's KeyDown
' handler turns into Novo, Gravar, Relatorio, Alterar, Excluir or Cancelar. Gravar validates and
' writes through TbSerie, then sets the shared Codigo_Pesquisado so Localizar reloads the row, and
' Carrega_Grid_Itens refreshes the list. Button enabled states double as the mode flags that most
' methods test before acting.
Imports System.ComponentModel
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Imports OutrasNotasItensNumeroSerie = Mivorio.Empresarial.Entities.Faturamento.Outras_Notas.OutrasNotasItensNumeroSerie

Public Class frm_Outras_Notas_Itens_Numero_Serie
    ''' <summary>
    ''' Shared by Gravar and Localizar: Localizar closes it and reopens it on the SEL view for the
    ''' located row, while Gravar opens it on the table only when it is closed. An edit made after
    ''' Localizar is therefore written through the view recordset. Load sets its connection and
    ''' client cursor before any Open.
    ''' </summary>
    Dim TbSerie As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario, and its current row is read for the X_INCLUIR,
    ''' X_EXCLUIR and X_ALTERAR flags by Controla_Botoes, Relatorio and FormClosing. It must be open
    ''' with a row before any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Linha_Atual is the grid row to reselect after a reload: DoubleClick sets it and Excluir
    ''' lowers it. Nr_Total_Itens_NF holds the summed item quantity that FormClosing compares with
    ''' the grid row count.
    ''' </summary>
    Dim Linha_Atual, Nr_Total_Itens_NF As Integer

    ''' <summary>
    ''' Set in Load from the X_GRAVAR_SERIE_AO_DIGITAR system setting by converting its string form
    ''' to Boolean.
    ''' </summary>
    Dim X_Gravar_Serie_ao_Digitar As Boolean = False

    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. Controla_Botoes(4) compares the current
    ''' snapshot with the previous one to log changes, and Controla_Botoes(1) resets both arrays to
    ''' one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Copied from frm_Outras_Notas_Itens.lbl_ID in Carrega_Dados_Cabecalho and passed as the
    ''' record key to Grava_Vetor_Dados_Tela.
    ''' </summary>
    Private _codigoIdentificacaoProduto As String

    ''' <summary>
    ''' Resolved from IoC.Kernel at the end of Load and read by ValidaNotaImportada, so
    ''' Carrega_Grid_Itens can run only after Load has finished.
    ''' </summary>
    Private _contexto As BancoContexto

#Region "Funções"
    ''' <summary>
    ''' Opens TbPermissoes on the permissions view for this form name and the current user, and
    ''' appends " - SOMENTE LEITURA" to the title when include, delete and alter are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sql)
                sql = ""

                If .Fields("X_INCLUIR").Value = False And
                .Fields("X_EXCLUIR").Value = False And
                .Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes toolbar images by fixed index from the shared frm_Principal.img_Menus list. An index
    ''' missing from that list raises an exception, which goes to the Catch.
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
            btnImportarArquivo.Image = frm_Principal.img_Menus.Images(78)

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 sets up new-record mode, 3 edit mode and 4 view mode after a locate. Any other
    ''' value only updates the status text. A user without any of the three permissions always gets
    ''' the read-only layout, whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
            TbPermissoes.Fields("X_EXCLUIR").Value = False And
            TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1 'Novo()
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Excluir is enabled even for an unsaved record, because Excluir's
                            ' non-numeric lbl_ID branch is how the user cancels a new entry.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element means the next
                        ' Controla_Botoes(4) logs nothing. It only stores a fresh baseline, so a
                        ' newly created row is not diffed against the previously viewed one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'Carrega Dados Padrões Cabeçalho
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this case changes nothing, so the form stays in view mode.
                    Case 3 'Editar()
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    Case 4 'Localizar()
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

                        frm_Principal.ErrorProvider.Clear()

                        ' Change logging: the first view after a reset only stores a baseline.
                        ' Each later view of a record compares the current screen with the
                        ' previous snapshot, then that snapshot becomes the new baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", _codigoIdentificacaoProduto, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Before printing, an unsaved record is saved first, and printing is abandoned if
    ''' ed_Lancamento is still not numeric. While editing (Editar disabled and alter permission),
    ''' the user is asked whether to save.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(ed_Lancamento.Text) = False Then
                Call Gravar(0)

                If IsNumeric(ed_Lancamento.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Chama Configuração de Impressão
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared report formula is set right before Centra_Relatorio and filters by the
            ' note code. For note 57 the formula is
            ' "{SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE.CD_NOTA} = 57".
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE.CD_NOTA} = " & ed_Lancamento.Text

            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Blocked when the parent note's ed_Status text equals 2 or 99, as the message explains. The
    ''' text is converted to a number for these comparisons.
    ''' </summary>
    Private Sub Alterar()
        Try
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Call MsgBox("Atenção... Nota Fiscal Nr. " + frm_Outras_Notas.ed_Documento.Text + " FINALIZADA OU FATURADA." + vbCr + "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A disabled Editar means the form is already in new or edit mode, or the user lacks
            ' alter permission, so nothing changes.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If txt_Serie.Enabled = True Then txt_Serie.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lbl_Item means a saved row is on screen, so cancelling reloads it from the
    ''' database through Localizar. Otherwise the form is cleared back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Item.Text) Then
                Codigo_Pesquisado = lbl_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lbl_ID marks a saved row: it is deleted by CD_ID and the remaining rows are
    ''' renumbered. An unsaved row only needs confirmation to be discarded. Both paths reload the
    ''' grid and call Novo(2), which closes TbSerie.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Série : " & txt_Serie.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + +MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", "(CD_ID = " & lbl_ID.Text & ")")

                ' Moves the grid selection one row up after the delete. For example, deleting the
                ' row at index 3 makes the reload select index 2. From index 0 the value becomes
                ' -1, which Carrega_Grid_Itens ignores because it only selects when the value is
                ' above 0.
                Linha_Atual -= 1

                ' Runs after the delete so the surviving rows are renumbered 1..n before the grid
                ' reloads.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + +MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Grid_Itens()
            Call Novo(2)

            If txt_Serie.Enabled = True Then txt_Serie.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then inserts (lbl_Item not numeric) or updates the row through TbSerie, then
    ''' reloads it with Localizar. Each failed check exits with Salvar still enabled, which Novo(0)
    ''' relies on to detect an unsaved record.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is processed during the DoEvents below. This moves focus off the
            ' field being typed in, so its Validating handler updates the error provider before
            ' Verifica_ErrorProvider reads it.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty serial does not stop the save here; the error it sets is what makes
            ' Verifica_ErrorProvider block the save further down.
            If Trim(txt_Serie.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Applies only to new rows, so editing an existing serial is never blocked. With an
            ' item quantity of 3 and 3 rows in the grid, a fourth serial is refused and the field
            ' is cleared.
            If dgv_Detalhamento.RowCount >= frm_Outras_Notas_Itens.txt_NrQuantidade.Text AndAlso
                Not IsNumeric(lbl_Item.Text) Then

                MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" + vbNewLine + vbNewLine +
                       "QUANTIDADE DE SÉRIES PERMITIDAS: " + frm_Outras_Notas_Itens.txt_NrQuantidade.Text, MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                txt_Serie.Text = ""

                Exit Sub
            End If

            ' When the parent note's operation reads "SAÍDA", acceptance is delegated to
            ' Verifica_Numero_Serie. Every other operation uses the three duplicate counts below.
            If frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" Then
                If Not Verifica_Numero_Serie(frm_Outras_Notas_Itens.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) Then Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Verificando Série."
                Application.DoEvents()

                ' Doubling single quotes keeps the serial inside the SQL literal, so AB'1 becomes
                ' 'AB''1'.
                Dim serieSql As String = Replace(txt_Serie.Text, "'", "''")

                'VALIDAÇÃO DE SÉRIE IMPORTANTE
                If Busca_Count($"TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_NOTAS_EMITIDAS AS CABECALHO ON SERIE.CD_NOTA = CABECALHO.CD_NOTA",
                    $"SERIE.DS_NR_SERIE = '{serieSql}' AND CABECALHO.CD_STATUS = 2") > 0 OrElse
                   Busca_Count($"TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_NOTAS_EMITIDAS AS CABECALHO ON SERIE.CD_NOTA = CABECALHO.CD_NOTA",
                    $"SERIE.DS_NR_SERIE = '{serieSql}' AND CABECALHO.CD_NOTA = {CLng(frm_Outras_Notas_Itens.ed_Nota.Text)}" & If(IsNumeric(lbl_ID.Text), " AND SERIE.CD_ID <> " & CLng(lbl_ID.Text), "")) > 0 OrElse
                   Busca_Count("TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE", $"NR_SERIE = '{serieSql}'") > 0 Then

                    ' Reached when the serial already exists on any note with CD_STATUS = 2, or on
                    ' this note in a different row, or in TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE.
                    ' The CD_ID exclusion lets an edited row be saved again with its own serial.
                    MsgBox("JÁ EXISTE UMA SÉRIE INFORMADA COM O VALOR ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    txt_Serie.Text = ""

                    Exit Sub
                End If
            End If

            ' Any control still flagged by the error provider, including the empty serial set
            ' above, stops the save and moves focus to the first error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbSerie
                ' A closed recordset (first save, or after Novo(2)) is opened on the table itself
                ' with a pessimistic lock. When Localizar left it open on the view, the AddNew or
                ' edit goes through that recordset.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .Open("SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE (CD_NOTA = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                End If

                ' The item number must be taken before the field assignments below, which write it
                ' into CD_ITEM. Busca_MaxItem is scoped to this note and this note item only.
                Dim Cd_Item As String = lbl_Item.Text
                ' Insert path only: it records the creating user and the note item, and takes the
                ' next CD_ITEM. On the edit path Cd_Item keeps lbl_Item, so an edit never
                ' renumbers the row.
                If Not IsNumeric(lbl_Item.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ITEM_NF").Value = frm_Outras_Notas_Itens.ed_Item.Text

                    Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", "(CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) &
                                                  ") AND (CD_ITEM_NF = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & ")")
                End If

                ' These fields are written on both paths. NR_QUANTIDADE stores the item's whole
                ' quantity on every serial row, so an item of quantity 5 puts 5 on each of its
                ' serials. DT_ATUALIZACAO comes from the server clock.
                .Fields("CD_NOTA").Value = frm_Outras_Notas_Itens.ed_Nota.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_MATERIAL").Value = frm_Outras_Notas_Itens.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_Outras_Notas_Itens.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_Outras_Notas_Itens.lbl_Unidade.Text.Trim
                .Fields("NR_QUANTIDADE").Value = CDbl(frm_Outras_Notas_Itens.txt_NrQuantidade.Text)
                .Fields("DS_NR_SERIE").Value = txt_Serie.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
                ' A numeric lbl_Item switches later saves of this row to the edit path and exempts
                ' it from the quantity cap.
                lbl_Item.Text = Cd_Item
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' Only a newly inserted row needs its identity fetched. An edited row already
                ' shows its CD_ID from Localizar.
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE")
            End If

            ' Localizar reads this shared code and then resets it to 0. A successful reload ends
            ' in Controla_Botoes(4), which disables Salvar.
            Codigo_Pesquisado = lbl_Item.Text

            Call Localizar()
            Call Carrega_Grid_Itens()

            ' When the shared X_Novo_Registro_Item flag is set, the Novo key is sent after the
            ' save so a blank entry follows at once.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exp As Exception
            ' A State of 1 is adStateOpen. The pending edit is cancelled only when the recordset
            ' is open and positioned on a record, which leaves it usable for the next attempt.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()

            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the serial row whose CD_ITEM equals Codigo_Pesquisado within the current note, then
    ''' refreshes the header and grid and switches to view mode. When no row matches, the form stays
    ''' cleared by Type_Cast.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Callers set Codigo_Pesquisado right before calling, so an unset code means there is
            ' nothing to load.
            If Codigo_Pesquisado = Nothing Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbSerie
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Besides rows of this note item, the subquery also accepts rows whose CD_ITEM_NF
                ' is an origin item imported into it. For example, if item 2 of note 10 was
                ' imported from item 5, rows with CD_ITEM_NF 5 are found when viewing item 2.
                Dim sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE (CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & ") AND (CD_ITEM = " &
                 CLng(Codigo_Pesquisado) & ") AND ((CD_ITEM_NF = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & ") OR (CD_ITEM_NF IN (SELECT CD_ITEM_ORIGEM FROM DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS WHERE (CD_NOTA = " &
                 CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & ") AND (CD_ITEM = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & "))))"
                .Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Cleared at once, so a later Localizar without a freshly set code exits at the
                ' guard above.
                Codigo_Pesquisado = 0

                sql = String.Empty

                ' With the client cursor set in Load, RecordCount holds the actual number of rows
                ' returned.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then lbl_Item.Text = .Fields("CD_ITEM").Value
                    If Not IsDBNull(.Fields("DS_NR_SERIE").Value) Then txt_Serie.Text = .Fields("DS_NR_SERIE").Value
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    ' The header is refilled before Controla_Botoes(4) takes its snapshot, so the
                    ' logged screen values include the current note and item.
                    Call Carrega_Dados_Cabecalho()
                    Call Carrega_Grid_Itens()
                    Call Controla_Botoes(4)
                Else
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Blocked when the parent note's ed_Status is 2, or when the first three characters of its NFE
    ''' status are 101, 301 or 302. Comando 0 means the Novo key or button, and 2 means after a
    ''' delete or cancelled entry.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If frm_Outras_Notas.ed_Status.Text = 2 Or Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "101" Or
               Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "301" Or Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "302" Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then 'Opção Habilitada se foi clicado no botão Novo
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar means a new or edited record is open, so the user is offered a
                ' save before it is discarded.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A completed save ends with Salvar disabled through Localizar. If Salvar
                        ' is still enabled, Gravar stopped early, and the unsaved data stays on
                        ' screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then 'Novo Após Cancelar Gravação
                ' Closing here makes the next Gravar reopen TbSerie on the table instead of on the
                ' last located view row.
                If TbSerie.State = ADODB.ObjectStateEnum.adStateOpen Then TbSerie.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the note and item context from the parent forms at call time. ed_Lancamento in
    ''' particular becomes the note code used by the grid, renumbering, report and import-check
    ''' queries.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Lancamento.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Cliente.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Cliente.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            ed_Produto.Text = frm_Outras_Notas_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_Outras_Notas_Itens.lbl_Produto.Text
            ed_Item.Text = frm_Outras_Notas_Itens.ed_Item.Text
            ed_NrQuantidade.Text = frm_Outras_Notas_Itens.txt_NrQuantidade.Text
            _codigoIdentificacaoProduto = frm_Outras_Notas_Itens.lbl_ID.Text

            st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers this note item's serial rows to 1..n in their current CD_ITEM order. For example,
    ''' items 1, 2 and 4 left after a delete become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb1 As New ADODB.Recordset
            Dim sql As String

            With Tb1
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Ascending order matters: each new number is at most the old one, and every row
                ' not yet visited has a higher old number, so an UPDATE never collides with a row
                ' that still needs renumbering.
                sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE (CD_NOTA = " & CLng(ed_Lancamento.Text) &
                      ") AND (CD_ITEM_NF = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, sql)
                sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Contador As Integer = 1

                    .MoveFirst()

                    While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE SET CD_ITEM = " & Contador & " WHERE (CD_NOTA = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " &
                                        .Fields("CD_ITEM").Value & ") AND (CD_ITEM_NF = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & ")")

                        Contador = Contador + 1
                        .MoveNext()
                    End While
                End If

                .Close()
                Tb1 = Nothing
            End With

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to this note item's serials, ordered by CD_ITEM, and refreshes the total
    ''' label. When the note has imported documents, a different query is used that lists the
    ''' serials of the origin items imported into the current item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim sql As String
            Dim myDataSet As New DataSet
            Dim myBindingSource As New BindingSource

            ' Depends on _contexto, which is assigned at the end of Load.
            If ValidaNotaImportada() Then
                sql =
                    $"SELECT NOTASERIE.* FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NOTASERIE
                            JOIN DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOIMPORTADO
                               ON DOCUMENTOIMPORTADO.CD_NOTA = NOTASERIE.CD_NOTA 
                               AND DOCUMENTOIMPORTADO.CD_ITEM_ORIGEM = NOTASERIE.CD_ITEM_NF
                            WHERE NOTASERIE.CD_NOTA = {CLng(ed_Lancamento.Text)}
                               AND DOCUMENTOIMPORTADO.CD_ITEM = {CLng(frm_Outras_Notas_Itens.ed_Item.Text)} 
                            ORDER BY NOTASERIE.CD_ITEM"
            Else
                sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE (CD_NOTA = " & CLng(ed_Lancamento.Text) &
                      ") AND (CD_ITEM_NF = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & ") ORDER BY CD_ITEM"
            End If

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The table name given here must match the DataMember lookup below, or Tables(...)
            ' returns Nothing and the binding fails into the Catch.
            Call Set_Data_Pesquisa(sql, myDataSet, "SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", 0)

            myBindingSource.DataSource = myDataSet
            myBindingSource.DataMember = myDataSet.Tables("SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE").TableName

            dgv_Detalhamento.DataSource = myBindingSource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
                labelQuantidadeTotalNrSeries.Text = 0
            Else
                ' Row 0 is deselected first because the grid selects it after binding. Linha_Atual
                ' must be below RowCount, or the row lookup throws into the Catch.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

                ' The total is refreshed here, and set to 0 above when the grid is empty.
                labelQuantidadeTotalNrSeries.Text = dgv_Detalhamento.RowCount
            End If

            Call Loading_Fim(False)

            sql = String.Empty

            st_Status.Text = "Pronto."

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the header of the column at index 1 and stops automatic column generation. It runs
    ''' in Shown before that handler loads the grid.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Emda Formulário"
    ''' <summary>
    ''' Closes both recordsets before releasing the form through Libera_Form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Numero_Serie_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSerie.State = ADODB.ObjectStateEnum.adStateOpen Then TbSerie.Close()
            TbSerie = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Three checks run in order: fewer serials than Nr_Total_Itens_NF asks for confirmation (5
    ''' units with 3 rows prompts); an open edit offers Yes, No or Cancel; and any remaining
    ''' error-provider flag keeps the form open.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Numero_Serie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If dgv_Detalhamento.RowCount < Nr_Total_Itens_NF Then
                If MsgBox("A Quantidade de Números de Série Cadastradas é Inferior a Quantidade de Produtos da Nota Fiscal!" + vbNewLine +
                          "Confirma Fechar Cadastro de Séries?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' Choosing No clears the flags, so the final Verifica_ErrorProvider
                            ' check lets the form close.
                            Call frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed here after
                                ' the user declines to save.
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True

                            Exit Sub
                    End Select
                End If

                ' This overwrites any earlier e.Cancel value, so a save whose validation left an
                ' error flagged keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configurable key codes, pressed without Shift, to actions. The toolbar buttons send
    ''' these same keys, so clicks and shortcuts run identical code.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Numero_Serie_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If txt_Serie.Enabled = True Then txt_Serie.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If txt_Serie.Enabled = True Then txt_Serie.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", "SEL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Numero_Serie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key typed anywhere on the form.
            Call Enter_Tab(Me, e)

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) reaches Controla_Botoes, which reads
    ''' TbPermissoes. TbSerie gets its connection before any Open, and _contexto is resolved last.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Numero_Serie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbSerie
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Sums the quantities of the current note item, which FormClosing compares with the
            ' number of serials entered.
            Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_NOTAS_EMITIDAS_ITENS", "(CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) &
                                                 ") AND (CD_ITEM = " & CLng(frm_Outras_Notas_Itens.ed_Item.Text) & ")")

            Dim ds As New DataSet

            ds = Get_Configuracoes_Padrao_Sistema()

            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' A NULL setting keeps the default value False.
                    If Not IsDBNull(ds.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR")) Then
                        X_Gravar_Serie_ao_Digitar = ds.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR").ToString
                    End If
                End If
            End If

            ' Enters new-record mode through the same path as the Novo key.
            Call Novo(0)

            _contexto = IoC.Kernel.Get(Of BancoContexto)()

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Serie.GotFocus
        Call ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub
    ''' <summary>
    ''' Enter saves the serial immediately and puts focus back in the field, so serials can be
    ''' entered one after another.
    ''' </summary>
    Private Sub txt_Serie_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Gravar(0)

            txt_Serie.Focus()
        End If
    End Sub
    Private Sub txt_Serie_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Serie_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Serie.LostFocus
        Call SemFocus(Me, txt_Serie, 1)
    End Sub
    ''' <summary>
    ''' The serial is checked each time focus leaves the field. For "SAÍDA" operations, an accepted
    ''' serial fills txt_OBS with the DS_OBS stored for that serial and product, while a rejected
    ''' one clears it. Gravar repeats the Verifica_Numero_Serie check on save.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie.Validating
        Try
            ' Text equal to txt_DescCampo is left unvalidated.
            If txt_Serie.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Serie.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)

            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If

            If frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" Then
                If Verifica_Numero_Serie(frm_Outras_Notas_Itens.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) Then
                    txt_OBS.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_OBS", "DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE",
                                                      "(DS_NR_SERIE = '" & Replace(txt_Serie.Text, "'", "''") & "') AND (CD_MATERIAL = " & CLng(frm_Outras_Notas_Itens.txt_Produto.Text) & ")",
                                                      "", "")
                Else
                    txt_OBS.Text = ""
                End If
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Unlike Enter in the serial field, Enter here asks for confirmation first, with No as
            ' the default button.
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured shortcut as a braced key name from
    ''' Busca_Descricao_Tecla. The form's KeyDown handler then runs the action, so permission and
    ''' mode checks live in one place.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends Cd_InfoTab, which KeyDown passes to Informacao_Tabelas with the table and view names.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a search (frm_Nome "CHAMOU_CADASTRO" with a positive code), the requested
    ''' row is loaded directly. Otherwise the header and grid are filled, and for parent notes with
    ''' status 2 or 99 the row with CD_ITEM 1 is shown in view mode.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Numero_Serie_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            Call Alinha_Header()
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            Else
                Call Carrega_Dados_Cabecalho()

                Call Carrega_Grid_Itens()

                Me.WindowState = FormWindowState.Maximized

                If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                    Codigo_Pesquisado = 1

                    Call Localizar()
                End If
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only once the row has been saved, and frm_Nome tells the search
        ' form which form called it.
        If IsNumeric(lbl_Item.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row by CD_ITEM and remembers its index, so Carrega_Grid_Itens
    ''' reselects the same row after the reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Numero_Serie_Disponivel_Click(sender As Object, e As EventArgs) Handles btn_Numero_Serie_Disponivel.Click
        ' frm_Nome records this form as the caller before the serial search form opens.
        frm_Nome = Me.Name
        'chama formulário para pesquisar séries
        Call Centra_Pesquisa(frm_PesqNumero_Serie, "", False, False)
    End Sub

    ''' <summary>
    ''' Imports serials from an .xlsx file chosen by the user, passing the note, product, item,
    ''' user, quantity and a newly resolved BancoContexto to ImportarNumeroSerieServico. The grid is
    ''' then reloaded. Header text that is not numeric makes CInt or CDec throw into the Catch.
    ''' </summary>
    Private Sub btnImportarArquivo_Click(sender As Object, e As EventArgs) Handles btnImportarArquivo.Click
        Try
            Dim openFileDialog As New OpenFileDialog
            openFileDialog.Title = "Selecione o Arquivo."
            openFileDialog.Filter = "Documento (*.xlsx) |*.xlsx"

            If openFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim importarNumeroSerieServico As New Importacoes.ImportarNumeroSerieServico(Of OutrasNotasItensNumeroSerie)(openFileDialog.FileName,
                                                                                                                                       CInt(ed_Lancamento.Text),
                                                                                                                                       CInt(ed_Produto.Text),
                                                                                                                                       CInt(ed_Item.Text),
                                                                                                                                       Codigo_Usuario,
                                                                                                                                       CDec(ed_NrQuantidade.Text),
                                                                                                                                       IoC.Kernel.Get(Of BancoContexto))
                st_Status.Text = "Aguarde... Importando Registros."
                Application.DoEvents()

                ' The item number passed here comes from the parent item form, not from this
                ' form's ed_Item.
                importarNumeroSerieServico.ImportarNumeroSerie(CInt(frm_Outras_Notas_Itens.ed_Item.Text))

                Call Carrega_Grid_Itens()

                st_Status.Text = "Pronto."
                Application.DoEvents()
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' True when any OutrasNotasDocumentosImportados record has CodigoNota equal to
    ''' ed_Lancamento.Text. Carrega_Grid_Itens uses it to choose its query, and _contexto must
    ''' already be assigned.
    ''' </summary>
    Private Function ValidaNotaImportada() As Boolean
        Return _contexto.BuscarTodosRegistros(Of OutrasNotasDocumentosImportados)().Any(Function(x) x.CodigoNota = ed_Lancamento.Text)
    End Function
#End Region

End Class
