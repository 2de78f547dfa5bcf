' Lets the user maintain the DMED detail rows (tomador, beneficiary, CPF numbers, birth date and
' amount) that belong to the invoice currently open in frm_Notas_Faturamento_NFSe, stored in
' TBL_NOTAS_FATURAMENTO_DMED and keyed by CD_LANCAMENTO plus CD_ITEM. Load reads permissions,
' copies the invoice header into ed_Entrada and the other header fields, starts a new entry and
' fills the grid from SEL_NOTAS_FATURAMENTO_DMED. Toolbar buttons only send their shortcut key, so
' the form's KeyDown handler routes every action to Novo, Gravar, Alterar, Excluir or Cancelar. A
' grid double-click puts the item number in the shared Codigo_Pesquisado and Localizar loads that
' row into TbNFEntradaParcelas, the recordset Gravar later updates. Controla_Botoes switches
' between new (1), edit (3) and view (4) modes using the TbPermissoes flags, and view mode also
' records before/after snapshots of the screen.
Imports ADODB
Imports System.Windows.Forms.DataGridViewCellStyle
Imports System.ComponentModel
Imports System.Windows.Forms
Imports nMivorio.TabOrder
Public Class frm_Notas_Faturamento_DMED
    ''' <summary>
    ''' The one editable recordset for a DMED row: Localizar opens it on the chosen row and Gravar
    ''' writes through it. When it is closed, Gravar opens it on an empty filter so that AddNew has
    ''' an updatable schema. Novo(2) closes it so the next save starts from that empty set.
    ''' </summary>
    Private TbNFEntradaParcelas As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Given the shared connection and a client cursor in Load, then closed and released in
    ''' FormClosed along with the other recordsets.
    ''' </summary>
    Private TbNFEntrada_Total As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields drive
    ''' every button decision in Controla_Botoes and the save prompt in FormClosing, so it must be
    ''' open before either of them runs.
    ''' </summary>
    Private TbPermissoes As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Grid row index saved on double-click. Carrega_Grid reselects this row when it is above zero,
    ''' and Excluir lowers it by one. For example, after deleting from row 3 the selection lands on
    ''' row 2. After deleting from row 0 it becomes -1, and no reselection happens.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim Vl_Parcela_Localizada As String
    ''' <summary>
    ''' Screen snapshots used for change logging. Controla_Botoes(1) shrinks both to a single
    ''' element, and Controla_Botoes(4) logs only when the previous snapshot holds more than one
    ''' element. As a result, the first view after a reset is never logged, and each later view is
    ''' compared with the one before it.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form's name and the logged user. When insert, delete
    ''' and alter are all false, it appends a read-only marker to the caption. Load uses
    ''' Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim Sql As String = ""

            'REALIZANDO LEITURA DO PERMISSIONAMENTO DO USUÁRIO=============================================================================
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The filter on Me.Name keeps permissions per form, so the same user can be read-only
            ' here and editable elsewhere.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty
            ' All three flags must be false for the read-only caption. A single granted right
            ' keeps the normal title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"

            End If
            'FIM DA LEITURA DO PERMISSIONAMENTO DO USUÁRIO=================================================================================
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Copies icons from the main form's shared image list by fixed position. If any index is
    ''' missing from that list, the exception stops the remaining assignments and goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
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
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a new entry, 3 enters edit mode and 4 shows a loaded or saved row
    ''' read-only. Other values only update the status bar. A user with no insert, alter or delete
    ''' right always gets the locked branch, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'CONTROLA INCLUSÃO ACESSO USUÁRIO===============================================================
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Without insert rights the new-entry screen is still cleared and filled with
                    ' the header, but it cannot be saved.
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
                        ' Reducing both snapshots to one element makes the next view-mode pass
                        ' skip Grava_Vetor_Dados_Tela, so a freshly created record is not logged
                        ' as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' An empty item number marks the screen as a new record. Gravar then uses
                        ' AddNew, Cancelar resets instead of reloading, and Excluir refuses to
                        ' delete.
                        ed_NrItem.Text = ""
                        Formata_Campos()
                        ' Re-copies the header so that ed_Entrada holds the current invoice code
                        ' before Gravar writes it into CD_LANCAMENTO.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                        'Limpa ErroProvider
                    Case 3
                        ' If alter rights are missing, nothing changes and the form stays in view
                        ' mode. Delete is offered only here, and only with X_EXCLUIR, because view
                        ' mode disables it.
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
                    ' View mode locks Save, Delete and Cancel, and offers Novo and Editar
                    ' according to permissions. A row therefore has to be put into edit mode
                    ' before it can be deleted.
                    Case 4
                        Habilita_Campo(2, Me)
                        'CONTROLA INCLUSÃO ACESSO USUÁRIO===============================================================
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
                        'Limpa ErroProvider
                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken from the controls right after a load or save, and
                        ' it is logged against lbl_ID. The current array then becomes the baseline
                        ' for the next comparison; because arrays are reference types, the two
                        ' variables now point at the same array.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_DMED", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
    End Sub
    ''' <summary>
    ''' Blocks editing while the invoice form shows status 2 or 99. That status comes from the open
    ''' invoice form's text box, not from the database.
    ''' </summary>
    Private Sub Alterar()
        Try
            If frm_Notas_Faturamento_NFSe.ed_Status.Text = 2 Or frm_Notas_Faturamento_NFSe.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " + frm_Notas_Faturamento_NFSe.ed_Documento.Text + " FINALIZADA." + vbCr + "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Try
            End If
            ' Editar is enabled only in view mode with alter rights, so this guard also covers
            ' keyboard presses that bypass the disabled button.
            If btn_Editar.Enabled = True Then
                Controla_Botoes(3)
                If txt_Tomador.Enabled = True Then
                    txt_Tomador.Focus()
                End If
                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When an existing item is on screen, it is reloaded from the database, which discards unsaved
    ''' edits. Otherwise the screen is reset to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(ed_NrItem.Text) Then
                Codigo_Pesquisado = ed_NrItem.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded DMED row by invoice code and item number, then renumbers the remaining
    ''' items. When there is no invoice code, it only asks whether to abandon the entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' The delete button is enabled only in new mode with insert rights or in edit mode
            ' with delete rights. Checking it here also covers the shortcut key.
            If btn_Excluir.Enabled = False Then
                Exit Try
            End If
            If IsNumeric(ed_NrItem.Text) = False Then
                MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na Tabela!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Try
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(ed_Entrada.Text) Then
                If MsgBox("Confirma Exclusão Detalhamento DMED Nr. : " + ed_NrItem.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Try
                End If
                Loading_Inicia(False)
                ' Both key parts are needed because item numbers restart at 1 for every invoice.
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_DMED", "(CD_LANCAMENTO = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & Val(ed_NrItem.Text) & ")")
                Linha_Atual = Linha_Atual - 1
                ' Renumbering runs right after the delete so the item numbers stay 1..n. For
                ' example, deleting item 2 of 1, 2, 3 leaves 1 and 2.
                Atualiza_Numero_Parcelas()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Try
                End If
            End If
            ' After a delete or an abandoned entry, the grid is refreshed and the form goes to a
            ' fresh new entry with the edit recordset closed.
            Carrega_Grid()
            Novo(2)
            If txt_Tomador.Enabled = True Then
                txt_Tomador.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the required fields, then inserts or updates one row through TbNFEntradaParcelas,
    ''' then reloads that row and the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Sql As String

            If btn_Salvar.Enabled = False Then
                Exit Try
            End If
            ' The queued TAB moves focus out of the current field so its Validating handler runs.
            ' The DoEvents call below gives the key a chance to be processed before the
            ' required-field checks read the controls.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' These checks only add errors. Clearing an error depends on the fields' Validating
            ' handlers, so a field fixed without leaving it can still block the save.
            If Trim(txt_Tomador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tomador, "Tomador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_CPF_Tomador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Tomador, "CPF do Tomador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Formata_Campos has just made this text numeric, so the comparison works on its
            ' value. For example, "0,00" counts as zero and is flagged.
            If txt_VlDMED.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDMED, "Valor da DMED deve ser maior que ZERO.", ErrorIconAlignment.MiddleLeft)
            End If


            ' Any error left on the shared ErrorProvider cancels the save and moves focus to the
            ' first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Try
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbNFEntradaParcelas
                ' State 0 means closed. The CD_LANCAMENTO = 0 filter opens an empty but updatable
                ' set, used only as the target for AddNew. After Localizar the set is already open
                ' on the found row, so the update edits that row.
                If .State = 0 Then
                    'Abrindo RecordSet
                    Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_DMED WHERE (CD_LANCAMENTO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                ' New rows get the next item number for this invoice. CD_USUARIO is written only
                ' on insert, while CD_USUARIOAT and DT_ATUALIZACAO change on every save.
                If Not IsNumeric(ed_NrItem.Text) Then
                    .AddNew()
                    ' The invoice code is taken from the invoice form here and from ed_Entrada
                    ' below. The two match because Carrega_Dados_Cabecalho copies one into the
                    ' other.
                    ed_NrItem.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_DMED", "CD_LANCAMENTO = " + frm_Notas_Faturamento_NFSe.lbl_Cod.Text)
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_LANCAMENTO").Value = ed_Entrada.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = ed_NrItem.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("DS_TOMADOR").Value = txt_Tomador.Text
                .Fields("NR_CPFCNPJ_TOMADOR").Value = txt_CPF_Tomador.Text
                ' Optional beneficiary data is stored as NULL when blank. Localizar skips NULL
                ' values, so those fields stay empty on reload.
                If Not Trim(txt_Beneficiario.Text) = "" Then
                    .Fields("DS_BENEFICIARIO").Value = txt_Beneficiario.Text
                Else
                    .Fields("DS_BENEFICIARIO").Value = DBNull.Value
                End If
                If Not Trim(txt_CPFBeneficiario.Text) = "" Then
                    .Fields("NR_CPFCNPJ_BENEFICIARIO").Value = txt_CPFBeneficiario.Text
                Else
                    .Fields("NR_CPFCNPJ_BENEFICIARIO").Value = DBNull.Value
                End If
                If IsDate(txt_DtAniversario.Text) Then
                    .Fields("DT_NASCIMENTO_BENEFICIARIO").Value = txt_DtAniversario.Text
                Else
                    .Fields("DT_NASCIMENTO_BENEFICIARIO").Value = DBNull.Value
                End If
                ' CDbl parses the text with the current culture, and the number is turned back
                ' into text with a dot as decimal separator. For example, in a comma-decimal
                ' locale "1.234,56" becomes 1234.56, whose text "1234,56" is written as "1234.56".
                .Fields("VL_DMED").Value = Replace(CDbl(txt_VlDMED.Text), ",", ".")
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading the saved item refreshes the ID, dates and logins, and switches to view
            ' mode. That also disables Save, which Novo checks to see whether the save succeeded.
            Codigo_Pesquisado = ed_NrItem.Text
            Localizar()
            Carrega_Grid()

            ' When the global new-item flag is set, the Novo shortcut is queued so a fresh entry
            ' opens right after each save.
            If X_Novo_Registro_Item Then
                System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' A pending edit is cancelled only when the recordset is open and on a record, so a
            ' failed Open does not raise a second error here.
            If TbNFEntradaParcelas.State = 1 AndAlso Not TbNFEntradaParcelas.BOF AndAlso Not TbNFEntradaParcelas.EOF Then TbNFEntradaParcelas.CancelUpdate()
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Consumes Codigo_Pesquisado: 0 means there is nothing to load. Otherwise it opens the row
    ''' with that item number for the current invoice, fills the screen and switches to view mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim Sql As String

            If Codigo_Pesquisado = 0 Then
                Exit Try
            End If
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbNFEntradaParcelas
                ' An ADO recordset must be closed before it can be reopened with a new query.
                If .State = 1 Then
                    .Close()
                End If
                Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_DMED WHERE (CD_ITEM = " & Codigo_Pesquisado & ")" & _
                      " AND(CD_LANCAMENTO = " & Val(ed_Entrada.Text) & ")"
                ' The row is opened updatable so that a later Gravar edits this same record
                ' instead of adding one.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The search code is reset as soon as it is used, so a stale value cannot load a
                ' row again the next time Localizar runs.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                'Abrindo RecordSet
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Try
                End If
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_NrItem.Text = .Fields("CD_ITEM").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                'Carrega dados dos Tomador e Beneficiários
                txt_Tomador.Text = .Fields("DS_TOMADOR").Value
                txt_CPF_Tomador.Text = .Fields("NR_CPFCNPJ_TOMADOR").Value
                ' Beneficiary name, CPF and birth date are optional and loaded only when present.
                ' Tomador, CPF and amount are read directly, because Gravar always writes them.
                If Not IsDBNull(.Fields("DS_BENEFICIARIO").Value) Then
                    txt_Beneficiario.Text = .Fields("DS_BENEFICIARIO").Value
                End If
                If Not IsDBNull(.Fields("NR_CPFCNPJ_BENEFICIARIO").Value) Then
                    txt_CPFBeneficiario.Text = .Fields("NR_CPFCNPJ_BENEFICIARIO").Value
                End If
                If IsDate(.Fields("DT_NASCIMENTO_BENEFICIARIO").Value) Then
                    txt_DtAniversario.Text = .Fields("DT_NASCIMENTO_BENEFICIARIO").Value
                End If
                txt_VlDMED.Text = .Fields("VL_DMED").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'Atualiza Usuário de Cadastro/Alteração
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value


            End With

            Formata_Campos()
            Controla_Botoes(4)
            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request (also used by Load), and 2 follows a delete. Nothing happens
    ''' while the invoice shows status 2 or 99.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If frm_Notas_Faturamento_NFSe.ed_Status.Text = 2 Or frm_Notas_Faturamento_NFSe.ed_Status.Text = 99 Then
                Exit Try
            End If
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Try
                Else
                    ' A disabled Editar means the form is in new or edit mode, so unsaved input
                    ' may exist and the user is asked to save it first.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                            ' A successful save ends in view mode with Save disabled. Save still
                            ' enabled, or errors remaining, means the save failed, and the new
                            ' entry is abandoned so the input is kept.
                            If btn_Salvar.Enabled = True Then Exit Sub
                            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Try
                        End If
                    End If
                End If
            End If
            ' Closing the edit recordset after a delete makes the next save reopen the empty set
            ' and insert, instead of touching a removed row.
            If Comando = 2 Then
                If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            End If
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the invoice number, customer, document, emission date, user and total from the open
    ''' invoice form. ed_Entrada becomes the CD_LANCAMENTO used by every query and save in this
    ''' form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            'ENTRADA
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Entrada.Text = frm_Notas_Faturamento_NFSe.lbl_Cod.Text

            ed_Fornecedor.Text = frm_Notas_Faturamento_NFSe.txt_Cliente.Text
            lab_Fornecedor.Text = frm_Notas_Faturamento_NFSe.lbl_Cliente.Text

            ed_Documento.Text = frm_Notas_Faturamento_NFSe.ed_Documento.Text
            ed_DtEntrada.Text = frm_Notas_Faturamento_NFSe.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Notas_Faturamento_NFSe.lbl_Usuario.Text

            ed_VlLancamento.Text = frm_Notas_Faturamento_NFSe.ed_VlTotalNF.Text

            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid and the navigation bar to one BindingSource over all DMED rows of the
    ''' current invoice, ordered by item, so moving in either one moves both.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim Sql As String
            ' Val turns a blank invoice field into 0, so the query then looks for CD_LANCAMENTO =
            ' 0.
            Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_DMED WHERE (CD_LANCAMENTO = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Dados DMED."
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(Sql, ds, "SEL_NOTAS_FATURAMENTO_DMED", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_NOTAS_FATURAMENTO_DMED").TableName
            Nav_Bar.BindingSource = bs
            dgv_Detalhamento.DataSource = bs
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is the default selection after binding, so it is cleared before the saved
                ' row is highlighted. For example, after double-clicking row 4 and saving, row 4
                ' is selected again.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

                dgv_Detalhamento.Focus()
            End If
            Loading_Fim(False)
            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces non-numeric totals with 0, then applies the "Standard" format: thousands separators
    ''' and two decimals in the current culture. For example, 1234.5 becomes "1.234,50" in a
    ''' comma-decimal locale.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If
            If Not IsNumeric(txt_VlDMED.Text) Then
                txt_VlDMED.Text = 0
            End If

            txt_VlDMED.Text = Microsoft.VisualBasic.Format(txt_VlDMED.Text, "Standard")
            ed_VlTotal.Text = Microsoft.VisualBasic.Format(ed_VlTotal.Text, "Standard")
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Load calls this before the first Carrega_Grid, so columns named CD_ITEM and VL_DMED must
    ''' already exist in the grid. Turning off AutoGenerateColumns keeps later rebinds from adding
    ''' the view's other columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_DMED").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers this invoice's items 1, 2, 3… in their current CD_ITEM order. Ascending order
    ''' means each target number has already been vacated. For example, 1, 3, 4 becomes 1
    ''' (unchanged), 3→2 and then 4→3, with no duplicate at any step.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Try
            Dim Sql As String
            Dim RcParcelas As New ADODB.Recordset
            With RcParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_DMED WHERE (CD_LANCAMENTO = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RcParcelas, Sql)
            Sql = String.Empty
            ' The client-side recordset keeps the original item numbers while the UPDATE
            ' statements change the table, so each WHERE clause matches the row as it was read.
            If RcParcelas.RecordCount > 0 Then
                Dim Codigo As Integer = 1
                RcParcelas.MoveFirst()
                Do While Not RcParcelas.EOF
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_DMED SET CD_ITEM = " & Codigo.ToString & " WHERE (CD_LANCAMENTO = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & Val(RcParcelas.Fields("CD_ITEM").Value) & ")")
                    Codigo = Codigo + 1
                    RcParcelas.MoveNext()
                Loop
            End If
            RcParcelas.Close()
            RcParcelas = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes any open recordsets and drops the references, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_DMED_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            TbNFEntradaParcelas = Nothing
            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The single dispatcher for all actions. The toolbar buttons send these same keys, so mouse
    ''' and keyboard go through one path. Each branch fires only when Shift is not held.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_DMED_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Tomador.Enabled = True Then
                    txt_Tomador.Focus()
                End If
                Exit Try
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Try
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Try
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Try
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Try
            End If
            ' Focus moves to Tomador before the reload or reset, so that field is the active one
            ' afterwards.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Tomador.Enabled = True Then
                    txt_Tomador.Focus()
                End If
                Cancelar()
                Exit Try
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_DMED", "SEL_NOTAS_FATURAMENTO_DMED")
                Exit Try
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Try
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the event.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_DMED_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When opened from a search screen with a pending code, that row is loaded and the header
    ''' refresh is skipped. Otherwise the header is re-copied, and for an invoice with status 2 or
    ''' 99 item 1 is shown instead of a blank entry.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_DMED_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Try
                    End If
            End Select
            Carrega_Dados_Cabecalho()
            ' Localizar filters by ed_Entrada, so the header copy above must come first.
            If frm_Notas_Faturamento_NFSe.ed_Status.Text = 2 Or frm_Notas_Faturamento_NFSe.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If

            Me.WindowState = FormWindowState.Maximized
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo reaches Controla_Botoes, both
    ''' recordsets need the connection and client cursor before any Open, and Alinha_Header runs
    ''' before the grid is first bound.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_DMED_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Scheme As TabOrderManager.TabScheme
        Dim tom As New TabOrderManager(Me)
        Try

            'Carrega Schema que define a Ordem de Seleção dos Componentes do Form.
            Scheme = TabOrderManager.TabScheme.AcrossFirst
            tom.SetTabOrder(Scheme)

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)


            With TbNFEntradaParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbNFEntrada_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Carrega_Dados_Cabecalho()
            Novo(0)
            Alinha_Header()
            Carrega_Grid()

        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Applies only to users with alter rights. A disabled Editar then means the form is in new or
    ''' edit mode, so the user can save, discard or keep the form open.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_DMED_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI window is closing, a discarded form is disposed
                            ' at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Try
                    End Select
                End If
                ' After Yes or No, closing is cancelled while errors remain. A failed save
                ' therefore keeps the form open, while No has already cleared the errors.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If


        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the key assigned to the action, so the click is handled by the form's KeyDown exactly
    ''' like the shortcut. The other toolbar handlers below work the same way.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' KeyDown has no branch for Cd_Ajuda, so this key reaches no action in this form.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Although named for a complementary value, these handlers are attached to txt_VlDMED.
    ''' </summary>
    Private Sub txt_VlComplementar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDMED.GotFocus
        ComFocus(Me, txt_VlDMED, "Valor Complementar.", 0)
    End Sub
    Private Sub txt_VlComplementar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDMED.KeyPress
        ' Each typed character is replaced by whatever NumerosD returns for its code, given the
        ' field's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlComplementar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDMED.LostFocus
        SemFocus(Me, txt_VlDMED, 1)
    End Sub
    Private Sub txt_VlComplementar_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDMED.Validating
        Try
            ' Formatting is skipped when the text equals the global txt_DescCampo, which is the
            ' value the handler treats as "nothing typed".
            If txt_VlDMED.Text = txt_DescCampo Then
                Exit Try
            Else
                Formata_Campos()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the change-history search only when a saved row is loaded (numeric lbl_ID). frm_Nome
    ''' tells that screen which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        'Abre Tela de PesquisaR
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Try
            End If
            ' Both the item number and the row index are kept: the number drives Localizar, and
            ' the index lets Carrega_Grid reselect the row after refreshes.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CPF_Tomador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CPF_Tomador.GotFocus
        ComFocus(Me, txt_CPF_Tomador, "Número do CNPJ/CPF.", 0)
    End Sub
    Private Sub txt_CPF_Tomador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CPF_Tomador.KeyPress
        ' Each typed character is replaced by the value Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CPF_Tomador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CPF_Tomador.LostFocus
        SemFocus(Me, txt_CPF_Tomador, 1)
    End Sub
    Private Sub txt_CPF_Tomador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CPF_Tomador.Validating
        Try
            If txt_CPF_Tomador.Text = txt_DescCampo Then
                Exit Try
            End If
            ' Dots, slashes and dashes are removed first, so a value already formatted, such as
            ' "111.222.333-44", goes back to 11 digits and can be checked again.
            txt_CPF_Tomador.Text = Replace(txt_CPF_Tomador.Text, ".", "")
            txt_CPF_Tomador.Text = Replace(txt_CPF_Tomador.Text, "/", "")
            txt_CPF_Tomador.Text = Replace(txt_CPF_Tomador.Text, "-", "")

            ' Any length other than 11 digits is flagged. At 11 digits, CPF_Valido decides, and a
            ' valid number is shown as "111.222.333-44" with its error cleared.
            If Len(txt_CPF_Tomador.Text) <> 11 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Tomador, "Informe um CPF Válido..", ErrorIconAlignment.MiddleLeft)

            ElseIf Len(txt_CPF_Tomador.Text) = 11 Then
                If CPF_Valido(txt_CPF_Tomador.Text) Then
                    txt_CPF_Tomador.Text = Mid(txt_CPF_Tomador.Text, 1, 3) + "." + Mid(txt_CPF_Tomador.Text, 4, 3) + "." + Mid(txt_CPF_Tomador.Text, 7, 3) + "-" + Mid(txt_CPF_Tomador.Text, 10, 2)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Tomador, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Tomador, "O Número " + txt_CPF_Tomador.Text + " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_CPFBeneficiario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CPFBeneficiario.GotFocus
        ComFocus(Me, txt_CPFBeneficiario, "Número do CNPJ/CPF.", 0)
    End Sub
    Private Sub txt_CPFBeneficiario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CPFBeneficiario.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CPFBeneficiario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CPFBeneficiario.LostFocus
        SemFocus(Me, txt_CPFBeneficiario, 1)
    End Sub
    Private Sub txt_CPFBeneficiario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CPFBeneficiario.Validating
        Try
            ' The beneficiary CPF is optional: a blank field clears any earlier error, and Gravar
            ' stores NULL for it.
            If Trim(txt_CPFBeneficiario.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CPFBeneficiario, "", ErrorIconAlignment.MiddleLeft)
                Exit Try
            End If

            If txt_CPFBeneficiario.Text = txt_DescCampo Then
                Exit Try
            End If

            txt_CPFBeneficiario.Text = Replace(txt_CPFBeneficiario.Text, ".", "")
            txt_CPFBeneficiario.Text = Replace(txt_CPFBeneficiario.Text, "/", "")
            txt_CPFBeneficiario.Text = Replace(txt_CPFBeneficiario.Text, "-", "")

            If Len(txt_CPFBeneficiario.Text) <> 11 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CPFBeneficiario, "Informe um CPF Válido..", ErrorIconAlignment.MiddleLeft)

            ElseIf Len(txt_CPFBeneficiario.Text) = 11 Then
                If CPF_Valido(txt_CPFBeneficiario.Text) Then
                    txt_CPFBeneficiario.Text = Mid(txt_CPFBeneficiario.Text, 1, 3) + "." + Mid(txt_CPFBeneficiario.Text, 4, 3) + "." + Mid(txt_CPFBeneficiario.Text, 7, 3) + "-" + Mid(txt_CPFBeneficiario.Text, 10, 2)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CPFBeneficiario, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CPFBeneficiario, "O Número " + txt_CPFBeneficiario.Text + " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_DtAniversario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAniversario.GotFocus
        Try
            ComFocus(Me, txt_DtAniversario, "Data de Nascimento do Beneficiário.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtAniversario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAniversario.KeyPress
        ' Each typed character is replaced by what Letras returns for it with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_DtAniversario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAniversario.LostFocus
        Try
            SemFocus(Me, txt_DtAniversario, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtAniversario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtAniversario.Validating
        Try
            ' A non-blank date that Format_Data rejects cancels validation, so focus stays here. A
            ' blank date clears the error, and Gravar then stores NULL.
            If Trim(txt_DtAniversario.Text) <> "" Then
                If Format_Data(txt_DtAniversario, txt_DtAniversario.Text) = False Then
                    e.Cancel = True
                    Exit Try
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAniversario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tomador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tomador.LostFocus
        Try
            SemFocus(Me, txt_Tomador, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tomador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tomador.GotFocus
        Try
            ComFocus(Me, txt_Tomador, "Tomador.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tomador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tomador.Validating
        Try
            ' Mirrors Gravar's required check, and is the only place where the Tomador error is
            ' cleared once text is entered.
            If Trim(txt_Tomador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tomador, "Tomador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tomador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Beneficiario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Beneficiario.LostFocus
        Try
            SemFocus(Me, txt_Beneficiario, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Beneficiario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Beneficiario.GotFocus
        Try
            ComFocus(Me, txt_Beneficiario, "Beneficiário.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
