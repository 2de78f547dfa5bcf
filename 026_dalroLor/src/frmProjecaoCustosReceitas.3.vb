' Drives the edit state and record loading of a form that works on the cost rows of a contract
' (TBL_CONTRATOS_GESTAO_CUSTOS), together with lookups for the management account and the vehicle.
' Controla_Botoes takes a command code (1 new, 3 edit, 4 browse) and uses the X_INCLUIR, X_ALTERAR
' and X_EXCLUIR flags of the TbPermissoes recordset to decide which fields and toolbar buttons are
' enabled; Alterar, Cancelar and Localizar all route through it. Localizar reads rows into the
' form-level TbDesdobramento recordset, filtered by Codigo_Pesquisado and optionally CodigoItem,
' copies the current row into the controls, refreshes the totals and returns the form to browse
' mode. The account and vehicle fields share one pattern: focus handlers, a search key that opens
' a lookup form, and a validation step that marks the field through the main form's ErrorProvider.
Partial Public Class frmProjecaoCustosReceitas
    Inherits System.Windows.Forms.Form

#Region "Controles Estruturais do Forms: Botões, Delete, Insert, Update"

    ''' <summary>
    ''' Comando 1 is new/save, 3 is edit and 4 is cancel/browse/delete; any other value leaves every
    ''' control as it was and only resets the status text. For example, with X_INCLUIR false,
    ''' X_ALTERAR true and Comando 1, the Else branch runs: fields locked, Salvar and Excluir off,
    ''' Novo and Editar off, and only Cancelar on.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            stStatus.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the controls are reconfigured.
            Application.DoEvents()

            ' The form is fully locked only when none of the three rights is granted, and in that
            ' case Comando is ignored. The plain And reads all three fields on every call.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                'TODOS AS PERMISSÕES NEGADAS
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 'NOVO/SALVAR

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)
                            ' These controls stay read-only even in the editable state, so their
                            ' contents change only through code such as Localizar.
                            edLancamento.Enabled = False
                            edEntidade.Enabled = False
                            lbkEntidade.Enabled = False
                            edVlTotal.Enabled = False
                            txtItem.Enabled = False
                            edTotalQuantidade.Enabled = False
                            edTotalVlDesdobrado.Enabled = False
                            edTotalDesdobramento.Enabled = False

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else 'SALVAR

                            ' This branch is reached only when insert is denied but alter or
                            ' delete is granted. It leaves the fields locked, so the user can do
                            ' nothing but cancel.
                            Habilita_Campo(2, Me)
                            edLancamento.Enabled = False
                            edEntidade.Enabled = False
                            lbkEntidade.Enabled = False
                            edVlTotal.Enabled = False
                            txtItem.Enabled = False
                            edTotalQuantidade.Enabled = False
                            edTotalVlDesdobrado.Enabled = False
                            edTotalDesdobramento.Enabled = False
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' This tail runs after either branch of case 1. Novo and Editar are turned
                        ' off, Cancelar is turned on, and earlier error icons are cleared.
                        Configura_Campos(Me)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                        FormataCampos()
                    Case 3  'EDITAR
                        ' Without the alter right, case 3 does nothing, and the buttons keep the
                        ' states they had before the call.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            edLancamento.Enabled = False
                            edEntidade.Enabled = False
                            lbkEntidade.Enabled = False
                            edVlTotal.Enabled = False
                            txtItem.Enabled = False
                            edTotalQuantidade.Enabled = False
                            edTotalVlDesdobrado.Enabled = False
                            edTotalDesdobramento.Enabled = False
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Configura_Campos(Me)
                            ' Excluir is offered during editing only when the delete right is also
                            ' granted.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4  'Cancelar/Consulta/Excluir

                        ' Browse state: fields are locked and Salvar, Excluir and Cancelar are
                        ' off, while Novo and Editar follow the insert and alter rights.
                        Habilita_Campo(2, Me)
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

                End Select

            End If

            stStatus.Text = "Pronto."

        Catch Ex As Exception
            ' On an exception the status bar keeps the "Aguarde..." text, because the line that
            ' sets "Pronto." is never reached.
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Alterar()
        Try

            ' Because of this guard, calling Alterar while Editar is disabled (no alter right, or
            ' already editing) does nothing.
            If Not btn_Editar.Enabled Then Exit Sub

            Me.Controla_Botoes(3)

            ' If both fields are enabled, the second Focus call wins, so the management account
            ' field ends up focused.
            If txtCentroCusto.Enabled Then txtCentroCusto.Focus()
            If txtContaGerencial.Enabled Then txtContaGerencial.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2} ", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Cancelar()
        Try

            ' A numeric lblID means a saved row is on screen, so cancelling reloads that row from
            ' the database and discards the edits. Otherwise the form stays in the new-record
            ' state.
            If IsNumeric(lblID.Text) Then
                ' CodigoItem narrows the Localizar query to this row; with lblID "15", the query
                ' gains "AND ... CD_ID = 15".
                CodigoItem = lblID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Me.Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Localizar()
        Try

            ' A contract code of zero means nothing has been searched, so the method returns
            ' before any control is touched.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim _SQL As New System.Text.StringBuilder

            With TbDesdobramento

                ' The shared recordset is closed first so it can be reopened with the new SQL.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Every join is a LEFT OUTER JOIN, so a cost row with no matching entity, vehicle,
                ' works, user, cost centre or account still comes back, just with null description
                ' columns. The cost centre and account joins also match on CD_EMPRESA.
                _SQL.Append("SELECT DISTINCT TBL_CONTRATOS_GESTAO_CUSTOS.CD_ID, TBL_CONTRATOS_GESTAO_CUSTOS.CD_ITEM, TBL_CONTRATOS_GESTAO_CUSTOS.CD_CENTRO_CUSTO, TBL_CUSTOS_CENTRO_CUSTOS.DS_CENTRO_CUSTO, TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTA_GERENCIAL, TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.DS_CONTA_GERENCIAL, ")
                _SQL.Append("TBL_CONTRATOS_GESTAO_CUSTOS.CD_VEICULO, TBL_ENTIDADES_VEICULOS.DS_VEICULO, TBL_CONTRATOS_GESTAO_CUSTOS.VL_PERCENTUAL, TBL_CONTRATOS_GESTAO_CUSTOS.VL_CUSTO, TBL_CONTRATOS_GESTAO_CUSTOS.CD_OBRA, TBL_OBRAS.DS_OBRA, TBL_CONTRATOS_GESTAO_CUSTOS.CD_ENTIDADE, TBL_ENTIDADES.DS_ENTIDADE, TBL_CONTRATOS_GESTAO_CUSTOS.DS_COMPLEMENTO, ")
                _SQL.Append("USUARIO.DS_LOGIN,USUARIOAT.DS_LOGIN AS DS_LOGINAT, TBL_CONTRATOS_GESTAO_CUSTOS.DT_CADASTRO, TBL_CONTRATOS_GESTAO_CUSTOS.DT_ATUALIZACAO FROM TBL_CONTRATOS_GESTAO_CUSTOS ")
                _SQL.Append("LEFT OUTER JOIN TBL_ENTIDADES ON TBL_CONTRATOS_GESTAO_CUSTOS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE ")
                _SQL.Append("LEFT OUTER JOIN TBL_USUARIOS USUARIO ON TBL_CONTRATOS_GESTAO_CUSTOS.CD_USUARIO = USUARIO.CD_CODUSUARIO ")
                _SQL.Append("LEFT OUTER JOIN TBL_USUARIOS USUARIOAT ON TBL_CONTRATOS_GESTAO_CUSTOS.CD_USUARIOAT = USUARIOAT.CD_CODUSUARIO ")
                _SQL.Append("LEFT OUTER JOIN TBL_ENTIDADES_VEICULOS ON TBL_CONTRATOS_GESTAO_CUSTOS.CD_VEICULO = TBL_ENTIDADES_VEICULOS.CD_VEICULO ")
                _SQL.Append("LEFT OUTER JOIN TBL_OBRAS ON TBL_CONTRATOS_GESTAO_CUSTOS.CD_OBRA = TBL_OBRAS.CD_OBRA ")
                _SQL.Append("LEFT OUTER JOIN TBL_CUSTOS_CENTRO_CUSTOS ON (TBL_CUSTOS_CENTRO_CUSTOS.CD_CENTRO_CUSTO = TBL_CONTRATOS_GESTAO_CUSTOS.CD_CENTRO_CUSTO  AND TBL_CUSTOS_CENTRO_CUSTOS.CD_EMPRESA = TBL_CONTRATOS_GESTAO_CUSTOS.CD_EMPRESA) ")
                _SQL.Append("LEFT OUTER JOIN TBL_CONTABIL_PLANO_CONTAS_GERENCIAL ON (TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_CONTA_GERENCIAL = TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTA_GERENCIAL AND TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_EMPRESA = TBL_CONTRATOS_GESTAO_CUSTOS.CD_EMPRESA) ")
                ' With Codigo_Pesquisado 120 and CodigoItem 0, every row of contract 120 is
                ' selected, but only the row the recordset is positioned on gets copied into the
                ' controls.
                _SQL.Append(String.Format("where TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTRATO = {0} ", Codigo_Pesquisado))

                If CodigoItem <> 0 Then
                    _SQL.Append(String.Format("AND TBL_CONTRATOS_GESTAO_CUSTOS.CD_ID = {0}", CodigoItem))
                End If

                ' In ADO, CursorType 2 is adOpenDynamic and LockType 2 is adLockPessimistic.
                .Open(_SQL.ToString, , 2, 2)
                _SQL.Clear()

                ' A RecordCount of zero or below sends the form straight to browse mode; none of
                ' the fields is filled and the totals are not recalculated.
                If .RecordCount <= 0 Then
                    Me.Controla_Botoes(4)
                    Exit Sub
                End If

                ' Each copy is guarded by IsNumeric, IsDate or IsDBNull, so a null column leaves
                ' that control's previous text as it was.
                If IsNumeric(TbDesdobramento.Fields("CD_ID").Value) Then lblID.Text = TbDesdobramento.Fields("CD_ID").Value
                If IsNumeric(TbDesdobramento.Fields("CD_ITEM").Value) Then txtItem.Text = TbDesdobramento.Fields("CD_ITEM").Value
                If IsNumeric(TbDesdobramento.Fields("CD_CENTRO_CUSTO").Value) Then txtCentroCusto.Text = TbDesdobramento.Fields("CD_CENTRO_CUSTO").Value
                If IsNumeric(TbDesdobramento.Fields("CD_CONTA_GERENCIAL").Value) Then txtContaGerencial.Text = TbDesdobramento.Fields("CD_CONTA_GERENCIAL").Value
                If IsNumeric(TbDesdobramento.Fields("CD_VEICULO").Value) Then txtVeiculo.Text = TbDesdobramento.Fields("CD_VEICULO").Value
                If IsNumeric(TbDesdobramento.Fields("VL_PERCENTUAL").Value) Then txtNrPercentual.Text = TbDesdobramento.Fields("VL_PERCENTUAL").Value
                If IsNumeric(TbDesdobramento.Fields("VL_CUSTO").Value) Then txtVlCusto.Text = TbDesdobramento.Fields("VL_CUSTO").Value
                If IsNumeric(TbDesdobramento.Fields("CD_OBRA").Value) Then txtObra.Text = TbDesdobramento.Fields("CD_OBRA").Value
                If IsNumeric(TbDesdobramento.Fields("CD_ENTIDADE").Value) Then txtColaborador.Text = TbDesdobramento.Fields("CD_ENTIDADE").Value

                If IsDate(TbDesdobramento.Fields("DT_CADASTRO").Value) Then lblDtCadastro.Text = TbDesdobramento.Fields("DT_CADASTRO").Value

                If IsDate(TbDesdobramento.Fields("DT_ATUALIZACAO").Value) Then lblDtAtualizacao.Text = TbDesdobramento.Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then txtOBS.Text = TbDesdobramento.Fields("DS_COMPLEMENTO").Value

                ' DoEvents repaints the status text before the description labels are filled.
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lblUsuario.Text = TbDesdobramento.Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lblUsuarioAt.Text = TbDesdobramento.Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then lblCentroCusto.Text = TbDesdobramento.Fields("DS_CENTRO_CUSTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then lblContaGerencial.Text = TbDesdobramento.Fields("DS_CONTA_GERENCIAL").Value
                If Not IsDBNull(.Fields("DS_VEICULO").Value) Then lblVeiculo.Text = TbDesdobramento.Fields("DS_VEICULO").Value
                If Not IsDBNull(.Fields("DS_OBRA").Value) Then lblObra.Text = TbDesdobramento.Fields("DS_OBRA").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lblColaborador.Text = TbDesdobramento.Fields("DS_ENTIDADE").Value

            End With

            ' The totals are reloaded only after the row's fields are on screen, and only just
            ' before the form switches to browse mode.
            CarregaTotaisItens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedimentos Form - Contas Gerenciais"

    Private Sub txtContaGerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContaGerencial.GotFocus
        ComFocus(Me, txtContaGerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txtContaGerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContaGerencial.LostFocus
        SemFocus(Me, txtContaGerencial, 1)
    End Sub

    Private Sub txtContaGerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaGerencial.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btnContaGerencial_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnContaGerencial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContaGerencial.Click
        Try
            ' frm_Nome records which form opened the lookup before it is shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

            ' The account is validated only when the field was filled by the search, and a blank
            ' field is left as it is.
            If Not String.IsNullOrWhiteSpace(txtContaGerencial.Text) Then
                If ValidaContaGerencial() Then

                    ''Envia Tecla TAB para atualizar o Campo
                    SendKeys.Send("{TAB}")
                Else
                    ' When validation fails, focus stays in the account field so the user can
                    ' correct it.
                    txtContaGerencial.Select()
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedimentos Form - Veiculos"

    Private Sub txtVeiculo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtVeiculo.GotFocus
        ComFocus(Me, txtVeiculo, "Código do Veículo.", 1)
    End Sub

    Private Sub txtVeiculo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtVeiculo.LostFocus
        SemFocus(Me, txtVeiculo, 1)
    End Sub

    Private Sub txtVeiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVeiculo.KeyPress
        ' Every typed character is replaced by whatever Funcoes.Numeros returns for its character
        ' code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txtVeiculoKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtVeiculo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btnVeiculo_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtVeiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVeiculo.Validating
        Try

            ' Text equal to txt_DescCampo skips validation, so focus can leave the field freely.
            If txtVeiculo.Text = txt_DescCampo Then Exit Sub

            ' Setting e.Cancel keeps focus in the vehicle field while the code fails
            ' ValidaVeiculo.
            e.Cancel = Not ValidaVeiculo()

        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnVeiculo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVeiculo.Click
        Try
            frm_Nome = Me.Name
            ' This lookup only opens the search form and passes this form's name; the code it
            ' brings back is checked later by the Validating handler when focus leaves the field.
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frmProjecaoCustosReceitas", False, False)
        Catch Ex As Exception
            Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The function has no declared return type, so it returns an Object that holds a Boolean.
    ''' Empty or non-numeric text counts as valid.
    ''' </summary>
    Private Function ValidaVeiculo()

        If IsNumeric(txtVeiculo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
            Application.DoEvents()

            Dim TbTemp As New ADODB.Recordset
            Dim _SQL As New System.Text.StringBuilder

            With TbTemp

                ' A client-side cursor makes RecordCount hold the real number of rows, which the
                ' zero test below relies on.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Only active vehicles (X_ATIVO = 1) match, so an inactive vehicle's code is
                ' rejected just like an unknown one. Only DS_VEICULO is read from the result.
                _SQL.Append(String.Format("SELECT DS_VEICULO, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = {0} AND (X_ATIVO = 1) ", txtVeiculo.Text))

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, _SQL.ToString)
                _SQL.Clear()

                If .RecordCount = 0 Then
                    ' The recordset is closed before returning, in both the failure branch and the
                    ' success branch.
                    Provider_Erro(frm_Principal.ErrorProvider, txtVeiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    .Close()
                    Return False
                Else
                    ' The description is taken from the first matching row, and the error icon is
                    ' removed by passing an empty message.
                    lblVeiculo.Text = .Fields("DS_VEICULO").Value
                    .Close()
                    Provider_Erro(frm_Principal.ErrorProvider, txtVeiculo, "", ErrorIconAlignment.MiddleLeft)

                    Return True

                End If

            End With

        Else
            ' Non-numeric text clears both the vehicle description and any error icon, then
            ' reports success.
            lblVeiculo.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtVeiculo, "", ErrorIconAlignment.MiddleLeft)

            Return True
        End If

    End Function

#End Region

End Class
