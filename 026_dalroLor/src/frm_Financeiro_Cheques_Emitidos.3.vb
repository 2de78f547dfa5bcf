' Maintains issued bank cheques on a Windows Forms screen: it loads, creates, edits, copies,
' deletes and prints one cheque at a time in TBL_FINANCEIRO_CHEQUES_EMITIDOS. Localizar opens the
' form-level recordset TbChequeEmitidos on the chosen row with a pessimistic lock, and Gravar
' writes the screen fields back through that same recordset, or through an empty one when none is
' open. Other routines hand a record code to Localizar through the shared Codigo_Pesquisado, which
' Localizar consumes and resets to 0. Edit and delete are refused when the accounting period is
' closed, and may be refused when the cheque is linked to a payable-title settlement.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the issued cheque CD_LANCAMENTO = Codigo_Pesquisado into the screen (the fields Gravar
    ''' writes), keeping its recordset open for Gravar; the payee's name comes from
    ''' SEL_FINANCEIRO_CHEQUES_EMITIDOS.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero code means nothing was requested, so the screen keeps whatever it shows.
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' A different record starts without a baseline, so its first load writes no history.
            If lbl_Cod.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim Codigo As Long = CLng(Codigo_Pesquisado)
            ' The shared request is cleared before the query runs, so it is consumed even when the
            ' row is missing or the query fails.
            Codigo_Pesquisado = 0

            Dim Comando As New ADODB.Command
            Comando.ActiveConnection = ConexaoBd.CnBanco
            Comando.CommandText = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS WHERE (CD_LANCAMENTO = ?)"
            ' The code is passed as a bound adBigInt parameter instead of being concatenated into
            ' the SQL text.
            Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, Codigo))
            With TbChequeEmitidos
                ' TbChequeEmitidos is reused across loads, so the previous row's recordset must be
                ' closed before it can be reopened.
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' The recordset stays open with a dynamic, pessimistically locked cursor so that
                ' Gravar can change this row through it with Update.
                .Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' When no row matches, the method leaves with the screen as it was; the Finally
                ' block still runs Loading_Fim.
                If .RecordCount <= 0 Then Exit Sub
                ' A NULL column leaves the control's text unchanged, so optional columns such as
                ' DT_BAIXA keep whatever the control already held.
                Dim Ler = Sub(Campo As Control, Coluna As String)
                              If Not IsDBNull(TbChequeEmitidos.Fields(Coluna).Value) Then Campo.Text = CStr(TbChequeEmitidos.Fields(Coluna).Value)
                          End Sub
                Ler(txt_Codigo, "CD_LANCAMENTO") : Ler(lbl_Cod, "CD_LANCAMENTO")
                Ler(txt_Entidade, "CD_ENTIDADE") : Ler(txt_Filial, "CD_FILIAL")
                Ler(txt_Conta_Corrente, "CD_CONTA_CORRENTE") : Ler(txt_Conta_Corrente_Transferencia, "CD_CONTA_CORRENTE_TRANSFERENCIA")
                Ler(txt_Historico, "CD_HISTORICO") : Ler(txt_DtBomPara, "DT_BOMPARA") : Ler(txt_DtBaixa, "DT_BAIXA")
                Ler(txt_DtLancamento, "DT_EMISSAO") : Ler(txt_Nominal, "DS_NOMINAL") : Ler(txt_Utilizacao, "DS_UTILIZACAO")
                Ler(lbl_ValorExtenso, "DS_VALOR_EXTENSO") : Ler(txt_Documento, "NR_DOCUMENTO") : Ler(txt_OBS, "DS_OBS")
                Ler(txt_VlCheque, "VL_CHEQUE")
                ' X_BAIXADO is used directly as the combo index, which matches Gravar storing
                ' cmb_Baixado.SelectedIndex; index 1 is the settled state that Gravar checks.
                If IsNumeric(.Fields("X_BAIXADO").Value) Then cmb_Baixado.SelectedIndex = Convert.ToInt32(.Fields("X_BAIXADO").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()
            ' The payee's description comes from the SEL_ view rather than the table, which only
            ' stores CD_ENTIDADE.
            Dim Nome = Executar_Consulta("SELECT DS_ENTIDADE FROM DBO.SEL_FINANCEIRO_CHEQUES_EMITIDOS WHERE (CD_LANCAMENTO = ?)", Codigo)
            If Not Nome.EOF AndAlso Not IsDBNull(Nome.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = Nome.Fields("DS_ENTIDADE").Value
            Nome.Close()

            ' The focused control's text is captured only after all fields are filled, so the
            ' captured value is the freshly loaded one.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            ' State 4 is the loaded-record state; Alterar returns to the same state when an edit
            ' is blocked.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Loading_Fim runs on every exit path of the Try, including the not-found exit and the
            ' early exit on a zero code.
            Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>Clears the screen for a new cheque: 0 from the buttons (offers to save an edit), 2 after a delete (closes the recordset).</summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' Only the button path offers to save; the delete path (2) skips the prompt because
            ' the row it would save is already gone.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar button is read here, as in Relatorio, as the screen holding
                ' changes that Gravar could store.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            If Comando = 2 Then
                ' Closing the recordset after a delete makes the next Gravar open the empty
                ' CD_LANCAMENTO = 0 set and insert a new row instead of updating the deleted one.
                If TbChequeEmitidos.State = ObjectStateEnum.adStateOpen Then TbChequeEmitidos.Close()
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "DECLARAÇÕES"

#End Region

#Region "ROTINAS"
    ''' <summary>
    ''' Turns a screen number into SQL literal text: CDec parses it with the current culture and the
    ''' result is written with a point decimal separator, so pt-BR "1.234,50" becomes "1234.50".
    ''' Non-numeric text throws, and each caller's Catch reports the error.
    ''' </summary>
    Private Function Numero_Sql(Texto As String) As String
        Return CDec(Texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Copiar_Registro()
        Try
            ' Copying needs a saved source row, so an unsaved screen is refused.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' The copy's emission date is computed by LancamentoServico from the source record
            ' according to the accounting period; it is not copied from the source's DT_EMISSAO.
            Dim LancamentoOriginal As Date = New LancamentoServico(Of ChequeEmitido)(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text)) _
            .RetornarDataEmissaoConformePeriodoContabil

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."

            Application.DoEvents()

            Dim db = ConexaoBd.CnBanco

            ' INSERT…SELECT duplicates the row on the server. The current user is stored as both
            ' creator and updater, and both timestamps come from GETDATE(). X_BAIXADO and DT_BAIXA
            ' are not in the column list, so the source's settlement is not carried over.
            db.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS " &
"(  CD_USUARIO,            CD_USUARIOAT,            CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_CONTA_CORRENTE_TRANSFERENCIA, CD_HISTORICO, " &
"DT_BOMPARA, DT_EMISSAO,                                  DS_NOMINAL, DS_UTILIZACAO, DS_VALOR_EXTENSO, NR_DOCUMENTO, DS_OBS, VL_CHEQUE, " &
"DT_ATUALIZACAO, DT_CADASTRO)" &
"SELECT                                          " & Codigo_Usuario & ",  " & Codigo_Usuario &
", CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_CONTA_CORRENTE_TRANSFERENCIA, CD_HISTORICO, DT_BOMPARA, " &
$"CAST('{LancamentoOriginal.ToString("s")}' AS DATE), DS_NOMINAL, DS_UTILIZACAO, DS_VALOR_EXTENSO, NR_DOCUMENTO, " &
"DS_OBS, VL_CHEQUE,  GETDATE(),      GETDATE()       FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS  WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

            ' Busca_Identity supplies the code of the row just inserted, and Localizar then shows
            ' the copy instead of the source.
            Codigo_Pesquisado = Busca_Identity("DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS")
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' An unsaved screen is saved first; if validation stops Gravar, lbl_Cod is still
            ' non-numeric and no report is produced.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report is filtered to the one cheque through its code in the SEL_ view.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CHEQUES_EMITIDOS.CD_LANCAMENTO} = " & lbl_Cod.Text
            frm_Chamou = Me.Name

            ' The report to print is chosen per checking account from its DS_RELATORIO column, so
            ' different accounts can use different cheque layouts.
            Centra_Relatorio(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_RELATORIO", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Numero_Sql(txt_Conta_Corrente.Text), "", ""), "IMPRESSÃO DE CHEQUES.", "Impressão de Cheque")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            ' Both guards run before the buttons change, so a refused edit leaves the screen in
            ' its loaded state.
            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then Exit Sub

            Dim Condicao, X_Count As String

            Condicao = ""
            X_Count = ""

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub

            ' The screen enters edit state (3) before the settlement check, and that check may
            ' move it back to state 4.
            Controla_Botoes(3)

            ' A settlement is matched to this cheque by cheque number and entity, and also by the
            ' account's bank code when that code is numeric.
            Condicao = "NR_CHEQUE = " & Numero_Sql(txt_Documento.Text) & " AND CD_ENTIDADE_CHEQUE = " & Numero_Sql(txt_Entidade.Text) & ""

            ' The link check only runs when the configuration forbids changing cheques tied to a
            ' settlement.
            If Not X_Permite_Exclusao_Cheque_Vinculado_Baixa Then
                X_Count = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_BACEN", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Numero_Sql(txt_Conta_Corrente.Text), "", "")
                If IsNumeric(X_Count) Then Condicao += " AND CD_BACEN_CHEQUE = " & Numero_Sql(X_Count) & ""
                If Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", Condicao) > 0 Then
                    ' A linked cheque is put back to the loaded state (4), but the Salvar button
                    ' is re-enabled after the message.
                    Formata_Campos()
                    Controla_Botoes(4)
                    MsgBox("O Cheque Está Vinculado à Uma Baixa de Título, Impossível Alterar Segundo as Configurações.", MsgBoxStyle.Information, My.Application.Info.Title)
                    btn_Salvar.Enabled = True
                End If
            End If

            If txt_Entidade.Enabled Then txt_Entidade.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' A saved record is reloaded from the database, which discards any edits on
                ' screen; an unsaved one is simply cleared.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            Dim Condicao As String

            Condicao = ""

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub

            ' The settlement-link check applies only to saved records, and only when the
            ' configuration forbids deleting cheques tied to a settlement.
            If Not X_Permite_Exclusao_Cheque_Vinculado_Baixa AndAlso IsNumeric(lbl_Cod.Text) Then
                Condicao = "NR_CHEQUE = " & Numero_Sql(txt_Documento.Text) & " AND CD_ENTIDADE_CHEQUE = " & Numero_Sql(txt_Entidade.Text) & ""
                Dim Cd_Bacen As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_BACEN", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Numero_Sql(txt_Conta_Corrente.Text), "", "")
                If IsNumeric(Cd_Bacen) Then Condicao += " AND CD_BACEN_CHEQUE = " & Numero_Sql(Cd_Bacen) & ""
                If Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", Condicao) > 0 Then
                    MsgBox("Cheque Possui Vínculo à Uma Baixa de Título. Impossível Excluir Segundo as Configurações Financeiras.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            ' A saved record is deleted from the table; an unsaved one only needs the user's
            ' confirmation before the screen is cleared. Both prompts default to No.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_FINANCEIRO_CHEQUES_EMITIDOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Novo(2) closes the recordset that still points at the deleted row.
            Novo(2)
            If txt_Entidade.Enabled Then txt_Entidade.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' TAB moves focus off the field being typed in before the checks read the text boxes.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only flags its control on the shared ErrorProvider. All flags are
            ' evaluated together by Verifica_ErrorProvider below, so the user sees every missing
            ' field at once.
            If Not IsNumeric(txt_Entidade.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Conta_Corrente.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsDate(txt_DtLancamento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtLancamento, "A Data de Transferência é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Documento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Documento, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_VlCheque.Text) OrElse CDbl(txt_VlCheque.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlCheque, "O Valor do Cheque tem que ser maior que zero.", ErrorIconAlignment.MiddleLeft)

            ' A closed period for the emission date stops the save without a message from this
            ' method.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub
            ' For a settled cheque the settlement date is required. Its period is checked by the
            ' settlement date when Nr_Metodo_Periodo_Contabil is 0, and by the registration date
            ' otherwise.
            If cmb_Baixado.SelectedIndex = 1 Then
                If Not IsDate(txt_DtBaixa.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtBaixa, "A Data de Baixa Do Cheque é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                ElseIf Nr_Metodo_Periodo_Contabil = 0 Then
                    If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtBaixa.Text) Then Exit Sub
                Else
                    If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, lbl_DtCadastro.Text) Then Exit Sub
                End If
            End If

            If X_Obrigatorio_CC_TRF Then
                If Not IsNumeric(txt_Conta_Corrente_Transferencia.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente_Transferencia, "Conta Corrente de Transferência é Obrigatória de Acordo com As Configurações.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Condicao, Ds_Conta_Corrente As String

            ' A duplicate cheque is the same document number on the same checking account. When
            ' editing, the record's own code is excluded so it doesn't count as its own duplicate.
            Condicao = "CD_CONTA_CORRENTE = " & Numero_Sql(txt_Conta_Corrente.Text) & " AND NR_DOCUMENTO = " & Numero_Sql(txt_Documento.Text) & ""

            If Trim(txt_Codigo.Text) <> "" Then
                Condicao += " AND CD_LANCAMENTO <> " & Numero_Sql(txt_Codigo.Text) & ""
            End If

            ' A duplicate is only a warning: the user may still save it.
            If Busca_Count("DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS", Condicao) > 0 Then
                Ds_Conta_Corrente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA_CORRENTE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text, "", "")
                If MsgBox("ATENÇÃO!" & vbNewLine & "PARA A CONTA CORRENTE ( " & txt_Conta_Corrente.Text & " - " & Ds_Conta_Corrente & " ) JÁ EXISTE O NÚMERO DO CHEQUE " & txt_Documento.Text & " . DESEJA MESMO ASSIM SALVAR O REGISTRO? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)
            With TbChequeEmitidos
                ' With no open recordset there is no row to update, so an always-empty set (code
                ' 0) is opened to host the AddNew.
                If .State = ObjectStateEnum.adStateClosed Then
                    Dim SQL As String = "Select DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS.*  FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS WHERE (CD_LANCAMENTO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If
                ' A code on screen means Localizar left this row current in the open recordset, so
                ' the same field writes below update it instead of inserting.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    ' The creating user is set only on insert; the updating user is written every
                    ' time.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                ' Optional codes and dates are stored as NULL unless they hold a valid number or
                ' date, so blank fields don't fail the conversion.
                If IsNumeric(txt_Conta_Corrente_Transferencia.Text) Then
                    .Fields("CD_CONTA_CORRENTE_TRANSFERENCIA").Value = txt_Conta_Corrente_Transferencia.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_TRANSFERENCIA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If
                If IsDate(txt_DtBomPara.Text) Then
                    .Fields("DT_BOMPARA").Value = txt_DtBomPara.Text
                Else
                    .Fields("DT_BOMPARA").Value = DBNull.Value
                End If
                If IsDate(txt_DtBaixa.Text) Then
                    .Fields("DT_BAIXA").Value = txt_DtBaixa.Text
                Else
                    .Fields("DT_BAIXA").Value = DBNull.Value
                End If
                .Fields("DT_EMISSAO").Value = txt_DtLancamento.Text
                .Fields("X_BAIXADO").Value = cmb_Baixado.SelectedIndex
                .Fields("DS_NOMINAL").Value = txt_Nominal.Text
                .Fields("DS_UTILIZACAO").Value = txt_Utilizacao.Text
                .Fields("DS_VALOR_EXTENSO").Value = lbl_ValorExtenso.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' The amount is converted here, because the validation above already ensured it is
                ' numeric and greater than zero.
                .Fields("VL_CHEQUE").Value = CDbl(txt_VlCheque.Text)
                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then
                ' After an insert, the new identity is put on screen so the reload below and later
                ' saves target the new row.
                lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS")
                txt_Codigo.Text = lbl_Cod.Text
            End If


            ' When this screen was opened to supply a cheque to a settlement form, the cheque
            ' number, entity and account bank code are written back to that form, and the screen
            ' then reloads and closes itself.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Financeiro_Baixa_Titulos_Baixa"
                        frm_Financeiro_Baixa_Titulos_Baixa.txt_NrCheque.Text = txt_Documento.Text
                        frm_Financeiro_Baixa_Titulos_Baixa.txt_Entidade_Cheque.Text = txt_Entidade.Text
                        frm_Financeiro_Baixa_Titulos_Baixa.txt_Nr_Bacen_Cheque.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_BACEN", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text, "", "")
                    Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_NrCheque.Text = txt_Documento.Text
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Entidade_Cheque.Text = txt_Entidade.Text
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Nr_Bacen_Cheque.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_BACEN", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text, "", "")
                End Select
                Codigo_Pesquisado = lbl_Cod.Text
                txt_DescCampo = ""
                Localizar()
                Close()
            Else
                ' Reloading through Localizar refreshes the timestamps and the payee name and
                ' reopens the locked recordset for the next edit.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' State 1 is adStateOpen. A pending AddNew or field change is cancelled only when the
            ' cursor is on a row, so a failed save doesn't leave half-written values in the
            ' recordset.
            If TbChequeEmitidos.State = 1 AndAlso Not TbChequeEmitidos.BOF AndAlso Not TbChequeEmitidos.EOF Then TbChequeEmitidos.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
End Class
