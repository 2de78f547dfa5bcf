' Saves and reloads a planned revenue record: company, branch, managerial account, cost center,
' optional entity, date range and value. Gravar marks missing or invalid fields on the main form's
' ErrorProvider, then asks Verifica_Periodo_Existente whether another record with the same keys
' overlaps the typed dates. If one does, the user may add the typed value to that record, and the
' form reloads it instead of inserting. Otherwise Gravar writes through TbReceita and calls
' Localizar. Both paths pass the record to load through Codigo_Pesquisado, so it must be set
' before Localizar runs.
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when another record with the same company, branch, account, cost center and
    ''' entity has a date range that overlaps the typed one. If the account or the cost center is
    ''' blank, it returns False and no overlap test is made. After an exception it returns the
    ''' Boolean default False, once Trata_Erros has been called.
    ''' </summary>
    Private Function Verifica_Periodo_Existente() As Boolean

        Dim Tb_Aux As New ADODB.Recordset

        Try

            If txt_Centro_Custo.Text = "" OrElse txtContaGerencial.Text = "" Then
                Return False
            End If

            Dim sSql As String = String.Empty
            Dim sSqlWhere As New System.Text.StringBuilder
            Dim retorno = False

            ' CLng throws on non-numeric company or branch text, which sends control to the Catch.
            ' Gravar validates both fields before calling this method.
            sSqlWhere.Append(String.Format(" WHERE (CD_EMPRESA = {0}) AND (CD_FILIAL = {1}) AND (CD_CONTA_GERENCIAL = {2})  AND (CD_CENTRO_CUSTO = {3}) ", CLng(txt_Empresa.Text), CLng(txt_Filial.Text), CLng(txtContaGerencial.Text), CLng(txt_Centro_Custo.Text)))

            ' If the entity is not numeric, only rows with a NULL entity match. Records with and
            ' without an entity are therefore checked separately.
            If IsNumeric(txt_Colaborador.Text) Then
                sSqlWhere.Append(String.Format(" AND (CD_ENTIDADE = {0})", CLng(txt_Colaborador.Text)))
            Else
                sSqlWhere.Append(" AND (CD_ENTIDADE IS NULL)")
            End If

            With Tb_Aux
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so that RecordCount gives the real row count the
                ' loop test below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With Tb_Aux
                sSql = String.Format("SELECT * FROM DBO.SEL_RECEITA_REALIZAR {0}", sSqlWhere.ToString())
                .Open(sSql, , 2, 2)

                sSql = String.Empty

                If Tb_Aux.RecordCount > 0 Then
                    While Not Tb_Aux.EOF
                        ' Skips the record currently being edited, compared as trimmed text, so
                        ' that saving an existing record does not count as overlapping itself.
                        If Trim(txt_Codigo.Text) <> Trim(Tb_Aux.Fields("CD_ID").Value) Then
                            ' An overlap is found when the typed start is not after the existing
                            ' DT_FIM and the typed end is not before the existing DT_INICIO, bounds
                            ' included. Example: existing 01/03 to 31/03, typed 15/02 to 01/03
                            ' matches because the end equals the existing start.
                            If CDate(txt_DtInicio.Text).CompareTo(CDate(Tb_Aux.Fields("DT_FIM").Value)) <= 0 _
                                       AndAlso CDate(txt_DtFim.Text).CompareTo(CDate(Tb_Aux.Fields("DT_INICIO").Value)) >= 0 Then

                                Dim msgBuilder = New StringBuilder()

                                msgBuilder.AppendLine($"Existe lançamento de receita a realizar no período informado. Lnacamento {Tb_Aux.Fields("CD_ID").Value}")
                                msgBuilder.AppendLine($"Deseja atualizar a Receita a Realizar no lançamento {Tb_Aux.Fields("CD_ID").Value} ?")

                                ' On Yes, the typed value is added to the stored one. For example,
                                ' 1000 stored plus 250 typed gives 1250. Codigo_Pesquisado then
                                ' points Gravar's Localizar call at that record.
                                If (MsgBox(msgBuilder.ToString(), MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                                    AtualizarValorReceitaExistente(Tb_Aux.Fields("CD_ID").Value, CDec(txt_VlReceitaRealizar.Text))
                                    Codigo_Pesquisado = Tb_Aux.Fields("CD_ID").Value
                                End If

                                ' True is returned whether the user answers Yes or No. Either way
                                ' Gravar skips the insert, so no second overlapping row is
                                ' written.
                                retorno = True

                                ' Only the first overlapping record found is handled.
                                Exit While
                            End If
                        End If
                        Tb_Aux.MoveNext()
                    End While
                End If

                .Close()

            End With

            Tb_Aux = Nothing

            Return retorno

        Catch ex As Exception
            ' Closes the recordset on failure, because the normal path closes it only after the
            ' loop.
            Fechar_Recordset(Tb_Aux)
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name)
        End Try

    End Function

    ''' <summary>
    ''' Fetches all records of this type through the IoC context and picks the one whose Codigo
    ''' matches. It adds the amount instead of replacing it, then persists the change. Any exception
    ''' here propagates to the Catch in Verifica_Periodo_Existente.
    ''' </summary>
    Private Sub AtualizarValorReceitaExistente(codigoReceitaARealizar As Integer, valorReceita As Decimal)
        Dim receitaARealizar = _contextoIoc.BuscarTodosRegistros(Of ReceitaARealizar).FirstOrDefault(Function(x) x.Codigo = codigoReceitaARealizar)

        receitaARealizar.ValorReceitaRealizar += valorReceita

        _contextoIoc.Atualizar(receitaARealizar)
    End Sub

    ''' <summary>
    ''' Validates the form, handles overlapping periods, then inserts or updates through TbReceita
    ''' and reloads the saved row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Ends immediately when the save button is disabled.
            If btn_Salvar.Enabled = False Then Exit Sub

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Clears marks left by earlier attempts, so the check below reflects only this
            ' validation.
            frm_Principal.ErrorProvider.Clear()

            If Not IsNumeric(txt_Empresa.Text) Then _
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Filial.Text) Then _
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Trim(txt_DtInicio.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data de Incío é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Trim(txt_DtFim.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "Data de Fim é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_VlReceitaRealizar.Text) Then _
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlReceitaRealizar, "Valor Orçado é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The range check runs only when both texts parse as dates. Equal start and end dates
            ' are accepted; an end before the start marks the start field.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                If CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then _
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' At least one of the account or the cost center is required. This case shows a
            ' message and stops without using the ErrorProvider.
            If String.IsNullOrEmpty(txtContaGerencial.Text) AndAlso String.IsNullOrEmpty(txt_Centro_Custo.Text) Then
                MsgBox("É necessário informar o campo Conta Gerencial ou Centro de Custo", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Any field marked above blocks the save and moves focus to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' When an overlap exists, nothing is written here. The form reloads whatever
            ' Codigo_Pesquisado points to and switches to edit mode.
            If Verifica_Periodo_Existente() Then
                Localizar()
                Alterar()
                txt_Codigo.Select()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbReceita

                ' If no row is loaded, the recordset is opened on the table with a cost-center-0
                ' filter only to obtain an updatable recordset for AddNew. When Localizar has
                ' opened it, the loaded row is edited in place.
                If .State = 0 Then
                    Dim sSql As New System.Text.StringBuilder

                    sSql.Append("SELECT * FROM DBO.TBL_RECEITA_REALIZAR WHERE (CD_CENTRO_CUSTO = 0) ")

                    .Open(sSql.ToString(), , 2, 2)

                    sSql.Clear()
                End If

                ' A non-numeric lbl_Cod means a new record. CD_USUARIO is set only on insert,
                ' while CD_USUARIOAT is set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                ' A blank account is stored as NULL, but a blank cost center is stored as 0,
                ' matching the filter used above.
                If Not String.IsNullOrEmpty(txtContaGerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txtContaGerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If

                If String.IsNullOrEmpty(txt_Centro_Custo.Text) Then
                    .Fields("CD_CENTRO_CUSTO").Value = 0
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                End If

                .Fields("DT_INICIO").Value = CDate(txt_DtInicio.Text)
                .Fields("DT_FIM").Value = CDate(txt_DtFim.Text)
                ' The value is stored through CDbl, while AtualizarValorReceitaExistente works in
                ' Decimal.
                .Fields("VL_RECEITA_REALIZAR").Value = CDbl(txt_VlReceitaRealizar.Text)
                ' The update timestamp comes from the server clock rather than the local machine.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_Colaborador.Text) Then
                    .Fields("CD_ENTIDADE").Value = txt_Colaborador.Text
                Else
                    .Fields("CD_ENTIDADE").Value = DBNull.Value
                End If

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new record, the generated identity is read back so that Localizar can load the
            ' row just inserted.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_RECEITA_REALIZAR")

            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Cancels the pending edit only when the recordset is open and positioned on a row, so
            ' a failed save does not leave changes pending.
            If TbReceita.State = 1 AndAlso Not TbReceita.BOF AndAlso Not TbReceita.EOF Then TbReceita.CancelUpdate()
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record named by Codigo_Pesquisado into the form. It also computes the used amount
    ''' and the balance from the cost-center costs in the date range.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means there is nothing to load, for example when the user answered No to the
            ' overlap prompt.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbReceita

                Dim sSql As New System.Text.StringBuilder

                ' Reopening leaves TbReceita holding this single row, which the next Gravar edits
                ' in place.
                If .State = 1 Then .Close()

                sSql.Append(String.Format("SELECT * FROM DBO.SEL_RECEITA_REALIZAR WHERE (CD_ID = {0}) ", Codigo_Pesquisado))

                .Open(sSql.ToString(), , 2, 2)

                ' Reset right after the query, so a later call does not reload the same record by
                ' accident.
                Codigo_Pesquisado = 0

                sSql.Clear()

                ' When no row is found, the loading indicator is closed and the fields keep their
                ' previous contents.
                If .RecordCount <= 0 Then
                    Call Loading_Fim()
                    Exit Sub
                End If

                ' Each IsNumeric or IsDate guard leaves the current text unchanged when the column
                ' is NULL.
                If IsNumeric(.Fields("CD_ID").Value) Then txt_Codigo.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value

                If IsDate(.Fields("DT_INICIO").Value) Then _
                txt_DtInicio.Text = .Fields("DT_INICIO").Value

                If IsDate(.Fields("DT_FIM").Value) Then txt_DtFim.Text = .Fields("DT_FIM").Value
                If IsNumeric(.Fields("VL_RECEITA_REALIZAR").Value) Then txt_VlReceitaRealizar.Text = .Fields("VL_RECEITA_REALIZAR").Value

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Colaborador.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then txtContaGerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then lblContaGerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                ' The guard tests CD_ENTIDADE but copies DS_ENTIDADE into the label.
                If Not IsDBNull(.Fields("CD_ENTIDADE").Value) Then lbl_Colaborador.Text = .Fields("DS_ENTIDADE").Value

            End With

            ' The used amount starts at 0, so the balance equals the full value when the service
            ' returns Nothing.
            txt_VlUsado.Text = 0

            ' Sums ValorCusto over the cost center's costs for the period. For example, a value of
            ' 1000 with costs of 300 and 200 gives used 500 and balance 500. The service is called
            ' twice, once for the test and once for the sum. CInt throws on a blank cost center,
            ' which lands in the Catch.
            If _custosDesdobradosServico.BuscarCustosDesdobradosReceita(CInt(txt_Centro_Custo.Text), CDate(txt_DtInicio.Text), CDate(txt_DtFim.Text)) IsNot Nothing Then
                txt_VlUsado.Text = _
                _custosDesdobradosServico.BuscarCustosDesdobradosReceita(CInt(txt_Centro_Custo.Text),
                                                                                            CDate(txt_DtInicio.Text),
                                                                                            CDate(txt_DtFim.Text)).CustosDesdobrados.Sum(Function(y) y.ValorCusto)
            End If

            ' The balance is the planned value minus the used amount and can be negative when
            ' costs exceed it.
            txt_VlSaldo.Text = CDec(txt_VlReceitaRealizar.Text) - CDec(txt_VlUsado.Text)

            ' Records the active control's text after the fields are refilled.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(4)

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name)
        End Try

    End Sub

End Class
