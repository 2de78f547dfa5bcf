' Edits and stores one payroll-import configuration per company and branch, keyed by
' CD_CONFIGURACAO, through the ADODB recordset TbConfiguracao_Pedidos that all the methods here
' share. Gravar validates the form, refuses a second configuration for the same company/branch,
' writes the fields through the recordset, then sets Codigo_Pesquisado and calls Localizar.
' Localizar reopens the recordset on the SEL_ view, which also supplies description and login
' columns, and fills the form. Novo resets the form, first offering to save pending input, and the
' close handlers offer the same before releasing the recordsets. A numeric lbl_Cod marks the form
' as holding an existing record, and an empty one means a new record.
Imports ADODB

Partial Public Class frm_Filial_Configuracoes_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' The TAB keystroke is handled during the DoEvents call below and moves focus out of
            ' the current field, so that field's leave handling runs before any values are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            'Verifica Empresa
            If Not IsNumeric(ed_Empresa.Text) Then Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Verifica Filial
            If Not IsNumeric(ed_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' If any field is still flagged, the save stops here before the database is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Str_Codigo As String = "CD_FILIAL"
            Dim Str_Tabela As String = "TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO"
            ' Both codes passed the numeric checks above, so company 1 and branch 3 give
            ' "CD_EMPRESA = 1 AND CD_FILIAL = 3".
            Dim Str_Where = "CD_EMPRESA = " & ed_Empresa.Text & " AND " & _
                            "CD_FILIAL = " & ed_Filial.Text

            ' The duplicate check runs only for a new record, so saving an already loaded
            ' configuration does not collide with its own row.
            If Not IsNumeric(lbl_Cod.Text) Then 'VERIFICA SE JÁ POSSUI CONFIGURAÇÃO PARA A EMPRESA/FILIAL ATUAL
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."

                Application.DoEvents()

                ' A non-empty result means a row for this company/branch already exists, so the
                ' insert is refused and the branch field is flagged.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Str_Codigo, Str_Tabela, Str_Where, "", "") <> "" Then
                    MsgBox("Já Existe uma Configuração de Compras para a Filial Atual.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Já Existe uma Configuração de Compras para a Filial Atual.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            ' When Localizar has loaded a record the recordset is already open on that row, and
            ' the writes below update it in place. Otherwise it is opened with key 0 to give an
            ' updatable recordset for AddNew.
            With TbConfiguracao_Pedidos
                If .State = ObjectStateEnum.adStateClosed Then
                    Dim sQuery As String = "SELECT * " &
                                            "FROM DBO.TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO " &
                                           "WHERE (CD_CONFIGURACAO = 0)"

                    .Open(sQuery, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    sQuery = String.Empty
                End If

                ' Only an insert sets the creating user; CD_USUARIOAT is overwritten on every
                ' save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = ed_Empresa.Text
                .Fields("CD_FILIAL").Value = ed_Filial.Text

                ' Each optional code below is written only when its text is numeric, and blank or
                ' non-numeric input is stored as NULL.
                If IsNumeric(txt_Centro_Custo.Text) Then
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Credito.Text) Then
                    .Fields("CD_CONTA_CREDITO").Value = txt_Conta_Credito.Text
                Else
                    .Fields("CD_CONTA_CREDITO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Debito.Text) Then
                    .Fields("CD_CONTA_DEBITO").Value = txt_Conta_Debito.Text
                Else
                    .Fields("CD_CONTA_DEBITO").Value = DBNull.Value
                End If

                ' Text made only of spaces counts as empty and is stored as NULL, though non-blank
                ' text is saved untrimmed.
                If Trim(txt_Texto.Text) <> "" Then
                    .Fields("DS_TEXTO").Value = txt_Texto.Text
                Else
                    .Fields("DS_TEXTO").Value = DBNull.Value
                End If

                ' The combo's position is stored as the value and Localizar restores it as
                ' SelectedIndex, so reordering the combo items changes what stored values mean.
                .Fields("X_DESDOBRAR_CUSTO_PARCELA_CP").Value = cmb_Custos_CP.SelectedIndex

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert the new identity is read back into lbl_Cod, so later saves on this
            ' form update that row instead of adding another.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO")
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            ' Reloading through the view refreshes the dates, logins and description labels
            ' written by the server side.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen, and only when the recordset sits on a row is the pending
            ' edit cancelled, so a failed save does not leave a half-written row for the next
            ' Update.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Codigo_Pesquisado is used once: zero means there is nothing to load, and it is reset to zero
    ''' as soon as the query is opened.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbConfiguracao_Pedidos
                ' ADO raises an error when Open is called on an open recordset, so any earlier
                ' result is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Dim sQuery As String = "SELECT * " &
                                       "FROM DBO.SEL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO " &
                                      "WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"

                .Open(sQuery, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = 0

                sQuery = String.Empty

                ' With no matching row the loading indicator is stopped and the controls are left
                ' as they are.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                'DADOS CADASTRAIS
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                ' Codes are copied only when numeric, so a NULL column leaves the matching
                ' control's current text in place.
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then ed_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_CONTA_DEBITO").Value) Then txt_Conta_Debito.Text = .Fields("CD_CONTA_DEBITO").Value
                If IsNumeric(.Fields("CD_CONTA_CREDITO").Value) Then txt_Conta_Credito.Text = .Fields("CD_CONTA_CREDITO").Value
                If IsNumeric(.Fields("CD_HISTORICO").Value) Then txt_Historico.Text = .Fields("CD_HISTORICO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("DS_TEXTO").Value) Then txt_Texto.Text = .Fields("DS_TEXTO").Value

                ' A NULL in this column makes Convert.ToInt32 throw, which jumps to the error
                ' handler with the labels below still unfilled.
                cmb_Custos_CP.SelectedIndex = Convert.ToInt32(.Fields("X_DESDOBRAR_CUSTO_PARCELA_CP").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                ' The view's DS_ columns hold the logins and descriptions matching the stored
                ' codes, and they fill the read-only labels beside each field.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_DEBITO").Value) Then lbl_Conta_Debito.Text = .Fields("DS_CONTA_DEBITO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CREDITO").Value) Then lbl_Conta_Credito.Text = .Fields("DS_CONTA_CREDITO").Value
                If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
            End With

            Loading_Fim(False)

            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path: it needs btn_Novo enabled, and when btn_Editar is
    ''' disabled it offers to save first. If btn_Salvar is still enabled after Gravar, the save is
    ''' treated as unfinished and the reset is abandoned so the input is kept.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                    If btn_Salvar.Enabled Then Exit Sub
                End If
            End If

            ' Closing the shared recordset makes the next Gravar reopen it with key 0 instead of
            ' reusing the row loaded before.
            If Comando = 2 AndAlso TbConfiguracao_Pedidos.State = ObjectStateEnum.adStateOpen Then
                TbConfiguracao_Pedidos.Close()
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both recordsets are closed only if open and then released before the form itself is freed.
    ''' </summary>
    Private Sub frm_Configuracoes_Importar_Folha_Pagamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbConfiguracao_Pedidos.Close()
            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only for users whose permission row has X_Alterar, and only while
    ''' btn_Editar is disabled. Cancel keeps the form open, Yes runs Gravar, and No clears the error
    ''' marks and disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Configuracoes_Importar_Folha_Pagamento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case Is = MsgBoxResult.Yes : Gravar(0)
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Any error marks still present, for example from a failed save, keep the form
                ' open, while No has already cleared them so closing goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
