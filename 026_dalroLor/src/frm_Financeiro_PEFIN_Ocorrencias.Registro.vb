' Keeps the PEFIN occurrence form in step with TBL_FINANCEIRO_PEFIN_OCORRENCIAS through one shared
' ADODB recordset, TbTitulos_AReceber, which each method closes before reopening. lbl_Cod holds
' the loaded record's code, and an empty value means the next save inserts. Gravar writes through
' the recordset, puts the saved code in Codigo_Pesquisado and calls Localizar, which rereads it
' from the SEL_FINANCEIRO_PEFIN_OCORRENCIAS view. When that read finds nothing, Localizar falls
' back to Novo(2), and Novo(0) may itself call Gravar(0) first. Copiar_Registro clears the code so
' the next Gravar inserts a new row.
Imports ADODB

Partial Public Class frm_Financeiro_PEFIN_Ocorrencias
    Inherits System.Windows.Forms.Form

#Region "Registro"

    ''' <summary>
    ''' Comando 0 comes from the user: ignored while btn_Novo is disabled, and while editing it
    ''' first offers to save. Comando 2 also closes the record's recordset. The form is then cleared
    ''' for a new occurrence.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                ' It leaves only when both buttons are off; with either one enabled, the form is
                ' cleared.
                If btn_Novo.Enabled = False And btn_Salvar.Enabled = False Then Exit Sub
                ' Saving is offered only for an existing record (numeric lbl_Cod). A new unsaved
                ' one is discarded without asking.
                If btn_Salvar.Enabled = True And IsNumeric(lbl_Cod.Text) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                ' State 1 is ADODB's adStateOpen, so only an open recordset is closed.
                If TbTitulos_AReceber.State = 1 Then TbTitulos_AReceber.Close()
            End If
            Call Type_Cast(Me)
            lbl_Cod.Text = ""
            ' With an empty list the index goes to -1, since setting 0 on an empty ComboBox would
            ' raise.
            cmb_Operacao.SelectedIndex = If(cmb_Operacao.Items.Count > 0, 0, -1)
            cmb_TipoComunicado.SelectedIndex = If(cmb_TipoComunicado.Items.Count > 0, 0, -1)
            ' Button mode 1 is used for a new record, 3 for a copy and 4 after a load.
            Call Controla_Botoes(1)
            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields and writes the occurrence, inserting it when lbl_Cod holds no
    ''' code and updating it otherwise. The saved record is then shown again.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns quietly when saving is off, so Novo's Gravar(0) call and clicks in view mode
            ' write nothing.
            If btn_Salvar.Enabled = False Then Exit Sub
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' None of these checks exits. Every failing field gets its error icon, and the block
            ' below then stops the save once for all of them.
            If Not IsNumeric(txt_Cliente.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Informe o Cliente.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe a Filial.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Natureza.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "Informe a Natureza.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NroContrato.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NroContrato, "Informe o Número do Contrato.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtOcorrencia.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtOcorrencia, "Data da Ocorrência Inválida.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtCompromisso.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompromisso, "Data do Compromisso Inválida.", ErrorIconAlignment.MiddleLeft)
            ' CDbl raises on empty or non-numeric text, and the Catch then reports it through
            ' Trata_Erros rather than an error icon.
            If CDbl(txt_Vl_Ocorrencia.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Ocorrencia, "Valor da Ocorrência deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            ' The write-off reason is required only for the operation at index 2.
            If cmb_Operacao.SelectedIndex = 2 And Not IsNumeric(txt_MotivoBaixa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "Informe o Motivo da Baixa.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbTitulos_AReceber
                If .State = 1 Then .Close()
                ' Val("") is 0, so a new record opens an empty recordset (CD_PEFIN = 0) for
                ' AddNew. The dynamic cursor and pessimistic lock let the fields be written and
                ' updated.
                .Open("SELECT * FROM DBO.TBL_FINANCEIRO_PEFIN_OCORRENCIAS WHERE (CD_PEFIN = " & Val(lbl_Cod.Text) & ")", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' The creating user and company are set only on insert. CD_USUARIOAT below is
                    ' rewritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_ENTIDADE").Value = txt_Cliente.Text
                .Fields("NR_CONTRATO").Value = txt_NroContrato.Text
                .Fields("CD_PEFIN_NATUREZA").Value = txt_Natureza.Text
                ' The combo indexes are stored as numbers and Localizar restores them by the same
                ' index, so the item order of both combos must not change.
                .Fields("NR_OPERACAO").Value = cmb_Operacao.SelectedIndex
                .Fields("NR_TIPO_COMUNICADO").Value = cmb_TipoComunicado.SelectedIndex
                .Fields("DT_OCORRENCIA").Value = CDate(txt_DtOcorrencia.Text)
                .Fields("DT_COMPROMISSO").Value = CDate(txt_DtCompromisso.Text)
                .Fields("VL_OCORRENCIA").Value = CDbl(txt_Vl_Ocorrencia.Text)
                .Fields("VL_TOTAL_ASSUMIDO").Value = CDbl(txt_VlTotalAssumido.Text)
                ' Optional fields go in as DBNull when blank or invalid instead of as empty text.
                .Fields("DS_SCORE_CALCULADO").Value = If(Trim(txt_ScoreCalculado.Text) <> "", txt_ScoreCalculado.Text, DBNull.Value)
                .Fields("DT_TERMINO_CONTRATO").Value = If(IsDate(txt_DtTerminoContrato.Text), CType(CDate(txt_DtTerminoContrato.Text), Object), DBNull.Value)
                .Fields("CD_MOTIVO_BAIXA").Value = If(IsNumeric(txt_MotivoBaixa.Text), CType(txt_MotivoBaixa.Text, Object), DBNull.Value)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            ' After an insert, the new code is fetched once Update has run, so that Localizar can
            ' reload it.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_PEFIN_OCORRENCIAS")
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Localizar reads this code and clears it as soon as its query is open.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As Exception
            ' Pending field changes are cancelled when the recordset is still open, and
            ' Loading_Fim closes what Loading_Inicia opened.
            If TbTitulos_AReceber.State = 1 Then TbTitulos_AReceber.CancelUpdate()
            Call Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the occurrence whose code is in Codigo_Pesquisado, with the names of its client,
    ''' branch, nature and write-off reason.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero or unset code means nothing was searched, and the form stays as it is.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Type_Cast(Me)

            With TbTitulos_AReceber
                If .State = 1 Then .Close()
                ' The view is read instead of the table because it also carries descriptions and
                ' logins (DS_ENTIDADE, DS_LOGIN, DS_LOGINAT, DS_ERROS_RETORNO) that Gravar never
                ' writes.
                .Open("SELECT * FROM DBO.SEL_FINANCEIRO_PEFIN_OCORRENCIAS WHERE (CD_PEFIN = " & Codigo_Pesquisado & ")", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                ' Reset right away, so a later call without a new code exits at the top.
                Codigo_Pesquisado = Nothing
                If .RecordCount <= 0 Then
                    ' Novo(2) closes this recordset and clears the form for a new entry.
                    Call Novo(2)
                    Exit Sub
                End If

                ' Setting lbl_Cod makes the next Gravar update this record instead of inserting
                ' one.
                lbl_Cod.Text = .Fields("CD_PEFIN").Value
                txt_Codigo.Text = lbl_Cod.Text
                ' Each field is copied only when the column holds a usable value. Null columns
                ' leave the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("NR_CONTRATO").Value) Then txt_NroContrato.Text = .Fields("NR_CONTRATO").Value
                If IsNumeric(.Fields("CD_PEFIN_NATUREZA").Value) Then txt_Natureza.Text = .Fields("CD_PEFIN_NATUREZA").Value
                If IsNumeric(.Fields("NR_OPERACAO").Value) Then cmb_Operacao.SelectedIndex = CInt(.Fields("NR_OPERACAO").Value)
                If IsNumeric(.Fields("NR_TIPO_COMUNICADO").Value) Then cmb_TipoComunicado.SelectedIndex = CInt(.Fields("NR_TIPO_COMUNICADO").Value)
                ' Dates are shown as dd/MM/yyyy, for example 05/03/2024.
                If IsDate(.Fields("DT_OCORRENCIA").Value) Then txt_DtOcorrencia.Text = Format(CDate(.Fields("DT_OCORRENCIA").Value), "dd/MM/yyyy")
                If IsDate(.Fields("DT_COMPROMISSO").Value) Then txt_DtCompromisso.Text = Format(CDate(.Fields("DT_COMPROMISSO").Value), "dd/MM/yyyy")
                If IsDate(.Fields("DT_TERMINO_CONTRATO").Value) Then txt_DtTerminoContrato.Text = Format(CDate(.Fields("DT_TERMINO_CONTRATO").Value), "dd/MM/yyyy")
                If IsNumeric(.Fields("VL_OCORRENCIA").Value) Then txt_Vl_Ocorrencia.Text = .Fields("VL_OCORRENCIA").Value
                If IsNumeric(.Fields("VL_TOTAL_ASSUMIDO").Value) Then txt_VlTotalAssumido.Text = .Fields("VL_TOTAL_ASSUMIDO").Value
                If Not IsDBNull(.Fields("DS_SCORE_CALCULADO").Value) Then txt_ScoreCalculado.Text = .Fields("DS_SCORE_CALCULADO").Value
                If IsNumeric(.Fields("CD_MOTIVO_BAIXA").Value) Then txt_MotivoBaixa.Text = .Fields("CD_MOTIVO_BAIXA").Value
                If Not IsDBNull(.Fields("DS_ERROS_RETORNO").Value) Then txt_ocorrencias.Text = .Fields("DS_ERROS_RETORNO").Value
                If Not IsDBNull(.Fields("CD_REMESSA").Value) Then txt_RemessaPEFIN.Text = .Fields("CD_REMESSA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                ' Closed here, before the validating handlers run. Gravar reopens the recordset
                ' with an updatable lock.
                .Close()
            End With

            ' The validating handlers fill the descriptions of the codes just loaded.
            Dim Evento As New System.ComponentModel.CancelEventArgs
            ' A fresh CancelEventArgs is passed, and any Cancel the handlers set is not read.
            Call txt_Filial_Validating(Me, Evento)
            Call txt_Natureza_Validating(Me, Evento)
            ' The write-off reason is optional, so its handler runs only when a code is loaded.
            If IsNumeric(txt_MotivoBaixa.Text) Then Call txt_MotivoBaixa_Validating(Me, Evento)

            ' Mode 4 is the view state after a record has been loaded.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the fields of the loaded occurrence on screen as a new, unsaved one, so it can be
    ''' changed and saved under a new code.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' A copy needs a loaded record, meaning a numeric lbl_Cod.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The open recordset still points at the original row, so it is closed before the copy
            ' is edited.
            If TbTitulos_AReceber.State = 1 Then TbTitulos_AReceber.Close()
            ' With the code empty, Gravar's Val gives 0 and AddNew inserts a new row, so the
            ' original is left unchanged.
            lbl_Cod.Text = ""
            txt_Codigo.Text = ""
            ' The return errors and the PEFIN remittance are not carried over to the copy.
            txt_ocorrencias.Text = ""
            txt_RemessaPEFIN.Text = ""
            ' Mode 3 puts the form in edit mode for the copied fields.
            Call Controla_Botoes(3)
            ' Edit mode does not turn New back on; a copy is a new record until it is saved.
            btn_Novo.Enabled = False
            frm_Principal.st_Status.Text = "Registro Copiado. Altere os Dados e Salve."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
