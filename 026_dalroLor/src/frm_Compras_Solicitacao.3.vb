' Maintains a purchase request header: it validates and saves the form fields, reloads the record
' for display, starts a blank record, counts its items and moves it to finalized or cancelled
' status. lbl_Cod holds the shared key, and a numeric value there means the record already exists
' in the database. Gravar writes through the TbSolicitacao recordset, then puts the key in
' Codigo_Pesquisado and calls Localizar. Localizar reads the record and its descriptions from the
' view, then calls Carrega_Totais and Controla_Botoes. The two status methods run a direct UPDATE
' inside a transaction and reload the record the same way.
Imports ADODB
Imports Mivorio.Empresarial.Servico
Imports System.Windows.Forms
Imports System.Text

Partial Public Class frm_Compras_Solicitacao
    Inherits System.Windows.Forms.Form

    ' Commands of Novo/Gravar/Controla_Botoes: 0 new (button), 1 empty form, 2 after delete, 4 record shown.
    Private Enum Principal_Botao As Byte
        Novo = 0
        Editar = 1
        Cancelar = 2
        Localizar = 4
    End Enum

    ''' <summary>
    ''' Set True on entry to Gravar and cleared on failed validation or an exception, so that Novo
    ''' can tell after calling Gravar whether to go on.
    ''' </summary>
    Private Gravacao_Concluida As Boolean

    Private Sub Gravar(ByVal Comando As Byte)
        Gravacao_Concluida = True
        Try
            ' Returning here leaves Gravacao_Concluida True, so a caller such as Novo carries on
            ' as though the save had succeeded.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab keystroke so that focus leaves the control being edited before the
            ' fields are read and checked.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed rule only flags its control through Provider_Erro; the single check
            ' below decides whether the save stops.
            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Requisitante.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Requisitante, "Nome do Solicitante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If any control is flagged, the user is warned, focus moves to a flagged control and
            ' Gravacao_Concluida is cleared, so no recordset is opened.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Gravacao_Concluida = False
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbSolicitacao

                Dim Sql As String = ""

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' any earlier query is closed first.
                If (.State <> ADODB.ObjectStateEnum.adStateClosed) Then .Close()

                If Not IsNumeric(lbl_Cod.Text) Then
                    ' Filtering on key 0 returns an empty set that still has the table's columns,
                    ' which lets AddNew append a row. The creator and the origin code 0 are set
                    ' only on this insert path.
                    Sql = "SELECT CD_SOLICITACAO, CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DS_SOLICITANTE, DT_CADASTRO, DT_ATUALIZACAO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, DS_OBS, CD_OBRA,CD_DEPARTAMENTO FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0

                Else
                    ' For an existing record the row is opened by key with pessimistic locking,
                    ' and the assignments below overwrite it in place.
                    Sql = "SELECT CD_SOLICITACAO, CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DS_SOLICITANTE, DT_CADASTRO, DT_ATUALIZACAO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, DS_OBS, CD_OBRA,CD_DEPARTAMENTO FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ")"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                End If

                Sql = String.Empty

                ' These fields are written on both the insert and the update path, so CD_USUARIOAT
                ' always holds the user who saved last.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = ed_Status.Text

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_STATUS").Value = ed_Status.Text

                .Fields("CD_FILIAL").Value = txt_Filial.Text

                .Fields("DS_SOLICITANTE").Value = txt_Requisitante.Text

                ' Obra and departamento are stored as NULL when the text box is not numeric, for
                ' example when it is empty.
                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value

                End If

                .Fields("DS_OBS").Value = txt_OBS.Text

                ' The update timestamp comes from Busca_DataHora_Servidor and not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_Departamento.Text) Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After inserting, the new key is read back from the recordset after Update and copied
            ' into both code controls, so the reload below and any later save take the update
            ' path.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbSolicitacao.Fields("CD_SOLICITACAO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Setting the key and calling Localizar refreshes the form from the view, bringing in
            ' the descriptions, the logins and the item count.
            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Gravacao_Concluida = False
            ' State 1 is adStateOpen. CancelUpdate is attempted only when the recordset is open
            ' and positioned on a row.
            If TbSolicitacao.State = 1 AndAlso Not TbSolicitacao.BOF AndAlso Not TbSolicitacao.EOF Then TbSolicitacao.CancelUpdate()
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado, where 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            If TbSolicitacao Is Nothing Then Exit Sub

            ' Closes the recordset left open by Gravar or an earlier search before it is reopened
            ' on the view.
            If TbSolicitacao.State = ADODB.ObjectStateEnum.adStateOpen Then TbSolicitacao.Close()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbSolicitacao

                Dim Sql As New StringBuilder

                Loading_Principal(True)

                Sql.AppendLine("SELECT CD_SOLICITACAO, CD_FILIAL, DS_FILIAL, CD_EMPRESA, DS_EMPRESA,")
                Sql.AppendLine("       DT_FINALIZACAO, CD_STATUS, DS_STATUS, CD_ORIGEM_DADOS, CD_USUARIO,")
                Sql.AppendLine("       DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_SOLICITANTE, DT_CADASTRO,")
                Sql.AppendLine("       DT_ATUALIZACAO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO,")
                Sql.AppendLine("       DS_OBS, CD_OBRA, DS_OBRA, CD_DEPARTAMENTO, DS_DEPARTAMENTO")
                Sql.AppendLine("FROM DBO.SEL_COMPRAS_SOLICITACAO")
                Sql.AppendLine("WHERE CD_SOLICITACAO = " & Codigo_Pesquisado)
                ' Adds whatever clause
                ' ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios returns,
                ' so a record that clause excludes comes back as an empty set.
                Sql.AppendLine(String.Format(" {0}", ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()))

                .Open(Sql.ToString(), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Cleared as soon as the query is opened, so a later call made without setting a
                ' new key returns at the first check.
                Codigo_Pesquisado = 0

                ' With no rows, the buttons are set for a shown record but the controls keep the
                ' text they already had.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Controla_Botoes(Principal_Botao.Localizar)
                    Exit Sub
                End If

                ' Each value is copied only when it is numeric, a date or not NULL. A NULL column
                ' leaves the control's current text as it is, except for the finalization date,
                ' which is blanked.
                If IsNumeric(.Fields("CD_SOLICITACAO").Value) Then
                    txt_Codigo.Text = .Fields("CD_SOLICITACAO").Value
                End If

                If IsNumeric(.Fields("CD_SOLICITACAO").Value) Then
                    lbl_Cod.Text = .Fields("CD_SOLICITACAO").Value
                End If

                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) Then
                    txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_STATUS").Value) Then
                    ed_Status.Text = .Fields("CD_STATUS").Value
                End If

                If Not IsDBNull(.Fields("DS_SOLICITANTE").Value) Then
                    txt_Requisitante.Text = .Fields("DS_SOLICITANTE").Value
                End If

                If IsNumeric(.Fields("CD_OBRA").Value) Then
                    txt_Obra.Text = .Fields("CD_OBRA").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_FINALIZACAO").Value) Then ed_DtFinalizacao.Text = .Fields("DT_FINALIZACAO").Value Else ed_DtFinalizacao.Text = ""

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' The origin code saved as 0 by Gravar for new records is passed on here.
                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_STATUS").Value) Then
                    lbl_Status.Text = .Fields("DS_STATUS").Value
                End If

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_DEPARTAMENTO").Value) Then
                    lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                End If

                ' CD_DEPARTAMENTO was already copied above when numeric, and this repeats the copy
                ' for any value that is not NULL.
                If Not IsDBNull(.Fields("CD_DEPARTAMENTO").Value) Then
                    txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_OBRA").Value) Then
                    lbl_Obra.Text = .Fields("DS_OBRA").Value
                End If

                Loading_Fim(False)

                ' The recordset is closed after reading, which is why Gravar always reopens the
                ' table by key before writing.
                .Close()

            End With

            ' The active control's text is kept in txt_DescCampo unless the form was opened with
            ' the CHAMOU_CADASTRO marker in frm_Chamou or frm_Nome.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            End If

            ' Runs after the fields are filled because Carrega_Totais builds its query from
            ' lbl_Cod.
            Carrega_Totais()

            Controla_Botoes(Principal_Botao.Localizar)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Command 0 comes from the New button and command 2 from the post-delete path, and each checks
    ''' the recordset differently before the form is reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            Dim ServicoUsuario As New Usuario(GetConnectionString)
            Dim departamentoCadastroUsuario As Integer? = ServicoUsuario.BuscarDepartamentoCadastroUsuario(Codigo_Usuario)
            If Comando = Principal_Botao.Novo Then
                ' When btn_Editar is disabled the user is first offered a save. If Gravar fails,
                ' Novo stops and the current data stays on screen.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(Principal_Botao.Novo)
                        If Not Gravacao_Concluida Then Exit Sub
                    End If
                End If
            End If

            ' Only the Cancelar command closes TbSolicitacao here. Command 0 leaves any open
            ' recordset as it is.
            If Comando = Principal_Botao.Cancelar Then
                If TbSolicitacao.State = ADODB.ObjectStateEnum.adStateOpen Then TbSolicitacao.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(Principal_Botao.Editar)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar and processes pending messages; no field is changed. Gravar and
    ''' Carrega_Totais both call it.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the item rows that belong to the request in lbl_Cod and shows the count in
    ''' ed_NrItens.
    ''' </summary>
    Private Sub Carrega_Totais()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            Dim Sql As String

            With TbSolicitacao_Total
                If (.State = ADODB.ObjectStateEnum.adStateOpen) Then .Close()

                ' COUNT(*) always returns one row, so NR_ITENS reads 0 when the request has no
                ' items.
                Sql = "SELECT COUNT(*) AS NR_ITENS " &
                "FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS " &
                "WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbSolicitacao_Total, Sql)

                Sql = String.Empty
            End With

            With TbSolicitacao_Total
                ' Requery runs the query again before the count is read.
                .Requery()

                ed_NrItens.Text = .Fields("NR_ITENS").Value

            End With

            Formata_Campos()

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Status 2 marks a finalized request. Finalizing sets that status and the finalization date,
    ''' then reloads the record.
    ''' </summary>
    Private Sub Finaliza_Solicitacao()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The text of ed_Status is compared numerically with 2 to reject a request that is
            ' already finalized.
            If ed_Status.Text = 2 Then
                MsgBox("A SOLICITAÇÃO DE COMPRA JÁ ESTA FINALIZADA.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Finalizar a Solicitação de Compra?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Solicitação de Compra."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' The date comes from the database server clock. CONVERT with style 112 yields an
            ' eight-digit year, month and day string, for example 20240131.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 2" &
                                      ", DT_FINALIZACAO = CONVERT(CHAR(8),GETDATE(), 112) " &
                                      "WHERE CD_SOLICITACAO = " & lbl_Cod.Text)

            ' When the commit reports failure, the method returns without reloading, so the form
            ' still shows the old status.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch Exc As Exception
            ' The rollback has its own Try so that a failing rollback does not hide the original
            ' error reported below.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moves a request to status 4. The check below allows this only for a request whose status is
    ''' 2.
    ''' </summary>
    Private Sub Cancela_Solicitacao()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Any status other than 2 shows the message and leaves the record unchanged.
            If ed_Status.Text <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Cancelar Solicitação de Compra?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Solicitação de Compra."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then Exit Sub

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 4" &
                                      " WHERE CD_SOLICITACAO = " & lbl_Cod.Text)

            ' As in Finaliza_Solicitacao, the reload is skipped when the commit reports failure.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch Exc As Exception
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
