' Maintains the rows of TBL_FINANCEIRO_BOLETOS_OCORRENCIAS: occurrence code, description, bank
' number, situation index and settle flag. It reads and writes them through ADODB recordsets on
' the shared CnBanco connection. Every toolbar button sends its command's hotkey, so the form's
' KeyDown handler is the single dispatcher to Novo, Gravar, Localizar, Relatorio, Alterar, Excluir
' and Cancelar. Controla_Botoes sets which controls and buttons are usable, using the permission
' row that Load fills into TbPermissoes; that row must exist before any other handler reads its
' fields. Gravar writes a row and then calls Localizar to reload it. Localizar ends in
' Controla_Botoes(4), which compares before-and-after screen snapshots to record change history.
Imports System.ComponentModel

Imports ADODB

Public Class frm_Financeiro_Convenios_Ocorrencias

    Public txt_Cd_Item As New TextBox
    '
    Dim Lista_De_Bancos As New FactoryBancos

    ''' <summary>
    ''' Shared recordset for both reading and writing. Localizar opens it on the SEL_ view and
    ''' Gravar opens it on the table, and it stays open between calls. It is closed by Novo(2) and
    ''' by FormClosed, and a closed recordset makes the next Gravar reopen it.
    ''' </summary>
    Dim TbBoleto_Carteira As New Recordset

    ''' <summary>
    ''' Holds one row of permission flags (X_INCLUIR, X_EXCLUIR, X_ALTERAR) for this form and the
    ''' current user, filled in Load. Controla_Botoes, Relatorio, FormClosing and KeyDown read its
    ''' fields directly, so an empty result makes those reads fail into Trata_Erros.
    ''' </summary>
    Dim TbPermissoes As New Recordset

    ''' <summary>
    ''' Replaced on each Controla_Botoes(4) by a fresh snapshot of the screen, and reset to a single
    ''' element when a new record starts.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String 'Vetor que contém os dados que são gravados atualmente no registro

    ''' <summary>
    ''' A length above 1 means a loaded record's earlier snapshot exists. Only then does
    ''' Controla_Botoes(4) write the differences to history, so a just-inserted record produces no
    ''' history entry.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String 'Vetor que contém os dados que foram gravados anteriormente no registro
    '
    Private Function Get_Permissao_User_OLD() As Byte
        ' Opens the permission view filtered by this form's Name and the logged-in user's code. It
        ' then reads the flags from the current row, so an empty result raises on the Fields
        ' access and lands in the Catch.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
                '

                Dim Str_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " _
                                      & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                '
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Str_Sql)
                '
                Str_Sql = String.Empty

                ' With none of the three permissions, the title gets a read-only suffix; the flags
                ' are compared to False individually, so all three must be False.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
                '
            End With
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Function
    Private Sub Carrega_Imagens()
        ' Toolbar images are taken by position from the main form's shared image list, so these
        ' indices must match that list's order. An index past the end throws, and every button
        ' assigned after it keeps no image.
        Try
            '
            bar_Menu.ImageList = frm_Principal.img_Menus
            '
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            '
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    ''' <summary>
    ''' Comando 1 starts a new record, 3 enters edit and 4 is the browse state after a record is
    ''' loaded or cancelled; any other value only updates the status text. A user lacking all three
    ''' permissions gets the read-only layout whatever the command. Habilita_Campo receives 1 where
    ''' saving is allowed and 2 where it is not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the permission checks and control
            ' changes run.
            Application.DoEvents()
            '
            With TbPermissoes
                '                                                                     
                If (.Fields("X_INCLUIR").Value = False) And
                   (.Fields("X_EXCLUIR").Value = False) And
                   (.Fields("X_ALTERAR").Value = False) Then
                    '
                    Habilita_Campo(2, Me)
                    btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False
                    '
                Else
                    '
                    Select Case Comando
                        '
                        Case Is = 1  ' NOVO / SALVAR
                            '
                            If .Fields("X_INCLUIR").Value = True Then
                                '
                                Habilita_Campo(1, Me)
                                ' In new mode Excluir stays enabled because, for a record without
                                ' a code, Excluir asks to abandon the entry instead of deleting.
                                btn_Salvar.Enabled = True
                                btn_Excluir.Enabled = True
                                '
                            Else
                                '
                                Habilita_Campo(2, Me)
                                btn_Salvar.Enabled = False
                                btn_Excluir.Enabled = False
                                '
                            End If
                            '
                            ReDim Vetor_Dados_Atual(0)
                            ' Resetting both snapshots to one element means the next
                            ' Controla_Botoes(4), after the first save, sees a previous length of
                            ' 1 and skips history. A new row has no earlier state to compare
                            ' against.
                            ReDim Vetor_Dados_Anterior(0)
                            '
                            btn_Novo.Enabled = False
                            btn_Editar.Enabled = False
                            btn_Cancelar.Enabled = True
                            ' New records default the settle combo to index 1; Gravar stores the
                            ' selected index itself in X_BAIXAR_TITULO.
                            cmb_Baixar.SelectedIndex = 1
                            '
                            Verifica_Tipo_Boleto()
                            '
                            frm_Principal.ErrorProvider.Clear()
                            '
                        Case Is = 3  ' EDITAR
                            '
                            If .Fields("X_ALTERAR").Value = True Then
                                '
                                Habilita_Campo(1, Me)
                                ' Reached only with X_ALTERAR; without it, mode 3 leaves every
                                ' control and button as it was.
                                btn_Salvar.Enabled = True
                                btn_Editar.Enabled = False
                                '
                                If .Fields("X_EXCLUIR").Value = True Then
                                    btn_Excluir.Enabled = True
                                Else
                                    btn_Excluir.Enabled = False
                                End If
                                '
                                btn_Cancelar.Enabled = True
                                ' Entering edit refills ed_NrBanco from the bank combo, replacing
                                ' the number Localizar loaded whenever the combo index has a case
                                ' in Verifica_Tipo_Boleto.
                                Verifica_Tipo_Boleto()
                                '
                            End If
                            '
                        Case Is = 4  ' LOCALIZAR / CANCELAR
                            '
                            Habilita_Campo(2, Me)
                            '
                            If .Fields("X_INCLUIR").Value = True Then
                                ' Browse state: Novo and Editar follow the user's permissions,
                                ' while Save, Delete and Cancel are switched off until a mode is
                                ' chosen again.
                                btn_Novo.Enabled = True
                            Else
                                btn_Novo.Enabled = False
                            End If
                            '
                            btn_Salvar.Enabled = False
                            '
                            If .Fields("X_ALTERAR").Value = True Then
                                btn_Editar.Enabled = True
                            Else
                                btn_Editar.Enabled = False
                            End If
                            '
                            btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = False
                            ' The snapshot is taken after the record's values are on screen,
                            ' because Localizar calls this mode last.
                            frm_Principal.ErrorProvider.Clear()
                            '
                            Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                            ' Example: load row 7 and the baseline is stored. Edit the description
                            ' and save, and Gravar's Localizar brings this code back here, where
                            ' the new snapshot differs from the baseline and both go to
                            ' Grava_Vetor_Dados_Tela keyed by lbl_Cod.
                            If Vetor_Dados_Anterior.Length > 1 Then
                                Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                            End If

                            ' The current snapshot becomes the baseline that the next save of this
                            ' record is compared against.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual
                            '
                    End Select
                    '
                End If
                '
            End With
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub Relatorio()
        ' A record without a numeric code is saved first, and printing is abandoned if it still
        ' has none because validation failed or saving is disabled. The report formula then
        ' filters the view by this record's CD_ID.
        Try
            '
            If Not IsNumeric(lbl_Cod.Text) Then
                '
                Gravar(0)
                '
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ElseIf (TbPermissoes.Fields("X_ALTERAR").Value = True) AndAlso (btn_Editar.Enabled = False) Then

                ' With X_ALTERAR, btn_Editar is disabled only in new or edit mode (modes 1 and 3),
                ' so this asks to save pending changes before printing.
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                '
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' Centra_Pesquisa_Sem_Maximizar opens the print settings form before
            ' Ds_Formula_Relatorio is set, and Centra_Relatorio then uses that shared formula.
            Application.DoEvents()
            '
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_BOLETOS_OCORRENCIAS.CD_ID} = " & lbl_Cod.Text
            '
            Centra_Relatorio("rel_Convenio_Ocorrencia.lay", "RELAÇÃO DE OCORRENCIAS CADASTRADAS.", "Relatório de Ocorrências Cadastradas", Nothing, "", 0)
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub Alterar()
        ' btn_Editar is enabled only by Controla_Botoes(4) for users with X_ALTERAR, so this guard
        ' also enforces the permission for the hotkey path.
        Try
            '
            If btn_Editar.Enabled = False Then Exit Sub
            '
            Controla_Botoes(3) '   Editar dados
            '
            If txt_Ocorrencia.Enabled Then txt_Ocorrencia.Focus()
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub Cancelar()
        ' A saved record is reloaded from the database, discarding unsaved edits and returning to
        ' browse mode. An unsaved new record is cleared and new mode restarts.
        Try
            '
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads the record key from the shared Codigo_Pesquisado, not from the
                ' label.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1) '   Novo registro
            End If
            '
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub
    Private Sub Excluir()
        ' btn_Excluir is enabled in new mode and in edit mode with X_EXCLUIR, so the keyboard path
        ' is bound by the same rule.
        Try
            '
            If btn_Excluir.Enabled = False Then Exit Sub
            '
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            '
            If IsNumeric(lbl_Cod.Text) Then
                '
                If MsgBox("Confirma Exclusão da Ocorrência : " & txt_Ocorrencia.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                '
                Loading_Inicia(False)
                '
                Deleta_Dados("TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "(CD_ID = " & lbl_Cod.Text & ")")
                '
            Else
                ' Without a numeric code there is no row to delete, so the same command asks
                ' whether to abandon the new entry; both questions default to No.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            '
            Novo(2)
            '
            If txt_Ocorrencia.Enabled Then txt_Ocorrencia.Focus()
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    ''' <summary>
    ''' The flow is to validate the required fields, reject a code and bank pair already used by
    ''' another row, then insert or update through TbBoleto_Carteira, and finally reload through
    ''' Localizar. For an insert, lbl_Cod receives the identity from Busca_Identity after Update, so
    ''' the reload finds the new row by CD_ID.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            '
            Dim Str_Sql As String, Str_Codigo As String
            '
            If btn_Salvar.Enabled = False Then Exit Sub
            '
            SendKeys.Send("{TAB}")
            '
            Dim CodOcorrencia As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ID", "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "CD_OCORRENCIA = '" & Replace(txt_Codigo.Text, "'", "''") & "' AND NR_BANCO = " & If(IsNumeric(ed_NrBanco.Text), ed_NrBanco.Text, "NULL"), "", "")
            '
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status text appear before the validation steps run.
            Application.DoEvents()
            '
            '  VALIDA CAMPOS OBRIGATÓRIOS 
            If Trim(txt_Codigo.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Código da Ocorrência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Ocorrencia.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Ocorrencia, "Descrição da Ocorrência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(ed_NrBanco.Text) Then Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "Número do Banco no Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Provider_Erro marks each empty required field. When Verifica_ErrorProvider
                ' reports a marked control, nothing is written and focus moves to the flagged
                ' field.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '
            If Not IsNumeric(lbl_Cod.Text) Then
                ' For an insert, any row with the same occurrence code and bank number blocks the
                ' save; quotes in the code are doubled so they stay inside the SQL literal. The
                ' bank number is numeric here because validation above already passed.
                Str_Codigo = ""
                Str_Codigo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_OCORRENCIA", "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "CD_OCORRENCIA = '" & Replace(txt_Codigo.Text, "'", "''") & "' AND NR_BANCO = " & ed_NrBanco.Text, "", "")
                '
                If Not IsDBNull(Str_Codigo) Then
                    If Trim(Str_Codigo) <> "" Then
                        '
                        MsgBox("Já Existe Ocorrência Cadastrada com o Código: " & Str_Codigo & "!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                        '
                    End If
                End If
            ElseIf IsNumeric(CodOcorrencia) Then

                ' CodOcorrencia holds the CD_ID of a row already using this code and bank; a
                ' non-numeric bank number made that lookup compare with NULL, which matches no
                ' row. Example: editing row 5 to a code row 9 already has for the same bank gives
                ' CodOcorrencia 9, and because 9 <> 5 the save is refused with row 9's code in the
                ' message.
                Dim Str_CodigoMsg As String
                Str_CodigoMsg = ""
                Str_CodigoMsg = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_OCORRENCIA", "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "CD_ID = " & CodOcorrencia, "", "")

                If CodOcorrencia <> lbl_Cod.Text Then
                    MsgBox("Já Existe Ocorrência Cadastrada com o Código: " & Str_CodigoMsg & "!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                '
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' Loading_Inicia starts the loading indicator before the recordset is opened and
            ' written.
            Application.DoEvents()
            '
            Loading_Inicia(False)
            '
            With TbBoleto_Carteira
                '
                If .State = 0 Then
                    ' A closed recordset is opened on the table with a CD_ID = 0 filter so that
                    ' AddNew has the table's columns and an updatable optimistic cursor.
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                    '
                    Str_Sql = "Select * FROM DBO.TBL_FINANCEIRO_BOLETOS_OCORRENCIAS WHERE (CD_ID = 0)"
                    .Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    '
                    Str_Sql = String.Empty
                    '
                End If
                '
                If Not IsNumeric(lbl_Cod.Text) Then
                    '
                    .AddNew()
                    ' Creator and creation date are set only on insert, so later edits keep the
                    ' original values.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                    '
                Else
                    '
                    .Close()
                    '
                    .ActiveConnection = CnBanco
                    ' Localizar leaves the recordset open on the SEL_ view, so for an update it is
                    ' closed and reopened on the table itself. The query selects just the columns
                    ' this method writes.
                    .CursorLocation = CursorLocationEnum.adUseServer
                    '
                    Str_Sql = "SELECT CD_ID, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, CD_OCORRENCIA, DS_OCORRENCIA, NR_BANCO, NR_ATRIBUIR_SITUACAO, X_BAIXAR_TITULO " _
                            & "FROM DBO.TBL_FINANCEIRO_BOLETOS_OCORRENCIAS " _
                            & String.Format("WHERE CD_ID = {0}", lbl_Cod.Text)
                    '
                    .Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Str_Sql = String.Empty
                    '
                End If

                ' These assignments run for both insert and update; CD_USUARIOAT and
                ' DT_ATUALIZACAO record the last user to save and when.
                .Fields("CD_OCORRENCIA").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_OCORRENCIA").Value = txt_Ocorrencia.Text
                .Fields("NR_BANCO").Value = ed_NrBanco.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                '
                .Fields("NR_ATRIBUIR_SITUACAO").Value = cmb_Situacao.SelectedIndex
                ' Combo positions are stored as numbers and Localizar restores them with
                ' Convert.ToInt32, so the item order of both combos must not change.
                .Fields("X_BAIXAR_TITULO").Value = cmb_Baixar.SelectedIndex

                ' If Update or any earlier step throws, the Catch cancels the pending change when
                ' the recordset is open (State 1) and on a row, then reports the error.
                .Update()
                '
            End With
            '
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            '
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_BOLETOS_OCORRENCIAS")
            '
            Codigo_Pesquisado = lbl_Cod.Text
            '
            Localizar()
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            If TbBoleto_Carteira.State = 1 AndAlso Not TbBoleto_Carteira.BOF AndAlso Not TbBoleto_Carteira.EOF Then TbBoleto_Carteira.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub Localizar()
        ' Codigo_Pesquisado below zero means there is nothing to look up. Otherwise the record is
        ' read from the SEL_ view, which also supplies the login names shown in the user labels.
        Try
            '
            If Codigo_Pesquisado < 0 Then Exit Sub
            '
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            '
            Loading_Inicia(False)
            '
            With TbBoleto_Carteira
                '
                Dim Str_Sql As String = ""
                '
                If .State = 1 Then .Close()
                '
                Str_Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_BOLETOS_OCORRENCIAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                ' Codigo_Pesquisado is set back to 0 right after the query, so a later call
                ' without a new key does not reload this record.
                .Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                '
                Codigo_Pesquisado = 0
                Str_Sql = String.Empty
                '
                If .RecordCount <= 0 Then

                    ' When RecordCount is zero or below, the loader is closed and every field
                    ' keeps its previous contents, and Controla_Botoes(4) is not reached.
                    Loading_Fim(False)
                    Exit Sub
                    '
                End If
                '
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                ' CD_OCORRENCIA is assigned with no null test, unlike the neighbouring fields,
                ' which keep their old text when the column is null.
                txt_Codigo.Text = .Fields("CD_OCORRENCIA").Value
                If IsNumeric(.Fields("NR_BANCO").Value) Then ed_NrBanco.Text = .Fields("NR_BANCO").Value
                If Not IsDBNull(.Fields("DS_OCORRENCIA").Value) Then txt_Ocorrencia.Text = .Fields("DS_OCORRENCIA").Value
                ' A null in either combo column makes Convert.ToInt32 throw, so the later labels
                ' stay unfilled and browse mode is not set.
                cmb_Situacao.SelectedIndex = Convert.ToInt32(.Fields("NR_ATRIBUIR_SITUACAO").Value)
                cmb_Baixar.SelectedIndex = Convert.ToInt32(.Fields("X_BAIXAR_TITULO").Value)
                '
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()


                ' The login names fill lbl_Usuario and lbl_UsuarioAt; a null leaves the label's
                ' earlier text.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                '
            End With
            '
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            '
            Controla_Botoes(4)
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub Novo(ByVal Comando As Byte)
        ' Comando 0 comes from the Novo hotkey and from Load, and Comando 2 from Excluir. The mode
        ' is switched with Type_Cast(Me) followed by Controla_Botoes(1).
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            '
            If Comando = 0 Then '  SE FOR COMANDO DIGITADO OU CLICADO NO MENU NOVO
                '
                If btn_Novo.Enabled = False Then Exit Sub

                ' With btn_Editar disabled in new and edit modes, this asks to save even when the
                ' current new record was never touched.
                If (btn_Editar.Enabled = False) Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                '
            End If
            '
            If Comando = 2 Then If TbBoleto_Carteira.State = 1 Then TbBoleto_Carteira.Close() '   SE CANCELAR A PRIMEIRA INCLUSÃO
            '
            Type_Cast(Me)
            '
            Controla_Botoes(1)   '   Novo registro
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    '
    Private Sub Verifica_Tipo_Boleto()
        ' Turns the bank combo's position into a three-digit bank number kept as text, so leading
        ' zeros survive in ed_NrBanco. The case numbers are positions in the FactoryBancos list
        ' bound at Load, so reordering that list changes which number each entry yields. Index 19,
        ' any index above 28 and -1 (nothing selected) match no case and leave ed_NrBanco
        ' untouched. Several positions yield the same number, for example 2 and 11.
        Try
            '
            Select Case cmb_Boleto.SelectedIndex

                Case Is = 0 '  BANCO DO BRASIL

                    ed_NrBanco.Text = "001"
                    '
                Case Is = 1 '  BRADESCO

                    ed_NrBanco.Text = "237"
                    '
                Case Is = 2 '  CAIXA

                    ed_NrBanco.Text = "104"
                    '
                Case Is = 3 '  HSBC

                    ed_NrBanco.Text = "399"
                    '
                Case Is = 4 '  BANCO ITAÚ

                    ed_NrBanco.Text = "341"
                    '
                Case Is = 5 '  SANTANDER

                    ed_NrBanco.Text = "033"
                    '
                Case Is = 6 '  SICREDI

                    ed_NrBanco.Text = "748"
                    '
                Case Is = 7 '  UNIBANCO

                    ed_NrBanco.Text = "409"
                    '
                Case Is = 8 '  BANRISUL

                    ed_NrBanco.Text = "041"
                    '
                Case Is = 9 '  SICOOB

                    ed_NrBanco.Text = "756"
                    '
                Case Is = 10 '  REAL

                    ed_NrBanco.Text = "356"
                    '
                Case Is = 11 '  CAIXA - SIGCB

                    ed_NrBanco.Text = "104"
                    '
                Case Is = 12 '  MERCANTIL

                    ed_NrBanco.Text = "389"
                    '
                Case Is = 13 '  SAFRA

                    ed_NrBanco.Text = "422"
                    '
                Case Is = 14 '  CITIBANK

                    ed_NrBanco.Text = "745"
                    '
                Case Is = 15 '  PARANÁ BANCO

                    ed_NrBanco.Text = "254"
                    '
                Case Is = 16 '  DAYCOVAL

                    ed_NrBanco.Text = "707"
                    '
                Case Is = 17 '  VIACRED

                    ed_NrBanco.Text = "085"
                    '
                Case Is = 18 '  SOFISA

                    ed_NrBanco.Text = "637"
                    '
                Case Is = 20 '  VIACRED

                    ed_NrBanco.Text = "085"
                    '
                Case Is = 21 '  Next

                    ed_NrBanco.Text = "237"
                    '
                Case Is = 22 '  BTG Pactual

                    ed_NrBanco.Text = "004"
                    '
                Case Is = 23 '  SICOOB Pro

                    ed_NrBanco.Text = "756"
                    '
                Case Is = 24 '  Brb

                    ed_NrBanco.Text = "070"
                    '
                Case Is = 25 '  Credisan

                    ed_NrBanco.Text = "091"
                    '
                Case Is = 26 '  Unicred

                    ed_NrBanco.Text = "136"
                    '
                Case Is = 27 '  CECRED

                    ed_NrBanco.Text = "084"
                    '
                Case Is = 28 '  NORDESTE

                    ed_NrBanco.Text = "376"
                    '
            End Select
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    '
    Private Sub frm_Financeiro_Convenios_Ocorrencias_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closes both recordsets if open (State 1) and drops the references before Libera_Form(Me)
        ' runs.
        Try
            '
            If TbBoleto_Carteira.State = 1 Then TbBoleto_Carteira.Close()
            TbBoleto_Carteira = Nothing
            '
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '
            Libera_Form(Me)
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub frm_Financeiro_Convenios_Ocorrencias_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only users with X_ALTERAR are asked about unsaved work, and btn_Editar disabled marks
        ' new or edit mode. After the prompt, e.Cancel follows the error provider. If Yes runs
        ' Gravar and validation fails, the marked fields keep the form open; after No the marks
        ' are cleared and the form can close.
        Try
            '
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                '
                If btn_Editar.Enabled = False Then
                    '
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        '
                        Case MsgBoxResult.Cancel
                            '
                            e.Cancel = True
                            ' Cancel keeps the form open and skips the final error-provider check.
                            Exit Sub
                            '
                        Case MsgBoxResult.Yes
                            '
                            Gravar(0)
                            '
                        Case MsgBoxResult.No
                            '
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            '
                    End Select
                    '
                End If
                '
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                '
            End If
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
    End Sub
    Private Sub frm_Financeiro_Convenios_Ocorrencias_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each command runs only for its configured key without Shift. e.Handled stays False so
        ' the key continues its normal routing.
        Try
            '
            If e.KeyCode = Cd_Novo And e.Shift = False Then         '   NOVO 
                '
                e.Handled = False
                '
                Novo(0)
                '
                If txt_Ocorrencia.Enabled Then txt_Ocorrencia.Focus()
                '
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then   '   SALVAR
                '
                e.Handled = False
                '
                Gravar(0)
                '
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then        '  PROCURAR
                '
                e.Handled = False
                '                
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) AndAlso (btn_Editar.Enabled = False) Then
                    ' With a record in new or edit mode, Verifica_Localizar decides whether to
                    ' offer a save before searching; this question defaults to No, and declining
                    ' clears the error marks.
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "C_ID", 0) = True Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                '
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    ' Any error mark still present, for example from a failed save, stops the
                    ' search so the user can fix the field.
                    Exit Sub
                End If
                '
                frm_Nome = Me.Name
                '
                Me.Tag = ""
                ' frm_Nome and an empty Tag are set before the search form opens, and
                ' Centra_Pesquisa receives this form's name as its caller.
                Centra_Pesquisa(frm_PesqFinanceiro_Convenios_Ocorrencias, "frm_Financeiro_Convenios_Ocorrencias", False, False)
                ' Verifica_Tipo_Boleto refills the bank number from the combo first. Localizar
                ' then overwrites it with the stored NR_BANCO when that value is numeric, using
                ' the Codigo_Pesquisado the search left.
                Verifica_Tipo_Boleto()
                Localizar()
                '
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then         '  IMPRIMIR
                '
                e.Handled = False
                '
                Relatorio()
                '
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then           '  EDITAR
                '
                e.Handled = False
                '
                Alterar()
                '
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then          '  EXCLUIR
                '
                e.Handled = False
                '
                Excluir()
                '
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then         '  CANCELAR
                '
                e.Handled = False
                '
                If txt_Ocorrencia.Enabled Then txt_Ocorrencia.Focus()
                ' Focus is moved before Cancelar so the reloaded or cleared form starts on the
                ' description field when it is enabled.
                Cancelar()
                '
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then          '  INFORMAÇÃO / TABELA
                '
                e.Handled = False
                ' Informacao_Tabelas receives both the table and its SEL_ view names.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_BOLETOS_OCORRENCIAS", "SEL_FINANCEIRO_BOLETOS_OCORRENCIAS")
                '
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then             '  SAIR
                '
                e.Handled = False
                ' Closing goes through FormClosing, which may ask to save or keep the form open.
                Me.Close()
                '
            End If
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub frm_Financeiro_Convenios_Ocorrencias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            '
            Enter_Tab(Me, e)
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub frm_Financeiro_Convenios_Ocorrencias_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes, which
        ' reads TbPermissoes.
        Try
            '
            Get_Permissao_Usuario(TbPermissoes, Me)
            ' Dicas_BarraMenu is given this form and its menu bar.
            Dicas_BarraMenu(Me, bar_Menu)
            '
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            '
            ' COMPLETA FORMULARIO
            Cria_TxtFoco(Me)
            '
            TbBoleto_Carteira.ActiveConnection = CnBanco
            ' The write recordset gets its connection and server-side cursor here; Gravar and
            ' Localizar open it later.
            TbBoleto_Carteira.CursorLocation = CursorLocationEnum.adUseServer
            '
            cmb_Boleto.DataSource = Lista_De_Bancos.ListaDeBancos
            cmb_Boleto.DisplayMember = "NomeBanco"
            cmb_Boleto.ValueMember = "IdBanco"
            '
            Novo(0)
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its command's hotkey through SendKeys, so clicks and
            ' keystrokes take the same KeyDown path and the same guards.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search hotkey is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    Private Sub frm_Financeiro_Convenios_Ocorrencias_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When the form was opened with frm_Nome "CHAMOU_CADASTRO" and a positive
            ' Codigo_Pesquisado, that record is loaded as soon as the form appears.
            Select Case frm_Nome
                Case Is = "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub
    '
    Private Sub txt_Ocorrencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Ocorrencia.GotFocus
        ' ComFocus receives the field and its hint text when the description box gains focus.
        ComFocus(Me, txt_Ocorrencia, "Nome da Carteira.", 0)
    End Sub
    Private Sub txt_Ocorrencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Ocorrencia.LostFocus
        ' SemFocus runs for the same field when it loses focus.
        SemFocus(Me, txt_Ocorrencia, 1)
    End Sub
    Private Sub txt_Ocorrencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ocorrencia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Ocorrencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ocorrencia.Validating
        Try
            ' A value equal to txt_DescCampo is skipped, leaving any existing error mark
            ' untouched. For a filled field Provider_Erro gets an empty message.
            If txt_Ocorrencia.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Ocorrencia.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ocorrencia, "A Descrição da Ocorrência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ocorrencia, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_NrBanco_GotFocus(sender As Object, e As EventArgs) Handles ed_NrBanco.GotFocus
        ComFocus(Me, ed_NrBanco, "Número do Banco no Bacen (Ex.: 001).", 0)
    End Sub
    Private Sub txt_NrBanco_LostFocus(sender As Object, e As EventArgs) Handles ed_NrBanco.LostFocus
        SemFocus(Me, ed_NrBanco, 1)
    End Sub
    Private Sub txt_NrBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_NrBanco.KeyPress
        ' The typed character's code goes through Numeros, and the returned code replaces the
        ' keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrBanco_Validating(sender As Object, e As CancelEventArgs) Handles ed_NrBanco.Validating
        Try
            '
            If ed_NrBanco.Text = txt_DescCampo Then Exit Sub
            '
            If Trim(ed_NrBanco.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "O Número do Banco é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "", ErrorIconAlignment.MiddleLeft)
            End If
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            '
        End Try
    End Sub
    '

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código da Carteira.", 0)
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            '
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            '
            If Trim(txt_Codigo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "O Código da Ocorrência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "", ErrorIconAlignment.MiddleLeft)
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            '
        End Try
    End Sub

    Private Sub cmb_Boleto_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Boleto.SelectedIndexChanged
        ' Each bank selection rewrites ed_NrBanco at once, including while a saved record is on
        ' screen.
        Verifica_Tipo_Boleto()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history search opens only for a record with a numeric code, and frm_Nome tells it
        ' which form it came from.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
