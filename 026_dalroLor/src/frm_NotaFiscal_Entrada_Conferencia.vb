' Lets a user create, edit, delete, finalize, cancel and print the header of a purchase conference
' linked to an inbound invoice, stored in TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA through ADODB
' recordsets. Toolbar clicks send the configured shortcut keys, and the form's KeyDown handler
' turns them into calls to Novo, Gravar, Alterar, Excluir, Cancelar or the search. Loads go
' through Localizar, which reads the shared Codigo_Pesquisado, fills the controls from the SEL
' view and ends in Controla_Botoes(4), the view mode that also logs screen changes. On success,
' Gravar, Finaliza_Conferencia and Cancela_Conferencia reload through Localizar, while Excluir
' resets through Novo. The permission row in TbPermissoes must be loaded before any of this runs,
' and the enabled state of btn_Editar and btn_Salvar doubles as the form's record of whether an
' edit is pending.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.ConexaoBd
Imports  dalroLor.Funcoes


Public Class frm_NotaFiscal_Entrada_Conferencia

    ''' <summary>
    ''' Holds the conference header currently on screen. Localizar opens it on the
    ''' SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA view for one code, and Gravar either writes
    ''' through that open row or reopens it on the table for an insert. Finaliza_Conferencia reads
    ''' CD_ENTRADA from its current row, so it must stay positioned on the loaded record between
    ''' those calls.
    ''' </summary>
    Dim TbConferencia As ADODB.Recordset = New ADODB.Recordset
    Dim TbConferencia_Total As ADODB.Recordset = New ADODB.Recordset


    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario before
    ''' anything reads it. The X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive Controla_Botoes, the
    ''' save prompts, the search key and FormClosing, so each of those paths expects the recordset
    ''' to be open on a row.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    Dim X_Alterou_Valores As Boolean

    ''' <summary>
    ''' Sets which conference report layouts the user may print, read from the user configuration in
    ''' Load. A value of 0 enables model 1 only, 1 enables model 2 only, 2 enables both, and any
    ''' other value enables neither. It stays 0 when the configuration has no row.
    ''' </summary>
    Dim Nr_Permissao_Acesso_Impressao_Relatorio_Conferencia As Integer = 0

    ''' <summary>
    ''' Snapshots of the screen values, used to log changes. Controla_Botoes(1) shrinks both to one
    ''' element. Controla_Botoes(4) captures the current screen and writes a change log only when
    ''' the previous snapshot has more than one element. So the first load after a new record just
    ''' seeds Vetor_Dados_Anterior, and logging starts with the next reload of the same record.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' Loads this form's permission row for the logged-in user into TbPermissoes, filtered by form
    ''' name and user code. It appends a read-only mark to the title when insert, delete and alter
    ''' are all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            ' Setting the status text and then running DoEvents lets the main window repaint the
            ' message before the blocking database call. The same pattern comes before the other
            ' long steps of this form.
            With frm_Principal.st_Status
                .Text = "Aguarde... Verificando Permissões de Acesso."
                System.Windows.Forms.Application.DoEvents()
            End With

            Dim Sql As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' Opens TbPermissoes with the query through the shared helper, which also receives
            ' this method's name and the form name.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty
            'Verifica se Pega Permissao para Liberar Acesso a Entidades
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Only the caption changes here. Locking the controls for a read-only user is left
                ' to Controla_Botoes, which checks the same three flags.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Toolbar icons come from fixed positions in the main form's shared image list, so reordering
    ''' that list changes the icons shown here. A position beyond the list's size raises an error,
    ''' which Trata_Erros reports.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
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

            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between modes: 1 prepares a new record, 3 unlocks the loaded record for
    ''' editing, and 4 locks it for viewing after a load or save. Any other value only updates the
    ''' status bar. Elsewhere, a disabled btn_Editar combined with X_ALTERAR true is read as an edit
    ''' in progress, so the enabled states set here also decide whether the save prompts appear.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            With frm_Principal
                .st_Status.Text = "Aguarde... Configurando Menu."
                System.Windows.Forms.Application.DoEvents()
            End With

            'Verifica Se Pode Gravação Pode Incluir Dados
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New-record mode: fields unlock only with insert rights, and Novo and Editar
                    ' stay disabled until the record is saved and reloaded.
                    Case 1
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

                        ' Resetting both snapshots to one element makes the next
                        ' Controla_Botoes(4) skip the change log, because a record just inserted
                        ' has no earlier state to compare with.
                        ReDim Me.Vetor_Dados_Atual(0)
                        ReDim Me.Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' A new conference starts at status 1. The Validating handler is called
                        ' directly so that lbl_Status gets its description from TBL_STATUS. The
                        ' CancelEventArgs is only a placeholder, since nothing reads its Cancel
                        ' afterwards.
                        Dim e As New System.ComponentModel.CancelEventArgs

                        With frm_Principal
                            .st_Status.Text = "Validando Status."
                            ed_Status.Text = "1"
                            Call ed_Status_Validating(Me, e)
                        End With
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode applies only with alter rights; without them nothing changes and
                    ' the form stays in view mode. Delete is enabled separately, by X_EXCLUIR.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' View mode: fields are locked, and Novo and Editar follow the user's rights.
                    ' Salvar, Excluir and Cancelar stay disabled until the user starts a new
                    ' record or an edit.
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
                        frm_Principal.ErrorProvider.Clear()
                        Call Formata_Campos()

                        ' Captures the screen as just loaded. Example: for a record loaded once,
                        ' Anterior has length 1, so nothing is logged and Anterior becomes this
                        ' snapshot. After the user edits and saves, the reload compares the new
                        ' snapshot with it, and Grava_Vetor_Dados_Tela records the difference
                        ' against lbl_Cod.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Me.Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", lbl_Cod.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        End If

                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual

                        ' Item maintenance is disabled for any status other than 1. Localizar
                        ' enables it for status 1 just before calling this mode, so the button
                        ' follows the loaded status.
                        If CDbl(ed_Status.Text) <> 1 Then

                            Btn_Manutencao_Itens.Enabled = False
                        End If
                End Select
            End If
            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one of the two conference layouts. An unsaved new record is saved first, and printing
    ''' stops if Gravar left no code; a record in edit mode gets a save prompt. Status 4, the value
    ''' Cancela_Conferencia writes, blocks printing. The report is filtered to this conference
    ''' through the shared Ds_Formula_Relatorio expression, and Comando 0 or 1 picks the layout
    ''' file.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)

        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                ' Gravar fills lbl_Cod only after a successful insert. A code that is still not
                ' numeric means validation failed or saving was not allowed.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            If ed_Status.Text = "4" Then
                MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE IMPRESSÃO DE RELATÓRIO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            With frm_Principal
                .st_Status.Text = "Aguarde... Configurando Relatório."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' The print settings form is shown before the filter and layout are chosen. A Comando
            ' other than 0 or 1 shows it without picking any report.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Select Case Comando
                Case 0

                    ' Example: with code 57 the filter becomes
                    ' {SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA.CD_CONFERENCIA} = 57, using the
                    ' same view name that Localizar reads.
                    Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA.CD_CONFERENCIA} = " & lbl_Cod.Text

                    Call Centra_Relatorio("rel_NotaFiscal_Entrada_Conferencia.lay", "DADOS DA CONFERÊNCIA DE COMPRA.", "Relatório de Conferência de Compra Modelo 1")

                Case 1

                    Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA.CD_CONFERENCIA} = " & lbl_Cod.Text

                    Call Centra_Relatorio("rel_NotaFiscal_Entrada_Conferencia_Mod2.lay", "DADOS DA CONFERÊNCIA DE COMPRA.", "Relatório de Conferência de Compra Modelo 2")

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode for the loaded record unless it is finalized (status 2) or btn_Editar is
    ''' disabled. A disabled btn_Editar covers both missing alter rights and a record already being
    ''' edited.
    ''' </summary>
    Private Sub Alterar()

        Try

            If CDbl(ed_Status.Text) = 2 Then
                MsgBox("Atenção... Conferência Nr. " & lbl_Cod.Text & " FINALIZADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database through Localizar. An unsaved
    ''' one goes through Type_Cast and back to new-record mode without touching the database.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded conference inside a transaction: items first, then the header. A
    ''' parameterized COUNT then checks that the header row is really gone before committing; if it
    ''' still exists, the transaction is rolled back and nothing changes. For an unsaved record,
    ''' only a confirmation is asked before the form resets.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            With frm_Principal
                .st_Status.Text = "Aguarde... Excluíndo Dados."
                System.Windows.Forms.Application.DoEvents()
            End With

            If IsNumeric(lbl_Cod.Text) = True Then

                ' DefaultButton2 makes No the default answer, so pressing Enter on this prompt
                ' does not delete anything.
                If MsgBox("Confirma Exclusão da Conferência : " & lbl_Cod.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Loading_Inicia(False)

                If Transacao_Iniciar(Me) = False Then Exit Sub
                ' Item rows of this conference are removed before the header, so no item is left
                ' pointing at a header that no longer exists.
                Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "CD_CONFERENCIA", lbl_Cod.Text)
                Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "(CD_CONFERENCIA = " & lbl_Cod.Text & ")")
                ' Example: deleting code 57 runs the count with 57 as a bigint parameter. A result
                ' of 0 lets the commit go ahead. A result of 1 means the header delete did not
                ' take effect, and the whole transaction, item deletes included, is rolled back.
                Dim Cmd_Conferencia As New ADODB.Command With {.ActiveConnection = CnBanco, .CommandText = "SELECT COUNT(*) FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE CD_CONFERENCIA = ?"}
                Cmd_Conferencia.Parameters.Append(Cmd_Conferencia.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(lbl_Cod.Text)))
                If CLng(Cmd_Conferencia.Execute().Fields(0).Value) > 0 Then Call Transacao_Cancelar(Me) : Exit Sub
                If Transacao_Finalizar(Me) = False Then Exit Sub

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbConferencia, which still pointed at the deleted row, so the next
            ' Gravar opens a fresh recordset for an insert.
            Call Novo(2)
            Call Loading_Fim(False)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            ' The rollback sits in its own Try so that a failure there, such as having no open
            ' transaction, does not replace the original error reported below.
            Try
                Call Transacao_Cancelar(Me)
            Catch

            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Writes the header fields from the screen into TbConferencia, inserting when lbl_Cod is not
    ''' numeric and updating the loaded row otherwise, then reloads the record through Localizar.
    ''' Nothing is written unless btn_Salvar is enabled, so view mode and read-only users leave at
    ''' once.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB moves focus off the current control once the message loop runs, as at
            ' the DoEvents below. That lets the control's Validating handler set or clear its
            ' error icon before the check for pending errors.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            With frm_Principal
                .st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                System.Windows.Forms.Application.DoEvents()
            End With

            ' The document number is the only required field whose icon is also cleared here.
            ' Fornecedor's icon is cleared by its own Validating handler after a successful
            ' lookup.
            If IsNumeric(txt_Documento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Fornecedor.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtEmissao.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


            If IsDate(txt_DtEntrada.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon left on the form's controls, from this block or from the fields' own
            ' Validating handlers, stops the save and moves focus to the offending control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            With frm_Principal
                .st_Status.Text = "Aguarde... Iniciando Gravação."
                System.Windows.Forms.Application.DoEvents()
            End With

            Loading_Inicia(False)

            'Nova Inserçao de Dados
            With TbConferencia

                Dim Sql As String = String.Empty

                ' A closed recordset is opened on the table filtered by CD_CONFERENCIA = 0, which
                ' gives an updatable set with the table's columns for AddNew.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE (CD_CONFERENCIA = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                Else
                    ' An open recordset with no code on screen still holds the previously viewed
                    ' record, so it is reopened for the insert. When a code is present, the row
                    ' Localizar loaded from the view is updated in place.
                    If IsNumeric(lbl_Cod.Text) = False Then
                        .Close()
                        Sql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE (CD_CONFERENCIA = 0)"
                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Sql = String.Empty
                    End If
                End If

                ' The creating user is set only on insert. CD_USUARIOAT records whoever saved
                ' last, on every write.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DT_ENTRADA").Value = txt_DtEntrada.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                ' txt_VlTotal was just run through Formata_Campos, so CDbl parses the grouped
                ' two-decimal text under the same culture that formatted it. For example,
                ' "1,234.50" under dot-decimal settings becomes 1234.5.
                .Fields("VL_TOTAL").Value = CDbl(txt_VlTotal.Text)
                ' A blank or whitespace-only observation is stored as NULL, which Localizar later
                ' skips when filling txt_OBS.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                ' The update time comes from the database server rather than from the workstation
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            With frm_Principal
                .st_Status.Text = "Gravação Concluída com Sucesso."
            End With

            ' After an insert, the new CD_CONFERENCIA is read back from the recordset's current
            ' row and shown in both code fields. From then on the reload and later saves treat the
            ' record as existing.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = TbConferencia.Fields("CD_CONFERENCIA").Value
                txt_Codigo.Text = lbl_Cod.Text

            End If

            ' The reload refreshes the view-only columns (logins, status and supplier
            ' descriptions, dates). It then puts the form in view mode through Controla_Botoes(4),
            ' which also logs the change.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            ' A pending AddNew or field edit is cancelled only when the recordset is open and on a
            ' current row, since CancelUpdate needs a current record. This keeps a failed write
            ' from being carried into the next save.
            If TbConferencia.State = 1 AndAlso Not TbConferencia.BOF AndAlso Not TbConferencia.EOF Then TbConferencia.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the conference whose code is in the shared Codigo_Pesquisado and shows it in view
    ''' mode. Callers set that code first, and it is reset here, so a second call without a new code
    ''' does nothing. Example: when the search form closes without a choice, the KeyDown handler's
    ''' Localizar exits at the first check and the screen stays as it was.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' Nothing here means the default value of Codigo_Pesquisado's type, so when no code
            ' has been set there is nothing to reload.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            If TbConferencia Is Nothing Then Exit Sub

            With frm_Principal
                .st_Status.Text = "Aguarde... Buscando Registro."
                System.Windows.Forms.Application.DoEvents()
            End With

            Loading_Inicia(False)

            Dim Sql As String

            With TbConferencia

                ' An ADO recordset cannot be opened again while it is open, so the previous record
                ' is closed first.
                If .State = 1 Then .Close()

                Call Loading_Principal(True)

                ' The SEL view supplies the joined descriptions and logins read below, in addition
                ' to the table columns that Gravar later updates through this same recordset.
                Sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE (CD_CONFERENCIA = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = Nothing
                Sql = String.Empty
                ' When no row matches, the controls stay as Type_Cast left them and the form
                ' switches to view mode.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Call Controla_Botoes(4)
                    Exit Sub
                End If

                ' Each control is filled only when its column holds a number, a date or a non-null
                ' value. A NULL column therefore leaves its control as Type_Cast left it.
                If IsNumeric(.Fields("CD_CONFERENCIA").Value) = True Then txt_Codigo.Text = .Fields("CD_CONFERENCIA").Value

                If IsNumeric(.Fields("CD_CONFERENCIA").Value) = True Then lbl_Cod.Text = .Fields("CD_CONFERENCIA").Value

                If IsNumeric(.Fields("CD_STATUS").Value) = True Then ed_Status.Text = .Fields("CD_STATUS").Value

                If IsNumeric(.Fields("CD_FORNECEDOR").Value) = True Then txt_Fornecedor.Text = .Fields("CD_FORNECEDOR").Value

                If IsNumeric(.Fields("NR_DOCUMENTO").Value) = True Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value

                If IsNumeric(.Fields("VL_TOTAL").Value) = True Then txt_VlTotal.Text = .Fields("VL_TOTAL").Value

                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_ENTRADA").Value) = True Then txt_DtEntrada.Text = .Fields("DT_ENTRADA").Value

                If IsDate(.Fields("DT_EMISSAO").Value) = True Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                With frm_Principal
                    .st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()
                End With

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_STATUS").Value) = False Then lbl_Status.Text = .Fields("DS_STATUS").Value

                If IsDBNull(.Fields("DS_FORNECEDOR").Value) = False Then lbl_Fornecedor.Text = .Fields("DS_FORNECEDOR").Value

                Call Loading_Principal(False)
            End With

            ' Status 1 enables item maintenance here, and Controla_Botoes(4) disables it for any
            ' other status.
            If CDbl(ed_Status.Text) = 1 Then
                Btn_Manutencao_Itens.Enabled = True

            End If
            ' Unless the form was opened from another cadastro, the active control's text is kept
            ' in txt_DescCampo. The Validating handlers of txt_Codigo and txt_Fornecedor exit when
            ' their text still equals it, so leaving an unchanged field does not repeat the
            ' lookup.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new record. Comando 0 comes from the menu or the shortcut and respects btn_Novo and
    ''' the save prompt for an edit in progress. Comando 2 comes from Excluir and closes
    ''' TbConferencia, so that Gravar reopens it for an insert. Every path that gets past the checks
    ''' ends in Type_Cast, field formatting and Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            With frm_Principal
                .st_Status.Text = "Aguarde... Adicionando Novo Registro."
                System.Windows.Forms.Application.DoEvents()
            End With
            If Comando = 0 Then        'Primeira Opção do Menu Cadastros
                If btn_Novo.Enabled = False Then Exit Sub
                'verifica se fez alguma alteraçao antes de criar um novo
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If
            If Comando = 2 Then
                If TbConferencia.State = 1 Then
                    'caso seja um NOVO após salvar ou cancelar

                    TbConferencia.Close()

                End If
            End If
            Call Type_Cast(Me)


            Call Formata_Campos()
            Call Controla_Botoes(1)


            With frm_Principal
                .st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps txt_VlTotal numeric and in the "Standard" format, which has two decimals and digit
    ''' grouping. Non-numeric text first becomes 0, so "abc" ends as 0.00, and 1234.5 ends as
    ''' 1,234.50 under dot-decimal settings.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            With frm_Principal
                .st_Status.Text = "Aguarde... Formatando Campos."
                System.Windows.Forms.Application.DoEvents()
            End With

            If IsNumeric(txt_VlTotal.Text) = False Then txt_VlTotal.Text = 0
            txt_VlTotal.Text = Format(txt_VlTotal.Text, "Standard")

            With frm_Principal
                .st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Finalizes a saved conference in one transaction, setting its status to 2 first. When the
    ''' header is linked to an invoice entry, each conference item must match an entry item with the
    ''' same material and the exact quantity. Any mismatch requires credit authorization, and a
    ''' refusal rolls back the status change. Otherwise the conference date and volume count are
    ''' written, the transaction is committed and the record is reloaded.
    ''' </summary>
    Private Sub Finaliza_Conferencia()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            If CDbl(ed_Status.Text) = 2 Then
                MsgBox("A CONFERÊNCIA DE COMPRA JÁ ESTA FINALIZADA.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Finalizar a Conferência de Compra?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If


            With frm_Principal
                .st_Status.Text = "Aguarde... Atualizando Status da Conferência de Compra."
                System.Windows.Forms.Application.DoEvents()
            End With

            Dim TbEntrada As New Recordset
            With TbEntrada
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim TbItens As New Recordset
            Dim Sql As String = ""


            If Transacao_Iniciar(Me) = False Then Exit Sub

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA SET CD_STATUS = 2 WHERE CD_CONFERENCIA = " & lbl_Cod.Text)

            ' CD_ENTRADA is read from the row Localizar loaded. A conference with no linked entry
            ' skips the item check and the date and volume update, and is only set to status 2.
            If IsNumeric(TbConferencia.Fields("CD_ENTRADA").Value) Then

                'Uso o Valor de X Autoriza_Credito para Verificar se os Dados da Entrada Batem Com a Conferencia pois Nao Posso Inserir A Viriavel
                'Globla X_Autorizou_Credito      Para Usuarios que não Tenham Permissao de Autorizacao De credito Possam Finalizar 
                Dim X_Autoriza_Credito As Boolean = True

                With TbItens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only the material and quantity of the conference items are needed for the
                    ' comparison with the entry.
                    Sql = "SELECT CD_MATERIAL, NR_QUANTIDADE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE CD_CONFERENCIA = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItens, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        ' The check runs in one direction only: each conference item is searched
                        ' for in the entry, so an entry item missing from the conference does not
                        ' clear the flag.
                        Do While Not .EOF
                            If TbEntrada.State = 1 Then TbEntrada.Close()
                            ' The quantity goes through CDbl, and any comma is replaced by a dot
                            ' so the SQL literal uses a dot decimal; for example, 12,75 under
                            ' comma-decimal settings becomes 12.75. A conference line of 10 units
                            ' against an entry line of 12 for the same material finds no row and
                            ' clears the flag.
                            Sql = "SELECT CD_MATERIAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & TbConferencia.Fields("CD_ENTRADA").Value & " AND CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & " AND NR_QUANTIDADE = " & Replace(CDbl(TbItens.Fields("NR_QUANTIDADE").Value), ",", ".")
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEntrada, Sql)
                            Sql = String.Empty
                            If TbEntrada.RecordCount <= 0 Then
                                X_Autoriza_Credito = False
                            End If
                            .MoveNext()
                        Loop
                    End If
                    If .State = 1 Then .Close()
                    TbItens = Nothing
                    If TbEntrada.State = 1 Then TbEntrada.Close()
                    TbItens = Nothing

                    ' The authorization form sets the shared X_Autorizou_Credito, which is read
                    ' right after the call returns. frm_Chamou tells that form which screen asked.
                    If X_Autoriza_Credito = False Then
                        MsgBox("EXISTEM PRODUTOS QUE NÃO CONFEREM COM A NOTA FISCAL DE ENTRADA!", vbExclamation, My.Application.Info.Title)
                        frm_Chamou = Me.Name
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then
                            ' A refusal rolls back the status update made at the start of the
                            ' transaction, so the conference stays as it was.
                            Call Transacao_Cancelar(Me)
                            Exit Sub
                        End If
                    End If

                End With

                ' The entry's NR_QUANTIDADE is copied into NR_VOLUMES by a subquery, and
                ' DT_CONFERENCIA takes the database server's current time.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA SET DT_CONFERENCIA = GETDATE(), NR_VOLUMES = (SELECT NR_QUANTIDADE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & TbConferencia.Fields("CD_ENTRADA").Value & ") WHERE CD_CONFERENCIA = " & lbl_Cod.Text)

            End If
            If Transacao_Finalizar(Me) = False Then Exit Sub

            ' After the reload the form shows status 2, which from then on makes Alterar refuse
            ' editing.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()


        Catch ex As Exception

            Try
                Call Transacao_Cancelar(Me)
            Catch

            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub


    ''' <summary>
    ''' Cancels a finalized conference. Only status 2 is accepted, and it becomes 4 inside a
    ''' transaction; Relatorio then refuses to print it. A conference still at status 1 cannot be
    ''' cancelled here.
    ''' </summary>
    Private Sub Cancela_Conferencia()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            If CDbl(ed_Status.Text) <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Cancelar Conferência de Compra?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If


            With frm_Principal
                .st_Status.Text = "Aguarde... Atualizando Status da Conferência de Compra."
                System.Windows.Forms.Application.DoEvents()
            End With

            If Transacao_Iniciar(Me) = False Then Exit Sub

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA SET CD_STATUS = 4 WHERE CD_CONFERENCIA = " & lbl_Cod.Text)

            If Transacao_Finalizar(Me) = False Then Exit Sub

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch ex As Exception

            Try
                Call Transacao_Cancelar(Me)
            Catch

            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Closes each open recordset before dropping its reference, then lets Libera_Form do the
    ''' form's shared cleanup.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConferencia.State = 1 Then TbConferencia.Close()
            TbConferencia = Nothing

            If TbConferencia_Total.State = 1 Then TbConferencia_Total.Close()
            TbConferencia_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. The toolbar buttons send the configured shortcut keys, so every
    ''' action arrives here keyed by the Cd_ codes and runs only when Shift is not held. The print
    ''' key only sets Handled; printing goes through the two model buttons.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before the search opens, an unsaved edit of a record that exists in the table
                ' gets a save prompt. Declining clears the error icons, so the check below does
                ' not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "CD_CONFERENCIA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Error icons that remain, for example after a save whose validation failed, stop
                ' the search so the pending edit is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                frm_Nome = Me.Name
                ' The search form is expected to leave the chosen code in Codigo_Pesquisado.
                ' Localizar then loads it, or does nothing if no code was chosen.
                Call Centra_Pesquisa(frm_PesqNotaFiscal_Entrada_Conferencia, "frm_NotaFiscal_Entrada_Conferencia")
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Conferencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press at form level goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla turns the configured key code into its SendKeys name. Clicking
            ' the button and pressing the shortcut therefore follow the same path, through the
            ' KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent. Localizar compares it with
            ' "CHAMOU_CADASTRO" when deciding whether to store txt_DescCampo.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' This form's KeyDown handler has no branch for Cd_Ajuda, so the key sent here runs
            ' none of its actions.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record replaces the blank one Load prepared with Novo(0).
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
                Case Else

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. Permissions load first because Novo(0) at the end runs Controla_Botoes,
    ''' which reads TbPermissoes. Both recordsets also get the shared connection and a client cursor
    ''' before any query uses them.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbConferencia
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbConferencia_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Ds_Configuracao_Usuario As New DataSet
            ' User settings come back as a DataSet. Only the first row of its first table is read,
            ' and both are checked for existence before use.
            Ds_Configuracao_Usuario = dalroLor.Funcoes.Get_Configuracoes_Usuario

            If Ds_Configuracao_Usuario.Tables.Count > 0 Then
                If Ds_Configuracao_Usuario.Tables(0).Rows.Count > 0 Then
                    '================================================================================================================================================================================
                    'Permiti Impressão de Parametro de Configuração de Usuario
                    Nr_Permissao_Acesso_Impressao_Relatorio_Conferencia = Ds_Configuracao_Usuario.Tables(0).Rows(0).Item("NR_PERMISSAO_ACESSO_IMPRESSAO_RELATORIO_CONFERENCIA").ToString
                End If
            End If
            ' Example: a configured value of 1 enables only the model 2 button, and a value of 3
            ' disables both buttons.
            If IsNumeric(Nr_Permissao_Acesso_Impressao_Relatorio_Conferencia) = True Then
                If Nr_Permissao_Acesso_Impressao_Relatorio_Conferencia = 0 Then
                    btn_ImprimirConferenciaMod_01.Enabled = True
                    btn_ImprimirConferenciaMod_02.Enabled = False
                ElseIf Nr_Permissao_Acesso_Impressao_Relatorio_Conferencia = 1 Then
                    btn_ImprimirConferenciaMod_01.Enabled = False
                    btn_ImprimirConferenciaMod_02.Enabled = True
                ElseIf Nr_Permissao_Acesso_Impressao_Relatorio_Conferencia = 2 Then
                    btn_ImprimirConferenciaMod_01.Enabled = True
                    btn_ImprimirConferenciaMod_02.Enabled = True
                Else
                    btn_ImprimirConferenciaMod_01.Enabled = False
                    btn_ImprimirConferenciaMod_02.Enabled = False
                End If
            End If


            ' With no status on screen, item maintenance starts disabled. Localizar enables it
            ' once a record at status 1 is loaded.
            If ed_Status.Text = "" Then Btn_Manutencao_Itens.Enabled = False

            X_Alterou_Valores = False

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Asks to save when the form closes during an edit. Cancel keeps the form open, Yes runs
    ''' Gravar, and No clears the error icons and disposes the form when the MDI parent is closing.
    ''' The close is then cancelled while error icons remain, so a Yes whose validation fails leaves
    ''' the form open with the errors shown.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            'Código Para Verificar se o Registro Foi Salvo
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then : Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If



        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the items screen for this conference, saving first as Relatorio does, and stops when a
    ''' new record could not be saved. Afterwards the header is reloaded, so values written while
    ''' the items screen was open are shown.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Itens.Click
        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Conferencia_Itens, 4)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.")
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try

            ' Enter in the observation field finishes the header. The newline is suppressed, the
            ' record is saved or a save is offered, and focus moves on. When saving leaves
            ' btn_Salvar disabled, which is view mode after a successful save, the user is offered
            ' the items screen.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True

                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB}")

                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' The key event arguments are passed on as the click's EventArgs. The
                        ' click handler does not read them.
                        btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub


    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub
    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status)
    End Sub
    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        ' Each key is replaced by whatever Numeros returns for its character code, which filters
        ' what can be typed into the status code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed status in TBL_STATUS and shows its description. An unknown code sets an
    ''' error icon without cancelling, so focus can leave, but the icon stays for Gravar's error
    ''' check. Non-numeric or empty text clears both the label and the icon. Controla_Botoes(1) also
    ''' calls this handler directly.
    ''' </summary>
    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) = True Then
                With frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Status."
                    System.Windows.Forms.Application.DoEvents()
                End With
                Dim TbStatus As New Recordset
                Dim Sql As String
                With TbStatus
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With


                Sql = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbStatus, Sql)
                Sql = String.Empty
                If TbStatus.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Status.Text = TbStatus.Fields("DS_STATUS").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbStatus.Close()
                TbStatus = Nothing
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.")
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo)
    End Sub
    ''' <summary>
    ''' Codes typed here are used only to search. A match within the current company and branch, and
    ''' within the user's visibility filter appended as {3}, is loaded through Localizar. No match
    ''' shows a message, clears the field and starts a new record instead of creating one with that
    ''' code.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The lookup is skipped while the text still equals txt_DescCampo, so tabbing through
            ' the field after a load does not reload the record.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim Sql As String
                Dim Tb As New Recordset
                With frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Dados."
                    System.Windows.Forms.Application.DoEvents()
                End With
                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With


                Sql = String.Format("SELECT CD_CONFERENCIA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE (CD_CONFERENCIA = {0}) AND (CD_EMPRESA = {1}) AND (CD_FILIAL = {2}) {3}", txt_Codigo.Text, Codigo_Empresa, Codigo_Filial, Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)

                Sql = String.Empty
                If Tb.RecordCount > 0 Then
                    Codigo_Pesquisado = Tb.Fields("CD_CONFERENCIA").Value
                    Call Localizar()


                Else
                    MsgBox("Nenhum Registro Localizado!" & Chr(13) & Chr(10) & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If
                Tb.Close()
                Tb = Nothing

            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is available only for a saved record. frm_Nome tells the log search
        ' which screen asked for it.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub


    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus

        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.")

    End Sub
    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Empty text only sets the error icon. Non-empty text goes to Format_Data, and a false result
    ''' cancels so that focus stays. Whitespace-only text matches neither branch: "   " is not empty
    ''' but trims to empty, so it is neither flagged nor formatted.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_DtEntrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrada.GotFocus
        Call ComFocus(Me, txt_DtEntrada, "Data de Entrada.")
    End Sub
    Private Sub txt_DtEntrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrada.LostFocus
        Call SemFocus(Me, txt_DtEntrada)
    End Sub

    Private Sub txt_DtEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrada.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' The entry date follows the same rules as the emission date: empty text is flagged,
    ''' Format_Data's false result keeps focus, and whitespace-only text passes both checks
    ''' untouched.
    ''' </summary>
    Private Sub txt_DtEntrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrada.Validating
        Try
            If txt_DtEntrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "A Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEntrada.Text) <> "" Then
                If Format_Data(txt_DtEntrada, txt_DtEntrada.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' Letras filters each key typed in the supplier field, with True passed as its second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            ' The configured search key opens the supplier search, just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the supplier typed in the field. A numeric entry is matched either as the entity
    ''' code or against the cleaned CPF/CNPJ, limited to suppliers and the branch filter; no match
    ''' sets the icon and cancels so focus stays. A match replaces the text with the entity code, so
    ''' a typed document number becomes the code. Other non-empty text opens the supplier search,
    ''' and an empty field is only flagged as required.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try

            If txt_Fornecedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Fornecedor.Text) = True Then

                With frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                    System.Windows.Forms.Application.DoEvents()
                End With

                Dim TbEntidades As New Recordset
                Dim Sql As String
                With TbEntidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS " _
                    & "FROM DBO.SEL_FORNECEDORES WHERE (CD_ENTIDADE = " & txt_Fornecedor.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEntidades, Sql)

                Sql = String.Empty
                If TbEntidades.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    txt_Fornecedor.Text = TbEntidades.Fields("CD_ENTIDADE").Value
                    ' NR_IE arrives as '' through ISNULL in the query, so a supplier without a
                    ' state registration shows an empty value in the label.
                    lbl_Fornecedor.Text = TbEntidades.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TbEntidades.Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & TbEntidades.Fields("NR_IE").Value & "  -  " & TbEntidades.Fields("DS_CIDADE").Value & "/" & TbEntidades.Fields("DS_UF").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbEntidades.Close()
                TbEntidades = Nothing
            ElseIf txt_Fornecedor.Text <> "" Then
                frm_Nome = Me.Name & "_Fornecedor"
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor")

                ' The search form is expected to put the chosen code in txt_Fornecedor. If the
                ' text is still not numeric afterwards, the field and label are cleared and
                ' flagged as required.
                If IsNumeric(txt_Fornecedor.Text) = False Then
                    txt_Fornecedor.Text = ""
                    lbl_Fornecedor.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Fornecedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Fornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            frm_Nome = Me.Name & "_Fornecedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, txt_Documento, "Número do Documento fiscal.")
    End Sub
    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento)
    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub


    Private Sub btn_CancelaOP_Click_1(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
        ' Status checks and confirmation happen inside Cancela_Conferencia, so clicking on a
        ' conference that is not finalized only shows a message.
        Cancela_Conferencia()
    End Sub

    Private Sub btn_Finalizar_Click_1(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        ' Finaliza_Conferencia checks for a saved code and status 2 itself before asking for
        ' confirmation.
        Finaliza_Conferencia()
    End Sub

    Private Sub btn_ImprimirConferenciaMod_01_Click(sender As Object, e As EventArgs) Handles btn_ImprimirConferenciaMod_01.Click
        ' Layout model 1. Whether this button is enabled comes from the user configuration read in
        ' Load.
        Call Relatorio(0)
    End Sub

    Private Sub btn_ImprimirConferenciaMod_02_Click(sender As Object, e As EventArgs) Handles btn_ImprimirConferenciaMod_02.Click
        Call Relatorio(1)
    End Sub

    Private Sub Btn_Manutencao_Itens_Click(sender As Object, e As EventArgs) Handles Btn_Manutencao_Itens.Click
        Try


            ' Opens the item maintenance screen. Localizar enables this button for status 1, and
            ' Controla_Botoes(4) disables it for other statuses.
            Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Conferencia_Itens_Manutencao, 4)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
