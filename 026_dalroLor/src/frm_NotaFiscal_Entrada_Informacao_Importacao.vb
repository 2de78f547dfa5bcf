' Edits the import data (declaration number, invoice number, freight, insurance, goods value,
' currency and exchange rate) attached to the entry note open in frm_NotaFiscal_Entrada, keyed by
' CD_ENTRADA plus a per-note CD_ITEM sequence. Toolbar clicks send the configured function key
' through SendKeys, and the form's KeyDown handler routes each key to Novo, Gravar, Alterar,
' Excluir, Cancelar or close, so mouse and keyboard share one path. TbPermissoes is filled on Load
' and then gates every button decision in Controla_Botoes. TbSolicitacaoItens holds the current
' row: Localizar opens it and Gravar writes through it. Localizar, Gravar and Excluir each end by
' reloading the grid and resetting the buttons, and view mode compares screen snapshots to log
' changes.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel


Public Class frm_NotaFiscal_Entrada_Informacao_Importacao
    ''' <summary>
    ''' Localizar opens this on a single CD_ENTRADA/CD_ITEM row from the SEL_ view, and Gravar edits
    ''' that open row in place. When it is closed, Gravar opens an empty selection (CD_ENTRADA = 0)
    ''' only to get an updatable recordset for AddNew.
    ''' </summary>
    Dim TbSolicitacaoItens As New ADODB.Recordset                    'Dataset do Grid (Itens a consultar)
    ''' <summary>
    ''' Bound to the connection on Load and closed on FormClosed. No query in this form opens it.
    ''' </summary>
    Dim TbSolicitacao_Total As New ADODB.Recordset                    'Dataset do Grid (Itens atuais valor total)
    ''' <summary>
    ''' Filled on Load by Get_Permissao_Usuario. Controla_Botoes and FormClosing read X_INCLUIR,
    ''' X_ALTERAR and X_EXCLUIR from its current row, so it must be open and positioned before
    ''' either runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Zero-based grid row to reselect after the grid is rebound. It is set by a double-click and
    ''' stepped back by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Screen snapshot taken by Carrega_Vetor_Dados_Tela each time the form enters view mode
    ''' (Controla_Botoes 4). It is compared with Vetor_Dados_Anterior to write the change log.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot. A length of 1 means there is no baseline yet, so the next view-mode pass
    ''' stores one instead of logging.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#Region "Rotinas Genericas"
    ''' <summary>
    ''' Reads the permission row for this form name and the current user into TbPermissoes, then
    ''' marks the caption read-only when include, delete and alter are all denied. The function
    ''' never assigns a return value, so its Byte result is always 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text paint before the blocking query runs.
            Application.DoEvents()
            Dim Cmd As String
            With TbPermissoes
                .ActiveConnection = ConexaoBD.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Cmd = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Cmd)
            Cmd = String.Empty
            ' The suffix is added only when all three flags are False; any single True leaves the
            ' caption unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' The image indices are positions in frm_Principal.img_Menus, so reordering that list
            ' changes the icons shown here. Index 3 is not used by this form.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)                                      'NOVO
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)                                    'ALTERAR
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)                                    'EXCLUIR
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)                                  'IMPRIMIR
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)                                     'SALVAR
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)                                   'CANCELAR
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)                                      'HELP
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)                                 'INFO
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)                                       'SAIR
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)                      'HISTORICO DE ALTERAÇÕES
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a blank record, 3 enters edit mode and 4 enters view mode after a load or
    ''' save. Any other value only runs the permission check. A user with none of the three
    ''' permissions gets a disabled form whatever the Comando.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()


            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Per the codes used below, 2 disables the form's fields and 1 enables them.
                Habilita_Campo(2, Me)
                'Menu Principal
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        ' Without include permission the blank record stays locked, but the rest
                        ' of the new-record setup still runs.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)                           'Tabela =1 Habilita
                            'Menu Principal
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the next view-mode pass
                        ' find Vetor_Dados_Anterior.Length <= 1. It then stores a baseline instead
                        ' of logging the first save of a new record as a change from blank.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        'Menu Principal
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
                        ' Formatting fills the numeric boxes with zeros, and the header is then
                        ' copied again from the parent note.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3                              'ALTERAR
                        ' Without alter permission this case changes nothing, so the buttons keep
                        ' their previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)                           'Tabela =1 Habilita
                            'Menu Principal
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete is offered during an edit only when X_EXCLUIR also allows it.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' View mode locks the fields. New and Edit follow the user's permissions,
                        ' while Save, Delete and Cancel are always off.
                        Habilita_Campo(2, Me)                               'Tabela = 2 Desabilita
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

                        ' Example: a record loads and its snapshot becomes the baseline. The user
                        ' edits and saves, Localizar calls this case again, and the new snapshot
                        ' differs from the baseline. Grava_Vetor_Dados_Tela then logs the
                        ' difference against lbl_ID, and the new snapshot becomes the next
                        ' baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Not Vetor_Dados_Anterior.Length <= 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()

    End Sub

    Private Sub Alterar()
        Try

            ' Status 2 or 99 on the parent note blocks editing (the message names them finalized
            ' or invoiced). The string-to-number comparison throws if the status text is not
            ' numeric, and the handler reports it.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_NotaFiscal_Entrada.lbl_Cod.Text & " FINALIZADO OU FATURADO." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
            ' A disabled Edit button means the record is already being edited or the user lacks
            ' permission, so nothing is done.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is discarded by reloading it from the database using its item number.
            ' An unsaved one is cleared back to blank-record mode.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try

            ' The enabled state of the button doubles as the permission and mode check for the
            ' Delete key.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Declaração : " & txt_NrDeclaracao.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' The row is removed by note and item number, not by CD_ID.
                Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO", "(CD_ENTRADA = " & Val(ed_Nota.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Example: items 1, 2 and 3 with row 1 selected. Deleting item 2 sets Linha_Atual
                ' to 0, and Atualiza_Item renumbers items 1 and 3 to 1 and 2 so the sequence stays
                ' without gaps.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
            Else
                ' An unsaved record has nothing in the database, so only the discard is confirmed.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Call Carrega_Grid_Itens()
            ' Novo(2) closes TbSolicitacaoItens, so the next Gravar starts from an empty selection
            ' instead of the deleted row.
            Call Novo(2)

            If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try

            Dim Cmd As String

            If btn_Salvar.Enabled = False Then Exit Sub
            ' The Tab moves focus off the field being edited, so that field's leave and validation
            ' handlers can set its value and error mark before the checks below.
            Call SendKeys.Send("{TAB}")
            Call Formata_Campos()


            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the declaration number is checked here. Verifica_ErrorProvider also catches
            ' marks left earlier, such as an unknown currency code from txt_Moeda_Validating.
            If Trim(txt_NrDeclaracao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbSolicitacaoItens
                ' State 0 is a closed recordset, which happens after Load or Novo(2).
                If .State = 0 Then
                    Cmd = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO WHERE (CD_ENTRADA = 0)"
                    .Open(Cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)         'Opens the recordset.
                    Cmd = String.Empty
                End If

                ' A non-numeric lbl_ID means the record was never saved, so a new row is appended
                ' with creation user and date. The next item number for this note comes from
                ' Busca_MaxItem before CD_ITEM is written.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO", "CD_ENTRADA = " & Val(ed_Nota.Text))
                End If

                .Fields("CD_ENTRADA").Value = ed_Nota.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' Blank text fields are stored as NULL rather than as empty strings.
                If Trim(txt_NrDeclaracao.Text) <> "" Then
                    .Fields("NR_DECLARACAO").Value = txt_NrDeclaracao.Text
                Else
                    .Fields("NR_DECLARACAO").Value = DBNull.Value
                End If

                If Trim(txt_NrFatura.Text) <> "" Then
                    .Fields("NR_FATURA").Value = txt_NrFatura.Text
                Else
                    .Fields("NR_FATURA").Value = DBNull.Value
                End If

                ' CDbl reads the formatted text using the current culture. Under a comma-decimal
                ' culture, "1.234,50" becomes 1234.5, its string form "1234,5" becomes "1234.5",
                ' and that value is what reaches the field. Text that cannot be parsed throws, and
                ' the handler cancels the pending update.
                .Fields("VL_FRETE").Value = Replace(CDbl(txt_VlFrete_NF.Text), ",", ".")
                .Fields("VL_SEGURO").Value = Replace(CDbl(txt_VlSeguro.Text), ",", ".")
                .Fields("VL_MERCADORIAS").Value = Replace(CDbl(txt_VlMercadorias.Text), ",", ".")

                ' A blank or non-numeric currency code is stored as NULL.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                .Fields("VL_COTACAO_MOEDA").Value = Replace(CDbl(txt_VlCotacaoDia.Text), ",", ".")

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)        'Grava data do Sistema no Servidor
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row first takes its identity value into lbl_ID. Both branches then reload the
            ' record by item number through Localizar, which also returns the form to view mode
            ' and writes the change log.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO")
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()
            Call Formata_Campos()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending AddNew or field edits are cancelled only when the recordset is open and on a
            ' row, so a failed save does not carry them into the next Update.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the item number from the shared Codigo_Pesquisado and reads the note number from the
    ''' parent form. It fills the controls, then refreshes the header, the grid and view mode.
    ''' </summary>
    Private Sub Localizar()
        Dim Cmd As String
        Try
            ' Codigo_Pesquisado is cleared after every open below, so a call without a newly set
            ' value stops here. Being numeric, a value of 0 also stops here.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbSolicitacaoItens
                If .State = 1 Then .Close()
                ' The note key is read from the parent form's lbl_Cod, not from ed_Nota.
                Cmd = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO WHERE (CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = Nothing
                Cmd = String.Empty
                ' When no row matches, the form goes to view mode with whatever the fields hold.
                ' Loading_Fim is called here because the normal path leaves that to
                ' Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)          'Menu Principal
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it passes its IsNumeric, IsDBNull or IsDate
                ' test, so a NULL column leaves its control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsDBNull(.Fields("NR_DECLARACAO").Value) = False Then txt_NrDeclaracao.Text = .Fields("NR_DECLARACAO").Value
                If IsDBNull(.Fields("NR_FATURA").Value) = False Then txt_NrFatura.Text = .Fields("NR_FATURA").Value
                If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                If IsNumeric(.Fields("VL_SEGURO").Value) Then txt_VlSeguro.Text = .Fields("VL_SEGURO").Value
                If IsNumeric(.Fields("VL_MERCADORIAS").Value) Then txt_VlMercadorias.Text = .Fields("VL_MERCADORIAS").Value

                If IsDBNull(.Fields("CD_MOEDA").Value) = False Then
                    txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    ' The currency description comes from the view and is read only when a
                    ' currency code is stored.
                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                End If

                If IsNumeric(.Fields("VL_COTACAO_MOEDA").Value) Then txt_VlCotacaoDia.Text = .Fields("VL_COTACAO_MOEDA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            ' Button state is set last, so the snapshot taken in view mode captures the values
            ' just loaded.
            Call Controla_Botoes(4)          'Menu Principal
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 comes from the user or from Load, and offers to save when Edit is
            ' disabled, which marks edit or new mode. Comando 2 comes after a delete.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    ' Answering Yes here calls Gravar, which validates the record and may refuse
                    ' to save it. The form is then reset anyway.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then                         'Cancelar Edição do Registro Já Existente
                With TbSolicitacaoItens
                    If .State = 1 Then .Close()                 'Fecha o Dataset para Ser Reaberto com a Gravação do Master
                End With
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()

            Call Controla_Botoes(1)           'Menu Principal

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' The header is copied from the parent note form. When the parent's emission date
            ' cannot be read as a date, the server date from Busca_DataHora_Servidor(1) is shown
            ' instead.
            ed_Nota.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            lbl_Entidade.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text

            If IsDate(frm_NotaFiscal_Entrada.txt_DtEmissao.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_NotaFiscal_Entrada.txt_DtEmissao.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Blank boxes become 0 first so the CDbl calls below do not fail on empty text.
            If Trim(txt_VlCotacaoDia.Text) = "" Then
                txt_VlCotacaoDia.Text = 0
            End If

            If Trim(txt_VlFrete_NF.Text) = "" Then
                txt_VlFrete_NF.Text = 0
            End If

            If Trim(txt_VlMercadorias.Text) = "" Then
                txt_VlMercadorias.Text = 0
            End If

            If Trim(txt_VlSeguro.Text) = "" Then
                txt_VlSeguro.Text = 0
            End If

            ' The exchange rate keeps four decimals and the money fields keep two. For example,
            ' with comma decimals, "1234,5" in the freight box becomes "1.234,50". Non-numeric
            ' text throws, and the handler reports it.
            txt_VlCotacaoDia.Text = Format(CDbl(txt_VlCotacaoDia.Text), "#,####0.0000")
            txt_VlFrete_NF.Text = Format(CDbl(txt_VlFrete_NF.Text), "#,##0.00")
            txt_VlMercadorias.Text = Format(CDbl(txt_VlMercadorias.Text), "#,##0.00")
            txt_VlSeguro.Text = Format(CDbl(txt_VlSeguro.Text), "#,##0.00")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try

            Dim TbDados As New DataSet
            Dim Bd_Source As New BindingSource
            Dim Ds_Query, Fields As String

            ' Lists every item of the current note in CD_ITEM order. The grid is rebound to a new
            ' DataSet on every call.
            Ds_Query = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO WHERE (CD_ENTRADA = " & Val(ed_Nota.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Ds_Query, TbDados, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO", 0)

            Bd_Source.DataSource = TbDados
            Bd_Source.DataMember = TbDados.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO").TableName
            dgv_Detalhamento.DataSource = Bd_Source

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' A saved row index above 0 moves the selection off the first row. At 0 the grid's
                ' default selection is kept.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            ' This also ends the loading indicator started by Localizar, Gravar and Excluir.
            Call Loading_Fim(False)
            Fields = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the note's items 1..n in CD_ITEM order with one UPDATE per row. Example: items 1,
    ''' 3 and 4 become 1, 2 and 3. Because rows are visited in ascending order, each new number is
    ''' never higher than the old one and has already been freed by earlier rows. The WHERE clauses
    ''' use the old numbers held by the client-side recordset.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb As New ADODB.Recordset
            Dim Cmd As String

            With Tb
                .ActiveConnection = ConexaoBD.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Cmd = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO WHERE (CD_ENTRADA = " & Val(ed_Nota.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Tb, Cmd)
                Cmd = String.Empty
                If .RecordCount > 0 Then
                    Dim I As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ConexaoBD.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO SET CD_ITEM = " & I & " WHERE (CD_ENTRADA = " & Val(ed_Nota.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I = I + 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            Tb = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Only the first column's header is centered.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Fechamentos do Form"

    Private Sub frm_NotaFiscal_Entrada_Informacao_Importacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only if it is open (State 1) before its reference is
            ' dropped, and then the form is released through Libera_Form.
            With TbSolicitacaoItens
                If .State = 1 Then .Close()
            End With
            TbSolicitacaoItens = Nothing
            With TbSolicitacao_Total
                If .State = 1 Then .Close()
            End With
            TbSolicitacao_Total = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos do Form"

    Private Sub frm_NotaFiscal_Entrada_Informacao_Importacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Cd_* are the configured key codes, and each one acts only without Shift. Handled
            ' stays False, so the key continues to other handlers.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the declaration number before the new-record setup runs.
                If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
                Call Novo(0)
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
                If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Informacao_Importacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles every key typed anywhere in the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Informacao_Importacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When another form opens this one with frm_Nome "CHAMOU_CADASTRO" and a positive item
            ' number, only that record is loaded. Header alignment, the grid load through the
            ' default path, and maximizing are all skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            ' For a finalized or invoiced note, item 1 is loaded at once so the form opens showing
            ' data in view mode.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If
            WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Informacao_Importacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Permissions load first because Novo(0) below reaches Controla_Botoes, which reads
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Both recordsets get the connection and a client cursor before any query opens them.
            ' Client cursors give RecordCount a usable value.
            With TbSolicitacaoItens
                .ActiveConnection = ConexaoBD.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = ConexaoBD.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub


    Private Sub frm_NotaFiscal_Entrada_Informacao_Importacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt applies only to users with alter rights, and only while Edit is
            ' disabled, meaning edit or new mode.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) sums to 3, the YesNoCancel value,
                    ' which is why the cases test Yes, No and Cancel. DefaultButton3 makes Cancel
                    ' the default button.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Closing is still blocked while any error mark remains, for example when a save
                ' chosen above failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Barra de Menu"
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its configured key, so the click goes through the form's
            ' KeyDown handler with the same checks as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos dos Controles"

    Private Sub txt_NrDeclaracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.GotFocus
        ' The focus handlers pass the field's hint text to ComFocus and the mode 1 to SemFocus.
        Call ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)
    End Sub

    Private Sub txt_NrDeclaracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.LostFocus
        Call SemFocus(Me, txt_NrDeclaracao, 1)
    End Sub

    Private Sub txt_NrDeclaracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress
        ' Letras filters each typed character, and the value it returns replaces the key.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' These handlers keep their Exportacao names but are bound to txt_NrFatura.
    ''' </summary>
    Private Sub txt_NrRegistro_Exportacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFatura.GotFocus
        Call ComFocus(Me, txt_NrFatura, "Número Registro de Exportação.", 0)
    End Sub
    Private Sub txt_NrRegistro_Exportacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFatura.LostFocus
        Call SemFocus(Me, txt_NrFatura, 1)
    End Sub
    Private Sub txt_NrRegistro_Exportacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrFatura.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The clicked row's item number and index are stored, so Localizar loads that item and
            ' the grid reselects the same row after reloading.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved record, with frm_Nome set to this form's name
        ' first.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NrDeclaracao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDeclaracao.Validating

        Try
            If txt_NrDeclaracao.Text = txt_DescCampo Then Exit Sub

            ' An empty number sets the error mark that blocks both Gravar and closing. Passing an
            ' empty message clears the mark.
            If Trim(txt_NrDeclaracao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFrete_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete.", 0)
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' NumerosD receives the typed key code and the active control's current text, and its
        ' result replaces the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF, 1)
        ' Leaving any numeric box reformats all four, so the texts stay in the fixed-decimal form
        ' that Gravar parses.
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlSeguro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSeguro.GotFocus
        Call ComFocus(Me, txt_VlSeguro, "Valor do Seguro.", 0)
    End Sub

    Private Sub txt_VlSeguro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSeguro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSeguro.LostFocus
        Call SemFocus(Me, txt_VlSeguro, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlMercadorias_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMercadorias.GotFocus
        Call ComFocus(Me, txt_VlMercadorias, "Valor das Mercadorias.", 0)
    End Sub

    Private Sub txt_VlMercadorias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMercadorias.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMercadorias_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMercadorias.LostFocus
        Call SemFocus(Me, txt_VlMercadorias, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlCotacaoDia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacaoDia.GotFocus
        Call ComFocus(Me, txt_VlCotacaoDia, "Valor da Cotação do Dia.", 0)
    End Sub

    Private Sub txt_VlCotacaoDia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacaoDia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacaoDia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacaoDia.LostFocus
        Call SemFocus(Me, txt_VlCotacaoDia, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same currency search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Numeros filters the key code so the currency code box takes its filtered characters
        ' only.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            ' A numeric code is looked up in SEL_FINANCEIRO_MOEDAS. With no match, the field gets
            ' an error mark and e.Cancel keeps focus in the box. Blank or non-numeric text clears
            ' the description and the mark, and Gravar then stores CD_MOEDA as NULL.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Dim Cmd As String

                With Tb
                    .ActiveConnection = ConexaoBD.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Cmd = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Tb, Cmd)
                    Cmd = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Tb = Nothing
            Else
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix on frm_Nome is set before the standard search form opens for
            ' frm_Financeiro_Moedas.
            frm_Nome = Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCotacaoDia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCotacaoDia.KeyDown
        ' Enter in the exchange rate field formats all the values and then asks whether to save
        ' through Gravar.
        If e.KeyCode = Keys.Enter Then
            Call Formata_Campos()

            If MsgBox("Confirma Gravar Informações de Importação?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

#End Region


End Class
