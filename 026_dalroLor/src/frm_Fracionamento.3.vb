' Edits one production fractioning record: Gravar saves the form to
' DBO.TBL_FRACIONAMENTO_PRODUCAO, Localizar loads a record from DBO.SEL_FRACIONAMENTO_PRODUCAO
' into the controls, and Novo prepares the form for a fresh entry. The three share the
' TbFracionamento recordset, each closing it before reopening, and the code held in lbl_Cod
' decides whether a save inserts or updates. Codigo_Pesquisado passes the key from Gravar to
' Localizar, which clears it once read. After every successful save Localizar runs, so the screen
' always reflects the stored row.
Partial Public Class frm_Fracionamento
    Inherits System.Windows.Forms.Form

#Region "CRUD"
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            'Manda um TAB no Formulario, para o Lost Focus nos Campos e assim atualizar o ErrorProvider
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'CAMPOS DE EDICAO

            If Not IsDate(txt_DtEntrada.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtEntrada.Text) Then
                ' Only a parseable date is checked against the allowed editing window; a False
                ' result stops the save silently here.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEntrada.Text) Then Exit Sub
            End If

            ' A True result from the accounting/fiscal period check aborts the save for this
            ' branch and date.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEntrada.Text) Then Exit Sub

            ' Any error still flagged on the form, including the date error set above, blocks the
            ' save and moves focus to the first faulty control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbFracionamento

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Dim ln_sql As String

                ' A non-numeric lbl_Cod means the record is new: the query filters on code 0 and
                ' AddNew then appends the row, otherwise the existing row is opened with a
                ' pessimistic lock for update.
                If Not IsNumeric(lbl_Cod.Text) Then
                    ln_sql = "SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO WHERE (CD_FRACIONAMENTO = 0)"
                Else
                    ln_sql = String.Format("SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO WHERE (CD_FRACIONAMENTO = {0})", lbl_Cod.Text)
                End If

                .Open(ln_sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                If Not IsNumeric(lbl_Cod.Text) Then

                    .AddNew()

                    ' The creating user is written only on insert, while CD_USUARIOAT below is
                    ' overwritten on every save.
                    TbFracionamento.Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                TbFracionamento.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                TbFracionamento.Fields("CD_EMPRESA").Value = Codigo_Empresa
                TbFracionamento.Fields("CD_FILIAL").Value = ed_Filial.Text

                If IsNumeric(txt_Funcionario.Text) Then


                    TbFracionamento.Fields("CD_FUNCIONARIO").Value = txt_Funcionario.Text
                Else
                    TbFracionamento.Fields("CD_FUNCIONARIO").Value = DBNull.Value
                End If


                TbFracionamento.Fields("DT_LANCAMENTO").Value = txt_DtEntrada.Text
                ' Status is set to 1 on every save, whether inserting or updating.
                TbFracionamento.Fields("CD_STATUS").Value = 1
                TbFracionamento.Fields("DS_OBS").Value = txt_OBS.Text
                TbFracionamento.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' The combo's index, not its text, is stored; Localizar writes the same number
                ' back into SelectedIndex.
                TbFracionamento.Fields("X_DESMONTAGEM_MATERIAL").Value = cmb_Desmontagem_Materiais.SelectedIndex
                TbFracionamento.Update()

            End With

            'ATUALIZA GLOBAL CODIGO PESQUISADO
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Chamar o localizar sempre

            If Not IsNumeric(lbl_Cod.Text) Then

                ' The generated key must be read before Localizar runs, because Localizar closes
                ' and reopens TbFracionamento.
                lbl_Cod.Text = TbFracionamento.Fields("CD_FRACIONAMENTO").Value
                Codigo_Pesquisado = lbl_Cod.Text

                Localizar()
            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            TbFracionamento.Close()


        Catch ex As Exception
            ' State 1 is adStateOpen; a pending edit is cancelled only when the recordset is open
            ' and positioned on a row.
            If TbFracionamento.State = 1 AndAlso Not TbFracionamento.BOF AndAlso Not TbFracionamento.EOF Then TbFracionamento.CancelUpdate()
            Fechar_Recordset(TbFracionamento)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()
        Try

            ' Localizar does nothing unless a code was handed over through Codigo_Pesquisado.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            ' Switching to a different record resets Vetor_Dados_Anterior to a single element.
            If lbl_Cod.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbFracionamento

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Loading_Principal(True)

                Dim ln_codigo As Long
                ' The code must parse as an invariant-culture integer, e.g. "42" gives 42 while
                ' "4a" fails; a failure clears the pending code and ends the search.
                If Not Long.TryParse(System.Convert.ToString(Codigo_Pesquisado), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, ln_codigo) Then
                    Codigo_Pesquisado = Nothing
                    Loading_Fim(False)
                    Exit Sub
                End If

                Dim ln_sql As String = "SELECT * FROM DBO.SEL_FRACIONAMENTO_PRODUCAO WHERE (CD_FRACIONAMENTO = " & ln_codigo.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"

                .Open(ln_sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The pending code is consumed here, so a repeat call without a new code exits at
                ' the first check.
                Codigo_Pesquisado = Nothing
                ln_sql = String.Empty

                ' No matching row leaves the controls as they were and only ends the loading
                ' state.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it is numeric, a date or not null, so null
                ' columns leave the matching control unchanged.
                If IsNumeric(.Fields("CD_FRACIONAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_FRACIONAMENTO").Value
                If IsNumeric(.Fields("CD_FRACIONAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_FRACIONAMENTO").Value

                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_FUNCIONARIO").Value) Then txt_Funcionario.Text = .Fields("CD_FUNCIONARIO").Value

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtEntrada.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_FUNCIONARIO").Value) Then lbl_Funcionario.Text = .Fields("DS_FUNCIONARIO").Value
                cmb_Desmontagem_Materiais.SelectedIndex = System.Convert.ToInt32(.Fields("X_DESMONTAGEM_MATERIAL").Value)


                Loading_Principal(False)

            End With

            ' Unless the form was opened from a cadastro call, the active control's text is kept
            ' in txt_DescCampo.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is the user-driven path: it needs btn_Novo enabled and, when btn_Editar is
            ' disabled, offers to save before clearing.
            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        ' If the save left validation errors, the form is not cleared, so the
                        ' user's input stays on screen to be fixed.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                    End If
                End If

            End If

            ' Comando 2 only drops any open recordset before the form is reset.
            If Comando = 2 Then
                If TbFracionamento.State = ADODB.ObjectStateEnum.adStateOpen Then TbFracionamento.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "PROCEDURES"

    'COLOCA 0 NOS CAMPOS QUE ESTAO EM BRANCO
    Private Sub Formata_Campos()
        Try


            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Blank or non-numeric totals become 0 so later numeric conversions, such as CDbl in
            ' Verifica_Itens, do not fail.
            If Not IsNumeric(ed_NrItens.Text) Then ed_NrItens.Text = 0
            If Not IsNumeric(ed_VlTotalNF.Text) Then ed_VlTotalNF.Text = 0

            ' "Standard" gives two decimals with digit grouping in the current culture, e.g.
            ' 1234.5 shows as 1,234.50 under en-US.
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Verifica_Itens() As Boolean
        Try


            ' Returns True when the total is zero or negative, e.g. "0,00" or "-5"; a non-numeric
            ' value raises an error, and after Trata_Erros the function returns its default False.
            If CDbl(ed_VlTotalNF.Text) <= 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
#End Region

End Class
