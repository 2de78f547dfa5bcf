' Saves, loads and clears budgeted cost entries on this form through the shared ADO recordset
' TbCentroCusto. An entry holds empresa, filial, a conta gerencial and/or centro de custo, a
' period and a value. Gravar validates the fields and asks VerificaLancamentoExistenteNoPeriodo
' whether an entry with the same keys overlaps the period. It then inserts or updates through
' TbCentroCusto and reloads the saved row with Localizar. Localizar reads the row chosen by
' Codigo_Pesquisado from the SEL_CUSTOS_ORCADOS view, leaves TbCentroCusto on that row for a later
' update, and computes the used and remaining amounts, while Novo resets the form and may offer to
' save first.
Imports System.Text

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Custos_Orcados
    Inherits Form

    ''' <summary>
    ''' Runs only while btn_Salvar is enabled. Field errors are collected on the shared
    ''' ErrorProvider and checked together, except the account-or-cost-center rule, which stops at
    ''' once with a message. Whether a row is inserted or updated depends on lbl_Cod: a non-numeric
    ''' value means insert.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Not btn_Salvar.Enabled Then Exit Sub
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Cleared first so that Verifica_ErrorProvider below only sees errors set during this
            ' call.
            frm_Principal.ErrorProvider.Clear()

            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_DtInicio.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data de Incío é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_DtFim.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "Data de Fim é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_VlOrcado.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlOrcado, "Valor Orçado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' At least one of the two must be filled; this exits without checking the
            ' ErrorProvider, so other field errors are not shown in the same pass.
            If String.IsNullOrEmpty(txtContaGerencial.Text) AndAlso String.IsNullOrEmpty(txt_Centro_Custo.Text) Then
                MsgBox("É necessário informar o campo Conta Gerencial ou Centro de Custo", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The order check runs only when both texts parse as dates, and the error goes on the
            ' start field: a start of 10/02 with an end of 01/02 is rejected, while equal dates
            ' pass.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                If CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            Else
                ' -1 means the overlap check failed and was already reported, so nothing is saved.
                ' A positive ID for a new entry (empty txt_Codigo) means the typed values are not
                ' inserted; the form instead loads whatever Codigo_Pesquisado now holds and
                ' switches to edit. When an existing entry is being edited, the save goes on
                ' regardless of the result.
                Dim Lancamento_Existente As Integer = VerificaLancamentoExistenteNoPeriodo()
                If Lancamento_Existente < 0 Then Exit Sub
                If Lancamento_Existente > 0 AndAlso String.IsNullOrEmpty(txt_Codigo.Text) Then
                    Me.Localizar()
                    Me.Alterar()
                    txt_Codigo.Select()
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                    Application.DoEvents()
                    Loading_Inicia(False)

                    With TbCentroCusto
                        ' After Localizar has run, TbCentroCusto is still open on the loaded row
                        ' of SEL_CUSTOS_ORCADOS, so the field writes below update that row. Only
                        ' when it is closed is it opened here on the table, giving AddNew a
                        ' writable recordset.
                        If (.State = ADODB.ObjectStateEnum.adStateClosed) Then
                            Dim sSQL As New StringBuilder
                            sSQL.Append("SELECT * FROM DBO.TBL_CUSTOS_ORCADOS WHERE (CD_CENTRO_CUSTO = 0)")
                            .Open(sSQL.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            sSQL.Clear()
                        End If
                        ' CD_USUARIO is set only on insert, while CD_USUARIOAT is written on every
                        ' save.
                        If Not IsNumeric(lbl_Cod.Text) Then
                            TbCentroCusto.AddNew()
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                        End If
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                        .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                        .Fields("CD_FILIAL").Value = txt_Filial.Text

                        ' An empty account is stored as NULL, so clearing it on an edit removes
                        ' the stored one.
                        If Not String.IsNullOrEmpty(txtContaGerencial.Text) Then
                            .Fields("CD_CONTA_GERENCIAL").Value = txtContaGerencial.Text
                        Else
                            .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                        End If

                        ' An empty cost center is stored as 0, not NULL; Localizar treats 0 as no
                        ' cost center and leaves the box blank.
                        If Not String.IsNullOrEmpty(txt_Centro_Custo.Text) Then
                            .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                        Else
                            .Fields("CD_CENTRO_CUSTO").Value = 0
                        End If

                        .Fields("DT_INICIO").Value = CDate(txt_DtInicio.Text)
                        .Fields("DT_FIM").Value = CDate(txt_DtFim.Text)
                        .Fields("VL_ORCADO").Value = CDbl(txt_VlOrcado.Text)
                        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                        If Not String.IsNullOrWhiteSpace(txt_Colaborador.Text) Then
                            .Fields("CD_ENTIDADE").Value = txt_Colaborador.Text
                        Else
                            .Fields("CD_ENTIDADE").Value = DBNull.Value
                        End If

                        ' Update sends the insert or update; a failure here falls to the Catch,
                        ' which cancels the pending edit.
                        .Update()
                    End With
                    frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                    ' For an insert, the new key is read back with Busca_Identity and shown in
                    ' lbl_Cod.
                    If Not IsNumeric(lbl_Cod.Text) Then                         'INSERT
                        lbl_Cod.Text = Busca_Identity("TBL_CUSTOS_ORCADOS")
                    End If

                    Codigo_Pesquisado = lbl_Cod.Text                            'ATRIBUI O Cod AO Pesquisado PARA MOSTRAR O REGISTRO SALVO
                    ' Reloading reopens TbCentroCusto on the saved row, so lookup descriptions and
                    ' the used and balance values are refreshed.
                    Localizar()
                    frm_Principal.st_Status.Text = "Pronto."
                End If
            End If
        Catch ex As Exception
            ' State 1 is adStateOpen; a pending AddNew or edit is cancelled only when the
            ' recordset is open and on a row, so the next save does not carry over half-written
            ' fields.
            If TbCentroCusto.State = 1 AndAlso Not TbCentroCusto.BOF AndAlso Not TbCentroCusto.EOF Then TbCentroCusto.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
                         Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when Codigo_Pesquisado is 0, and sets it back to 0 right after the query, so
    ''' each value stored there is loaded once.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbCentroCusto
                Dim sSQL As New StringBuilder

                ' Always reopened, replacing whatever Gravar had open, so TbCentroCusto ends on
                ' this row for the next update.
                If (.State = ADODB.ObjectStateEnum.adStateOpen) Then .Close()
                sSQL.Append(String.Format("SELECT * FROM DBO.SEL_CUSTOS_ORCADOS WHERE CD_ID = {0} ", Codigo_Pesquisado))
                .Open(sSQL.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0
                sSQL.Clear()

                ' When no row matches, the form fields are left as they were.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is copied only when its value has the expected type, so a NULL column
                ' leaves the box's previous text in place.
                If IsNumeric(.Fields("CD_ID").Value) Then txt_Codigo.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value

                ' Skips 0, the value Gravar stores when no cost center was typed.
                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then
                    If .Fields("CD_CENTRO_CUSTO").Value <> 0 Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                End If

                If IsDate(.Fields("DT_INICIO").Value) Then txt_DtInicio.Text = .Fields("DT_INICIO").Value
                If IsDate(.Fields("DT_FIM").Value) Then txt_DtFim.Text = .Fields("DT_FIM").Value
                If IsNumeric(.Fields("VL_ORCADO").Value) Then txt_VlOrcado.Text = .Fields("VL_ORCADO").Value

                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then txtContaGerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Colaborador.Text = .Fields("CD_ENTIDADE").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The DS_ columns are descriptions supplied by the view, shown in the labels next
                ' to their codes.
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then lblContaGerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Colaborador.Text = .Fields("DS_ENTIDADE").Value
            End With

            ' The used amount is the sum of ValorCusto over the split costs returned for the cost
            ' center and period, and it stays 0 when the service returns Nothing. The service is
            ' called twice with the same arguments.
            txt_VlUsado.Text = 0
            If _custosDesdobradosServico.BuscarCustosDesdobrados(txt_Centro_Custo.Text, txt_DtInicio.Text, txt_DtFim.Text) IsNot Nothing Then
                txt_VlUsado.Text = _custosDesdobradosServico.BuscarCustosDesdobrados(txt_Centro_Custo.Text, txt_DtInicio.Text, txt_DtFim.Text).CustosDesdobrados.Sum(Function(X) X.ValorCusto)
            End If

            ' The balance is budgeted minus used: 1000 budgeted and 350 used gives 650, and
            ' spending above the budget gives a negative result.
            txt_VlSaldo.Text = CDec(txt_VlOrcado.Text) - CDec(txt_VlUsado.Text)

            If Not ActiveControl Is Nothing Then txt_DescCampo = ActiveControl.Text

            Controla_Botoes(4)
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Comando 0, nothing happens while btn_Novo is disabled, and when btn_Editar is disabled
    ''' the user may save first through Gravar. With Comando 2 the recordset is closed. Every path
    ''' that does not exit then resets the fields and buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte) 'Se Comando = 0 chamou de btn_Novo; 1 chamou de btn_Cancelar; 2 Chamou de Me.Fechar
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' With the recordset closed, the next Gravar opens it afresh on the table.
                If TbCentroCusto.State = ADODB.ObjectStateEnum.adStateOpen Then TbCentroCusto.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
                         Me.Name, Nothing)
        End Try
    End Sub

#Region "Auxiliares"

    ''' <summary>
    ''' Returns the CD_ID of the first stored entry whose period overlaps the one typed, 0 when
    ''' there is none or the check is skipped, and -1 when the check fails.
    ''' </summary>
    Private Function VerificaLancamentoExistenteNoPeriodo() As Integer

        ' Uses its own recordset, separate from TbCentroCusto, so the check does not move the
        ' form's current row.
        Dim rst As New ADODB.Recordset

        Try
            ' The check runs only when both account and cost center are filled; with just one of
            ' them, 0 is returned and the save goes on as if nothing overlapped.
            If txt_Centro_Custo.Text = "" OrElse txtContaGerencial.Text = "" Then
                Return 0
            End If

            ' These values are placed directly into the SQL text as numbers, so the check is
            ' skipped with 0 unless all four are numeric.
            If Not IsNumeric(txt_Empresa.Text) OrElse Not IsNumeric(txt_Filial.Text) OrElse
               Not IsNumeric(txtContaGerencial.Text) OrElse Not IsNumeric(txt_Centro_Custo.Text) Then
                Return 0
            End If

            Dim selecao As String = String.Empty
            Dim where As New StringBuilder
            Dim result As Integer = 0
            where.Append(String.Format(" WHERE (CD_EMPRESA = {0}) AND (CD_FILIAL = {1}) AND (CD_CONTA_GERENCIAL = {2})  AND (CD_CENTRO_CUSTO = {3}) ", txt_Empresa.Text, txt_Filial.Text, txtContaGerencial.Text, txt_Centro_Custo.Text))

            ' A numeric colaborador limits the match to that entity; otherwise only entries with
            ' no entity count, so entries for different entities never match each other.
            If IsNumeric(txt_Colaborador.Text) Then
                where.Append(String.Format(" AND (CD_ENTIDADE = {0})", txt_Colaborador.Text))
            Else
                where.Append(" AND (CD_ENTIDADE IS NULL)")
            End If
            With rst
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the test
                ' below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                selecao = String.Format("SELECT * FROM DBO.SEL_CUSTOS_ORCADOS {0}", where.ToString)
                .Open(selecao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                selecao = String.Empty

                If rst.RecordCount > 0 Then
                    Do While Not rst.EOF
                        ' The entry being edited is skipped so it never conflicts with itself; for
                        ' a new entry txt_Codigo is empty, so every row is compared.
                        If Trim(txt_Codigo.Text) <> Trim(rst.Fields("CD_ID").Value) Then
                            ' Overlap means the new start is not after the stored end and the new
                            ' end is not before the stored start, with both ends inclusive. For
                            ' example, a stored range of 01/01 to 31/01 and a new range of 15/01 to
                            ' 15/02 match, and so does a new range of 15/12 to 15/02 around it.
                            If CDate(txt_DtInicio.Text) <= CDate(rst.Fields("DT_FIM").Value) AndAlso
                        CDate(txt_DtFim.Text) >= CDate(rst.Fields("DT_INICIO").Value) Then
                                ' Only the first overlapping row is handled. Its ID is returned
                                ' whether or not the user agrees. On Yes the typed value is added
                                ' to the stored one (500 stored plus 200 typed becomes 700), and
                                ' that ID is set as the one to load.
                                result = CInt(rst.Fields("CD_ID").Value)
                                Dim msg As New StringBuilder
                                msg.AppendLine($"Existe lançamento para Centro de Custo no período informado.")
                                msg.AppendLine($"Lançamento {rst.Fields("CD_ID").Value}")
                                msg.AppendLine("")
                                msg.AppendLine($"Deseja atualizar valor do lançamento {rst.Fields("CD_ID").Value}?")

                                If MsgBox(msg.ToString, MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    rst.Fields("VL_ORCADO").Value += CDbl(txt_VlOrcado.Text)
                                    Variaveis.Codigo_Pesquisado = rst.Fields("CD_ID").Value
                                    rst.Update()
                                End If

                                Exit Do
                            End If
                        End If
                        .MoveNext()
                    Loop
                End If
                .Close()
                rst = Nothing
            End With
            Return result
        Catch ex As Exception
            ' On any failure the recordset is closed, and the -1 returned makes Gravar stop
            ' without saving.
            Fechar_Recordset(rst)
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
                         Me.Name, Nothing)
            Return -1
        End Try
    End Function

#End Region

End Class
