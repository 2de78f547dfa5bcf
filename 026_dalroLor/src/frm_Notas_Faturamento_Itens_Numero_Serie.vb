' Records the serial numbers of one billing-invoice line item, reached either from the invoice
' form or from its item form; the global frm_Chamou decides which of those forms supplies the
' launch code, item, material and quantity. Load reads permissions and system settings, builds the
' repositories and services, and starts a blank entry; Shown, a grid double-click or a finished
' save then loads a row through Localizar. Gravar checks the serial against stock, against
' existing uses and against the item quantity before writing it through the TbSerie recordset,
' optionally appending it to the item's NF-e additional info and keeping firearm registry entries
' in step. Controla_Botoes and TbPermissoes decide which commands are enabled, and the toolbar
' buttons reach every command only as simulated keystrokes handled by the form's KeyDown.
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Armamento
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Armamento
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Ninject

Public Class frm_Notas_Faturamento_Itens_Numero_Serie
    ''' <summary>
    ''' TbSerie holds the serial row shown or being written: Load makes it client-side, Localizar or
    ''' Gravar opens it, and Novo(2) and FormClosed close it. TbPermissoes holds this user's
    ''' permission row for the form; Load fills it, and Controla_Botoes, Relatorio and FormClosing
    ''' read its X_ flags.
    ''' </summary>
    Dim TbSerie As New ADODB.Recordset,
        TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to reselect after the grid reloads; the double-click handler sets it and
    ''' Excluir moves it back one row.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Total NR_QUANTIDADE of the invoice item, computed once in Load; FormClosing warns when the
    ''' grid holds fewer serials than this.
    ''' </summary>
    Dim Nr_Total_Itens_NF As Integer
    ''' <summary>
    ''' Filled from setting X_ATUALIZAR_OBSERVACAO_ITEM_SERIE; when True, every save appends the
    ''' serial to the item's DS_INFO_ADICIONAL_NFE text.
    ''' </summary>
    Dim X_Atualiza_OBS_Serie_Item As Boolean = False
    ''' <summary>
    ''' Filled from setting X_GRAVAR_SERIE_AO_DIGITAR; when True, Enter in the serial box saves at
    ''' once.
    ''' </summary>
    Dim X_Gravar_Serie_ao_Digitar As Boolean = False
    ''' <summary>
    ''' Set by Carrega_Dados_Cabecalho when the material's ControleArmamento is Arma; it triggers
    ''' the registry insert after a save and hides the Total column in the serial search.
    ''' </summary>
    Dim _ehArmamento As Boolean = False

    ''' <summary>
    ''' Screen snapshots for the change log; a length of 1, as after ReDim(0), means no baseline
    ''' yet, so the next Controla_Botoes(4) only records one.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String,
        Vetor_Dados_Anterior(0) As String
    Private _faturamentoRepositorio As FaturamentoRepositorio
    Private _faturamentoServicoBusca As FaturamentoServicoBusca
    ''' <summary>
    ''' Record key handed to Grava_Vetor_Dados_Tela; only the item-form branch of
    ''' Carrega_Dados_Cabecalho assigns it, copying the item form's ID label.
    ''' </summary>
    Private _codigoIdentificacaoProduto As String
    Private _buscaArmamentosServico As BuscaArmamentosServico
    Private _materialRepositorio As Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio
    Private _estoqueRepositorio As EstoqueRepositorio
    Private _bancoContexto As BancoContexto
    ''' <summary>
    ''' Invoice item loaded by Carrega_Dados_Cabecalho when frm_Chamou is "frm_Notas_Faturamento";
    ''' no other code here assigns it, so the other branches test it for Nothing or avoid it.
    ''' </summary>
    Private itemNota As NotaFiscalItens

    ''' <summary>
    ''' Queries the permission view by form name and user code and marks the title read-only when
    ''' the row denies insert, delete and change alike; the function never sets a return value, so
    ''' it yields the Byte default 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, so the whole result is fetched
                ' locally.
                .CursorLocation = 3
            End With

            Dim Consulta_SQL As String
            Consulta_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" &
                   Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Consulta_SQL)

            Consulta_SQL = String.Empty

            ' These flags are read from the current row; with no matching row the recordset sits
            ' at EOF, the field read raises, and the Catch reports it without touching the title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Each button image is picked by position in the main form's shared image list, so these
    ''' indices must follow that list's order.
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
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new entry, 3 an edit, 4 the idle state after a save, cancel or load;
    ''' any other value only refreshes the status text. A user without insert, delete and change
    ''' rights gets the read-only setup whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only override: Habilita_Campo(2) is the same mode the code pairs with a
            ' disabled Save elsewhere, and all four editing buttons are switched off.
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
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resizing both arrays to one element marks them as "no baseline", so the
                        ' first Controla_Botoes(4) after a new entry records a snapshot without
                        ' logging a comparison.
                        ReDim Vetor_Dados_Atual(0),
                              Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Reloading the header refreshes itemNota and _ehArmamento, which the save
                        ' path depends on, before the new entry is typed.
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar
                        ' Without X_ALTERAR this case changes nothing, so the buttons stay as they
                        ' were and the fields stay disabled.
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
                    Case 4 'Salvar / Cancelar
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

                        ' Takes a snapshot of the screen; when a baseline of more than one element
                        ' exists, the differences are logged under the serial table and
                        ' _codigoIdentificacaoProduto, then the new snapshot becomes the baseline.
                        ' After Localizar loads a row and a later save calls Localizar again, that
                        ' second call is the one that logs the edit.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", _codigoIdentificacaoProduto, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Printing needs a launch code on screen: when there is none, a save is tried and the report
    ''' is dropped if a code still does not appear; with change rights and an edit in progress
    ''' (Editar disabled), the user is asked to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(ed_Lancamento.Text) Then
                Call Gravar(0)
                If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Global filter read by the report runner; it covers the whole launch, not only this
            ' item, e.g. ed_Lancamento "1520" yields
            ' "{SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE.CD_LANCAMENTO} = 1520".
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE.CD_LANCAMENTO} = " & ed_Lancamento.Text

            Call Centra_Relatorio("rel_Notas_Faturamento_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Editing is refused when the invoice form's status text is 2 or 99, which the message reports
    ''' as finalized or billed; the text is compared as a number, so a non-numeric status raises and
    ''' goes to the Catch. A disabled Editar button also ends the call.
    ''' </summary>
    Private Sub Alterar()
        Try

            If frm_Notas_Faturamento.ed_Status.Text = 2 Or frm_Notas_Faturamento.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & ed_Documento.Text & " FINALIZADA OU FATURADA." &
                       vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When a saved row is on screen (numeric lbl_Item), cancelling reloads it from the database
    ''' through Localizar, discarding the edits; otherwise the screen is cleared and set up as a new
    ''' entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Item.Text) Then
                Codigo_Pesquisado = lbl_Item.Text
                Call Localizar()
                Exit Sub
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' With a stored ID the row is deleted by CD_ID and the remaining rows of the item are
            ' renumbered; Linha_Atual moves back one so the grid reselects the row above, and from
            ' 0 it becomes -1, which Carrega_Grid_Itens ignores. Without an ID only the unsaved
            ' entry is abandoned.
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Série : " & txt_Serie.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    Call Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "(CD_ID = " & lbl_ID.Text & ")")

                    Linha_Atual = Linha_Atual - 1
                    Call Atualiza_Item()
                End If
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' The registry removal must run here, before Novo(2) clears the screen, because it
            ' finds the entry by the serial still in txt_Serie; Novo(2) also closes TbSerie so the
            ' next save starts from a fresh recordset.
            If IsNumeric(lbl_ID.Text) Then ExcluirNumeroSerieRegistroArmamento()
            Call Carrega_Grid_Itens()
            Call Novo(2)

            If txt_Serie.Enabled = True Then
                txt_Serie.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order (required field, stock presence, quantity cap, pending
    ''' errors, duplicate use), exiting at the first failure, then writes the row, updates the
    ''' registry and the item notes, stores the MD5, and reloads the row and grid.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try

            ' A disabled Save means no new entry or edit is active, which also makes the calls
            ' from Novo, Relatorio and FormClosing harmless outside edit mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab so the focused control loses focus and its validation handlers run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Repeats the required-field check so it applies even when the serial box never lost
            ' focus.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, If(txt_Serie.Text.Trim = "", "Número de Série é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)

            Dim codigoAlmoxarifado As String = ""
            Dim sqlUsuarioArmazenagem As String

            ' The count query looks for the serial among stock rows of this material with X_SAIU =
            ' 0; the material code comes from itemNota or from the item form by caller, and single
            ' quotes in the serial are doubled for the SQL literal.
            If frm_Chamou = "frm_Notas_Faturamento" Then
                codigoAlmoxarifado = itemNota.CodigoAlmoxarifado.Value
                sqlUsuarioArmazenagem = String.Format("SELECT COUNT(*) FROM DBO.SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE (CD_MATERIAL > 0) AND (CD_MATERIAL = {0}) AND (DS_NR_SERIE = '{1}') AND (X_SAIU = 0)", itemNota.CodigoMaterial, txt_Serie.Text.Replace("'", "''"))
            Else
                codigoAlmoxarifado = frm_Notas_Faturamento_Itens.txt_Almoxarifado.Text
                sqlUsuarioArmazenagem = String.Format("SELECT COUNT(*) FROM DBO.SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE (CD_MATERIAL > 0) AND (CD_MATERIAL = {0}) AND (DS_NR_SERIE = '{1}') AND (X_SAIU = 0)", CLng(frm_Notas_Faturamento_Itens.txt_Produto.Text), txt_Serie.Text.Replace("'", "''"))
            End If

            Dim contado As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(sqlUsuarioArmazenagem)
            ' Both sources must know the serial: a zero count rejects it at once, and only
            ' otherwise (OrElse) does the firearm stock query for this product, warehouse, company
            ' and branch run, also rejecting when it returns no rows.
            If contado = 0 OrElse RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery($"{_estoqueRepositorio.ObterQueryEstoqueNumeroSerieArmamento(CInt(ed_Produto.Text), codigoAlmoxarifado, CInt(Codigo_Empresa), CInt(Codigo_Filial), txt_Serie.Text)}").Count = 0 Then
                MsgBox("Nº SÉRIE INFORMADA INEXISTENTE", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If frm_Chamou = "frm_Notas_Faturamento" Then
                ' The cap applies only to new rows (no ID): with a quantity of 3 and three serials
                ' in the grid, a fourth is refused while any of the three can still be edited. The
                ' grid count is whatever Carrega_Grid_Itens last loaded.
                If dgv_Detalhamento.RowCount >= Convert.ToDouble(itemNota.Quantidade) AndAlso Not IsNumeric(lbl_ID.Text) Then
                    MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" & vbNewLine & vbNewLine & "QUANTIDADE DE SÉRIES PERMITIDAS: " & itemNota.Quantidade, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            ElseIf frm_Chamou = "frm_Notas_Faturamento_Itens" Then
                If dgv_Detalhamento.RowCount >= CDbl(ed_NrQuantidade.Text) AndAlso Not IsNumeric(lbl_ID.Text) Then
                    MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" & vbNewLine & vbNewLine & "QUANTIDADE DE SÉRIES PERMITIDAS: " & ed_NrQuantidade.Text, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' True when any control still carries error-provider text, such as the required-serial
            ' message set above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Counts stored records whose serial equals the trimmed entry; registrosProprios is 1
            ' only when editing the loaded row without changing its serial, so it may match itself
            ' once. Editing "A1" unchanged with one match gives 1 > 1, allowed; a second record
            ' using "A1" gives 2 > 1, refused, and the message lists each match's launch code.
            Dim lista As List(Of NotaFiscalItemNumeroSerie) = _faturamentoServicoBusca.ObterItensNotaFaturamentoPorNumeroSerie().Where(Function(x) x.DescricaoNumeroSerie = txt_Serie.Text.Trim()).ToList()
            Dim registrosProprios As Integer = If(IsNumeric(lbl_ID.Text) AndAlso TbSerie.State = 1 AndAlso TbSerie.Fields("DS_NR_SERIE").Value.ToString() = txt_Serie.Text.Trim(), 1, 0)
            If lista.Count > registrosProprios Then

                Dim mensagemErro As String = "Esse número de série já está sendo utilizado!" & vbNewLine

                Dim mensagemComplemento As String = "Lançamento(s): {0}"
                Dim separador As String = ", "

                MsgBox(mensagemErro & String.Format(mensagemComplemento, String.Join(Of Integer)(separador, lista.Select(Function(x) x.CodigoLancamento).ToArray())), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbSerie
                Dim Comando_Sql As String = ""

                ' A closed recordset (first save, or after Novo(2)) is opened on the filter
                ' CD_LANCAMENTO = 0 only to obtain an updatable, empty set to add to; arguments 2,
                ' 2 are ADO's dynamic cursor and pessimistic lock.
                If .State = 0 Then
                    Comando_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = 0)"
                    .Open(Comando_Sql, , 2, 2)
                    Comando_Sql = String.Empty
                End If

                ' A numeric lbl_Item means the current TbSerie row, opened by Localizar, is edited
                ' in place; otherwise a new row is added and its item number is taken from
                ' Busca_MaxItem within this launch and invoice item, so numbering restarts for
                ' each item.
                Dim Cd_Item As String = lbl_Item.Text
                If Not IsNumeric(lbl_Item.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    If frm_Chamou = "frm_Notas_Faturamento" Then
                        Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "(CD_LANCAMENTO = " & itemNota.CodigoLancamento & ") AND (CD_ITEM_NF = " & itemNota.CodigoItem & ")")
                    Else
                        Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "(CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento_Itens.ed_Lancamento.Text) & ") AND (CD_ITEM_NF = " & CLng(frm_Notas_Faturamento_Itens.ed_Item.Text) & ")")
                    End If

                End If

                ' Identifying fields come from itemNota for the invoice-form caller and from the
                ' item form's controls otherwise; both paths rewrite them on edits too.
                If frm_Chamou = "frm_Notas_Faturamento" Then
                    .Fields("CD_LANCAMENTO").Value = itemNota.CodigoLancamento
                    .Fields("CD_ITEM_NF").Value = itemNota.CodigoItem
                    .Fields("CD_MATERIAL").Value = itemNota.CodigoMaterial
                    .Fields("DS_MATERIAL").Value = itemNota.Material
                    .Fields("DS_UNIDADE").Value = itemNota.Unidade
                    .Fields("NR_QUANTIDADE_VENDA").Value = Convert.ToDouble(itemNota.Quantidade)
                Else
                    .Fields("CD_LANCAMENTO").Value = frm_Notas_Faturamento_Itens.ed_Lancamento.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_ITEM_NF").Value = frm_Notas_Faturamento_Itens.ed_Item.Text
                    .Fields("CD_MATERIAL").Value = frm_Notas_Faturamento_Itens.txt_Produto.Text
                    .Fields("DS_MATERIAL").Value = frm_Notas_Faturamento_Itens.lbl_Produto.Text
                    .Fields("DS_UNIDADE").Value = frm_Notas_Faturamento_Itens.lbl_Unidade.Text
                    .Fields("NR_QUANTIDADE_VENDA").Value = CDbl(frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text)
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = CLng(Cd_Item)
                .Fields("DS_NR_SERIE").Value = txt_Serie.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' The update time is taken from the server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Once the row is committed, lbl_Item takes the item number so the Localizar call
                ' below can find the row.
                .Update()
                lbl_Item.Text = Cd_Item

                ' Runs only after the serial row is stored, and matches the registry by the serial
                ' still shown in txt_Serie.
                If _ehArmamento Then InserirNumeroSerieRegistroArmamento()

                ' The notes text starts from the item form's box or, for the invoice-form caller,
                ' from the item's stored DS_INFO_ADICIONAL_NFE. Empty text becomes "Série Nr.:
                ' A1"; text already holding "Série Nr.: A1" becomes "Série Nr.: A1, B2"; other
                ' text such as "Frágil" becomes "Frágil Série Nr.: B2".
                If X_Atualiza_OBS_Serie_Item = True Then
                    Dim Novas_OBS As String = ""
                    If frm_Chamou <> "frm_Notas_Faturamento" Then
                        Novas_OBS = frm_Notas_Faturamento_Itens.txt_OBS.Text
                    Else
                        Novas_OBS = Convert.ToString(Busca_Valor_Parametros("SELECT DS_INFO_ADICIONAL_NFE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ? AND CD_ITEM = ?",
                                                                            CLng(itemNota.CodigoLancamento), CLng(itemNota.CodigoItem)))
                    End If
                    If Trim(Novas_OBS) = "" Then
                        Novas_OBS = "Série Nr.: " & .Fields("DS_NR_SERIE").Value
                    ElseIf Novas_OBS.Contains("Série Nr.: ") = True Then
                        Novas_OBS += ", " & .Fields("DS_NR_SERIE").Value
                    Else
                        Novas_OBS += " Série Nr.: " & .Fields("DS_NR_SERIE").Value
                    End If

                    If Trim(Novas_OBS) <> "" Then
                        ' Outside the invoice-form caller the item is updated by itemNota's keys
                        ' when it is set; otherwise by the header's launch and item, only if that
                        ' item row exists, and the item form's notes box is refreshed to match.
                        ' Quotes are doubled in every literal.
                        If frm_Chamou <> "frm_Notas_Faturamento" Then
                            If itemNota IsNot Nothing Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = '" & Novas_OBS.Replace("'", "''") & "' WHERE (CD_LANCAMENTO = " & itemNota.CodigoLancamento & ") AND (CD_ITEM = " & itemNota.CodigoItem & ")")
                            ElseIf frm_Chamou = "frm_Notas_Faturamento_Itens_Numero_Serie" Then
                                If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ITEM", "DBO.TBL_NOTAS_FATURAMENTO_ITENS",
                                                       " (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")") > 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = '" & Novas_OBS.Replace("'", "''") & "' WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                                    frm_Notas_Faturamento_Itens.txt_OBS.Text = Novas_OBS
                                End If
                            ElseIf frm_Chamou = "frm_Notas_Faturamento_Itens" Then
                                If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ITEM", "DBO.TBL_NOTAS_FATURAMENTO_ITENS",
                                                       " (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")") > 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = '" & Novas_OBS.Replace("'", "''") & "' WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                                    frm_Notas_Faturamento_Itens.txt_OBS.Text = Novas_OBS
                                End If
                            End If
                        Else
                            ' For the invoice-form caller the item form's notes box and the stored
                            ' item text are both set to the new notes, keyed by itemNota.
                            frm_Notas_Faturamento_Itens.txt_OBS.Text = Novas_OBS
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = '" & Novas_OBS.Replace("'", "''") & "' WHERE (CD_LANCAMENTO = " & itemNota.CodigoLancamento & ") AND (CD_ITEM = " & itemNota.CodigoItem & ")")
                        End If
                    End If
                End If
            End With

            ' Stores the MD5 for the item's serial rows, keyed by launch and invoice item taken
            ' from itemNota or from the item form depending on the caller.
            If frm_Chamou = "frm_Notas_Faturamento" AndAlso itemNota IsNot Nothing Then
                GravarMD5($"CD_LANCAMENTO = {itemNota.CodigoLancamento} AND CD_ITEM_NF = {itemNota.CodigoItem}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
            Else
                GravarMD5($"CD_LANCAMENTO = {CLng(frm_Notas_Faturamento_Itens.ed_Lancamento.Text)} AND CD_ITEM_NF = {CLng(frm_Notas_Faturamento_Itens.ed_Item.Text)}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its ID from Busca_Identity so later edits and deletes can address it;
            ' Localizar below also reloads lbl_ID from CD_ID.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE")
            End If

            ' Reloading by item number resets the buttons to idle through Controla_Botoes(4) and
            ' logs the changes against the previous snapshot.
            Codigo_Pesquisado = CLng(lbl_Item.Text)
            Call Localizar()

            Carrega_Grid_Itens()

            ' X_Novo_Registro_Item is a global; when True the New key is queued so entry continues
            ' on a blank record.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure the pending add or edit is dropped, but only while the recordset is open
            ' and positioned on a row, so the next AddNew or edit does not carry half-set fields.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up registry entries for the header client and product and takes the first with the
    ''' same serial: a match only gets its update time refreshed, while no match inserts a new
    ''' entry. Both inserts take the client from the invoice form and the item from ed_Item,
    ''' differing only in where the material code comes from.
    ''' </summary>
    Private Sub InserirNumeroSerieRegistroArmamento()
        Dim registroArmamento = _buscaArmamentosServico.BuscarRegistrosArmamentos(ed_Cliente.Text, ed_Produto.Text) _
            .Where(Function(x) x.NumeroSerie = txt_Serie.Text) _
            .FirstOrDefault()
        If registroArmamento IsNot Nothing Then
            registroArmamento.DataAtualizacao = DateTime.Now
            _buscaArmamentosServico.AtualizarRegistroArmamento(registroArmamento)
        ElseIf frm_Chamou = "frm_Notas_Faturamento" Then
            _buscaArmamentosServico.InserirRegistroArmamento(New RegistroArmamento() With {
                                                  .CodigoCliente = frm_Notas_Faturamento.txt_Cliente.Text,
                                                  .CodigoMaterial = itemNota.CodigoMaterial,
                                                  .CodigoUsuario = Codigo_Usuario,
                                                  .CodigoUsuarioAtualizou = Codigo_Usuario,
                                                  .DataCadastro = DateTime.Now,
                                                  .DataAtualizacao = DateTime.Now,
                                                  .NumeroSerie = txt_Serie.Text,
                                                  .CodigoItem = CInt(ed_Item.Text)})
        Else
            _buscaArmamentosServico.InserirRegistroArmamento(New RegistroArmamento() With {
                                                  .CodigoCliente = frm_Notas_Faturamento.txt_Cliente.Text,
                                                  .CodigoMaterial = frm_Notas_Faturamento_Itens.txt_Produto.Text,
                                                  .CodigoUsuario = Codigo_Usuario,
                                                  .CodigoUsuarioAtualizou = Codigo_Usuario,
                                                  .DataCadastro = DateTime.Now,
                                                  .DataAtualizacao = DateTime.Now,
                                                  .NumeroSerie = txt_Serie.Text,
                                                  .CodigoItem = CInt(ed_Item.Text)})
        End If
    End Sub

    ''' <summary>
    ''' Removes the first registry entry for the header client and product whose serial matches
    ''' txt_Serie; with no match nothing happens, so the serial must still be on screen when this is
    ''' called.
    ''' </summary>
    Private Sub ExcluirNumeroSerieRegistroArmamento()
        Dim registroArmamento = _buscaArmamentosServico.BuscarRegistrosArmamentos(ed_Cliente.Text, ed_Produto.Text) _
            .Where(Function(x) x.NumeroSerie = txt_Serie.Text) _
            .FirstOrDefault()
        If registroArmamento IsNot Nothing Then
            _buscaArmamentosServico.ExcluirRegistroArmamento(registroArmamento)
        End If
    End Sub

    ''' <summary>
    ''' Loads the serial row whose CD_ITEM is the global Codigo_Pesquisado, which is 0 when nothing
    ''' was chosen. The invoice-form caller filters by invoice item, the item-form caller by
    ''' material instead, both within the launch.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Runs before the fields are filled; each field below is set only when its column
            ' holds a value, so a DBNull column leaves whatever Type_Cast left.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Comando_Sql As String
            With TbSerie
                If .State = 1 Then
                    .Close()
                End If

                If frm_Chamou = "frm_Notas_Faturamento" Then
                    Comando_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE " &
                               "(CD_LANCAMENTO = " & itemNota.CodigoLancamento & ") AND " &
                               "(CD_ITEM = " & Codigo_Pesquisado & ") AND " &
                               "(CD_ITEM_NF = " & itemNota.CodigoItem & ")"
                Else
                    Comando_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE " &
                               "(CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento_Itens.ed_Lancamento.Text) & ") AND " &
                               "(CD_ITEM = " & Codigo_Pesquisado & ") AND " &
                               "(CD_MATERIAL = " & CLng(frm_Notas_Faturamento_Itens.txt_Produto.Text) & ")"
                End If

                ' Dynamic cursor with pessimistic lock keeps TbSerie open on this row so Gravar
                ' can edit it in place; Codigo_Pesquisado is then reset so a later call does not
                ' reopen a stale key.
                .Open(Comando_Sql, , 2, 2)

                Codigo_Pesquisado = 0

                Comando_Sql = String.Empty

                ' With no row the screen stays cleared and the buttons untouched; on the found
                ' path Loading_Fim is left to Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    lbl_Item.Text = .Fields("CD_ITEM").Value
                End If

                If Not IsDBNull(.Fields("DS_NR_SERIE").Value) Then
                    txt_Serie.Text = .Fields("DS_NR_SERIE").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' Header and grid are loaded before Controla_Botoes(4), so the change-log snapshot it
            ' takes includes the header fields.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' New entries are refused when the invoice form's status is 2 or the first three characters of
    ''' its NF-e status are 101, 301 or 302. Comando 0 is the user command: it needs New enabled and
    ''' offers to save an edit in progress; 2, used after a delete, closes TbSerie; any value then
    ''' clears the screen and prepares the entry.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try

            If frm_Notas_Faturamento.ed_Status.Text = 2 Or
               Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "101" Or
               Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "301" Or
               Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "302" Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                ElseIf btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbSerie.State = 1 Then TbSerie.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the invoice header from the invoice form, then takes product, item and quantity from
    ''' itemNota or from the item form by caller, and finally sets _ehArmamento from the material's
    ''' ControleArmamento.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
            ed_Cliente.Text = frm_Notas_Faturamento.txt_Cliente.Text
            lbl_Cliente.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            ed_Documento.Text = frm_Notas_Faturamento.ed_Documento.Text
            ed_Especie.Text = frm_Notas_Faturamento.txt_Especie.Text
            ed_DtEntrada.Text = frm_Notas_Faturamento.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Notas_Faturamento.lbl_Usuario.Text

            If frm_Chamou = "frm_Notas_Faturamento" Then
                ' Selects the item whose launch matches the header and whose CodigoItem equals the
                ' invoice form's codigoItemVenda; First raises when none matches, so the Catch
                ' runs and _ehArmamento is not refreshed.
                itemNota = _bancoContexto.BuscarTodosRegistros(Of NotaFiscalItens)(Function(x) x.CodigoLancamento = CDbl(ed_Lancamento.Text) And x.CodigoItem = frm_Notas_Faturamento.codigoItemVenda) _
                    .First()

                ed_Produto.Text = itemNota.CodigoMaterial
                lbl_Produto.Text = itemNota.Material
                ed_Item.Text = itemNota.CodigoItem
                ed_NrQuantidade.Text = CStr(itemNota.Quantidade)
            Else
                ed_Produto.Text = frm_Notas_Faturamento_Itens.txt_Produto.Text
                lbl_Produto.Text = frm_Notas_Faturamento_Itens.lbl_Produto.Text
                ed_Item.Text = frm_Notas_Faturamento_Itens.ed_Item.Text
                ed_NrQuantidade.Text = frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text
                _codigoIdentificacaoProduto = frm_Notas_Faturamento_Itens.lbl_ID.Text
            End If

            st_Status.Text = "Pronto."

            _ehArmamento = _materialRepositorio.BuscarMaterial(CLng(ed_Produto.Text))?.ControleArmamento = Mivorio.Empresarial.Entities.Materiais.TipoControleArmamento.Arma

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the item's serial rows to 1..n in CD_ITEM order, closing the gap a delete leaves:
    ''' rows 1, 3, 4 become 1, 2, 3. Because the rows are sorted ascending and numbering starts at
    ''' 1, each new number is at most the old one, so, given distinct item numbers of at least 1, an
    ''' UPDATE never lands on a row still waiting to be processed.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAtualiza As New ADODB.Recordset,
                Comando_Sql As String = ""

            With TbAtualiza
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                Comando_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) &
                         ") AND (CD_ITEM_NF = " & CLng(ed_Item.Text) & ") ORDER BY CD_ITEM"

                ' The client-side recordset is a local copy, so the UPDATEs sent through the
                ' connection do not disturb the rows being iterated.
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAtualiza, Comando_Sql)

                Comando_Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim contador As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE SET CD_ITEM = " & contador &
                                                    " WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_NF = " & CLng(ed_Item.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        contador += 1

                        .MoveNext()
                    Loop

                End If

                .Close()

                TbAtualiza = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with the item's serials ordered by CD_ITEM; the invoice-form caller filters
    ''' by codigoItemVenda, the item-form caller by material and header item. A positive Linha_Atual
    ''' is reselected and must be below the row count, and Loading_Fim is reached only when the load
    ''' succeeds.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet,
            bs As New BindingSource,
            Comando_Sql As String
            If frm_Chamou = "frm_Notas_Faturamento" Then
                Comando_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND " &
                           "(CD_ITEM_NF = " & frm_Notas_Faturamento.codigoItemVenda & ") ORDER BY CD_ITEM"
            Else
                Comando_Sql = String.Format("SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = {0}) AND (CD_MATERIAL = {1}) AND (CD_ITEM_NF = ", CLng(ed_Lancamento.Text), CLng(frm_Notas_Faturamento_Itens.txt_Produto.Text)) & CLng(ed_Item.Text) & ") ORDER BY CD_ITEM"
            End If

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Comando_Sql, ds, "SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE")

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE").TableName
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)

            Comando_Sql = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Runs from Shown before the grid's first bind, so turning off AutoGenerateColumns
            ' keeps the grid to its predefined columns, including the CD_ITEM cell the
            ' double-click reads.
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Numero_Serie_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbSerie.State = 1 Then TbSerie.Close()
            TbSerie = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Itens_Numero_Serie_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing with fewer serials than the item quantity needs confirmation, with No as the
            ' default answer.
            If dgv_Detalhamento.RowCount < Nr_Total_Itens_NF Then
                If MsgBox("A Quantidade de Números de Série Cadastradas é Inferior a Quantidade de Produtos da Nota Fiscal!" & vbNewLine & "Confirma Fechar Cadastro de Séries?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' With change rights and an edit in progress, the prompt style adds vbAbortRetryIgnore
            ' (2) and vbOKCancel (1) to 3, which is ADO-era VB's Yes/No/Cancel, and
            ' vbDefaultButton3 makes Cancel the default. Yes saves, No clears the errors and
            ' disposes when the MDI parent is closing, Cancel keeps the form open.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbAbortRetryIgnore + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If

                ' Runs whenever the user has change rights, after any answer: errors still
                ' flagged, for example by a failed save, keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Itens_Numero_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Each command key without Shift calls its method; the toolbar buttons send these same
            ' keys, so keyboard and toolbar share one path.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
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
                If txt_Serie.Enabled = True Then
                    txt_Serie.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "SEL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Itens_Numero_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press goes through Enter_Tab.
            Call Enter_Tab(Me, e)
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Itens_Numero_Serie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Order matters: permissions must be loaded before Novo(0) reaches Controla_Botoes,
            ' and the repositories and context must exist before Carrega_Dados_Cabecalho uses
            ' _bancoContexto and _materialRepositorio.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbSerie
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Dim dsConfiguracao As New DataSet
            dsConfiguracao = Get_Configuracoes_Padrao_Sistema()
            If dsConfiguracao.Tables.Count > 0 Then
                If dsConfiguracao.Tables(0).Rows.Count > 0 Then
                    ' Each setting is converted from its text to Boolean; only the second flag is
                    ' guarded, keeping False when its column is DBNull.
                    X_Atualiza_OBS_Serie_Item = dsConfiguracao.Tables(0).Rows(0).Item("X_ATUALIZAR_OBSERVACAO_ITEM_SERIE").ToString
                    If Not IsDBNull(dsConfiguracao.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR")) Then X_Gravar_Serie_ao_Digitar = dsConfiguracao.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR").ToString
                End If
            End If

            If frm_Chamou = "frm_Notas_Faturamento" Then
                ' Sums NR_QUANTIDADE of the invoice item for the closing check; the launch comes
                ' from the invoice form's code, or from the item form for the other caller.
                Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_NOTAS_FATURAMENTO_ITENS", "(CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.txt_Codigo.Text) & ") AND (CD_ITEM = " & frm_Notas_Faturamento.codigoItemVenda & ")")
            Else
                Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_NOTAS_FATURAMENTO_ITENS", "(CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento_Itens.ed_Lancamento.Text) & ") AND (CD_ITEM = " & CLng(frm_Notas_Faturamento_Itens.ed_Item.Text) & ")")
            End If

            _faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _materialRepositorio = New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _buscaArmamentosServico = New BuscaArmamentosServico(IoC.Kernel.Get(Of BancoContexto)())
            _faturamentoServicoBusca = New FaturamentoServicoBusca(IoC.Kernel.Get(Of BancoContexto)())
            _estoqueRepositorio = New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _bancoContexto = IoC.Kernel.Get(Of BancoContexto)()

            Gera_Dados_Numeros_Series()
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        Call ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie.KeyDown
        ' With save-on-Enter on, Enter saves the serial and focus returns to the serial box for
        ' the next one.
        If X_Gravar_Serie_ao_Digitar = True Then
            If e.KeyCode = 13 Then
                Call Gravar(0)
                txt_Serie.Focus()
            End If
        End If
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Every typed character passes through Letras before it reaches the box, and the notes box
        ' below does the same.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        Call SemFocus(Me, txt_Serie, 1)
    End Sub

    ''' <summary>
    ''' Sets or clears the required-serial error, then, when the text differs from the global
    ''' txt_DescCampo, checks the serial with Verifica_Numero_Serie for the caller's product; a
    ''' passing serial copies its stock DS_OBS into the notes, a failing one clears them. e.Cancel
    ''' is never set, so focus can always leave.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, If(txt_Serie.Text.Trim = "", "Número de Série é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)

            If txt_Serie.Text <> txt_DescCampo Then
                If frm_Chamou = "frm_Notas_Faturamento" Then
                    If Verifica_Numero_Serie(ed_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) = True Then
                        txt_OBS.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_OBS", "DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE",
                                                       "(DS_NR_SERIE = '" & txt_Serie.Text.Replace("'", "''") & "') AND (CD_MATERIAL = " & CLng(ed_Produto.Text) & ")")
                    Else
                        txt_OBS.Text = ""
                    End If
                Else
                    If Verifica_Numero_Serie(frm_Notas_Faturamento_Itens.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) = True Then
                        txt_OBS.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_OBS", "DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE",
                                                       "(DS_NR_SERIE = '" & txt_Serie.Text.Replace("'", "''") & "') AND (CD_MATERIAL = " & CLng(frm_Notas_Faturamento_Itens.txt_Produto.Text) & ")")
                    Else
                        txt_OBS.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the notes box saves only after confirmation, with No as the default.
        If e.KeyCode = 13 Then
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the key mapped to the New command, so the form's KeyDown runs Novo(0); the other
    ''' toolbar buttons below work the same way with their own keys.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Serie_TextChanged(sender As Object, e As EventArgs) Handles txt_Serie.TextChanged
    End Sub

    Private Sub frm_Notas_Faturamento_Itens_Numero_Serie_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Call Alinha_Header()

            ' When opened with frm_Nome "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, that
            ' row is loaded directly and the window is not maximized; otherwise the header and
            ' grid of the item are shown.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is offered only for a saved row; frm_Nome tells the history search which
        ' form opened it.
        If IsNumeric(lbl_Item.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount > 0 Then
                ' The row's CD_ITEM becomes the key for Localizar, and its index is kept so the
                ' grid reselects it after reloading.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                         vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Numero_Serie_Disponivel_Click(sender As Object, e As EventArgs) Handles btn_Numero_Serie_Disponivel.Click
        ' The search needs a numeric product code; without one the serial is cleared and flagged
        ' on the error provider.
        If Not IsNumeric(ed_Produto.Text) Then
            txt_Serie.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Campo produto deve ser preenchido", ErrorIconAlignment.MiddleLeft)
        Else
            PesquisarNumeroSerie()
        End If
    End Sub

    ''' <summary>
    ''' Clears both globals, opens the search dialog over the caller's stock query without a serial
    ''' filter, and copies back whichever global the dialog filled. The Total column appears only
    ''' for non-firearm materials.
    ''' </summary>
    Private Sub PesquisarNumeroSerie()

        Try

            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            CodigoPesquisado = ""
            Dim ParametrosPesquisa As New ParametrosPesquisa
            ParametrosPesquisa.tituloFormulario = "Pesquisa de Número de Série"

            ParametrosPesquisa.AdicionarColunaGrid("Número Série", "NR_SERIE", False, 250, True, True)
            ParametrosPesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 100, True, False)
            ParametrosPesquisa.AdicionarColunaGrid("Cód. Material", "CD_MATERIAL", False, 100, True, False)
            ParametrosPesquisa.AdicionarColunaGrid("Material", "DS_MATERIAL", True, 100, True, False)
            ParametrosPesquisa.AdicionarColunaGrid("Unidade", "DS_UNIDADE", False, 100, True, False)

            If Not _ehArmamento Then
                ParametrosPesquisa.AdicionarColunaGrid("Total", "NR_QUANTIDADE", False, 100, True, False)
            End If

            ParametrosPesquisa.tabelaPesquisa = "TBL_NOTAS_EMITIDAS"

            ' The warehouse comes from the same source Gravar uses, so a serial picked here meets
            ' the same stock check on save.
            Dim codigoAlmoxarifado As String = If(frm_Chamou = "frm_Notas_Faturamento", CStr(itemNota.CodigoAlmoxarifado.Value), frm_Notas_Faturamento_Itens.txt_Almoxarifado.Text)
            ParametrosPesquisa.sqlPesquisa = _estoqueRepositorio.ObterQueryEstoqueNumeroSerieArmamento(CInt(ed_Produto.Text), codigoAlmoxarifado, CInt(Codigo_Empresa), CInt(Codigo_Filial), Nothing)

            Dim pesquisa As New frmPesquisaPadraoPraticagem(ParametrosPesquisa, 0)

            pesquisa.ShowDialog()

            ' The numeric global wins when positive; otherwise the text one is used. If the dialog
            ' set only CodigoPesquisado "SN-77", the box gets "SN-77"; if it set neither, the
            ' value is "" and the box keeps its text.
            Dim codigoSelecionado As Object = If(Codigo_Pesquisado > 0, CObj(Codigo_Pesquisado), CObj(CodigoPesquisado))
            If IsNumeric(codigoSelecionado) OrElse codigoSelecionado <> "" Then
                txt_Serie.Text = codigoSelecionado
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
