' Keeps one third-party production order in step with the database through ADO recordsets on the
' shared connection CnBanco. Gravar checks the fields and writes through TbOrdem_Producao, then
' hands the record's key to Localizar through Codigo_Pesquisado. Localizar reopens
' TbOrdem_Producao on the SEL_ view, fills the controls and joined descriptions, and then runs
' Carrega_Totais_NF for the item count. Novo resets the form, and Cancela_Ordem_Producao changes
' the status inside a transaction and reloads through the same path. Atualiza_Ficha_Tecnica writes
' average costs of the order's produced materials into their technical sheets.
Imports System.Reflection
Imports System.Threading
Imports ADODB

Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns silently while the Save button is disabled, so Novo can call it without checking the
    ''' form state first.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Not (btn_Salvar.Enabled) Then
                Exit Sub
            End If

            ' Sending Tab moves focus out of the current control, so its leave handling runs
            ' before the checks below read the text boxes.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Failed checks only mark the control on the shared ErrorProvider and do not exit. The
            ' combined check further down decides whether saving stops.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEntrada.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The day-limit check runs only for a parseable date. When it returns False, saving
            ' stops here without any message from this method.
            If IsDate(txt_DtEntrada.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEntrada.Text) Then
                    Exit Sub
                End If
            End If

            ' If any flagged error is still set, focus moves to the offending control and nothing
            ' is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbOrdem_Producao

                Dim _Filtro As String = "'"

                ' A closed recordset means no record is loaded. It is opened on the base table
                ' with a filter on entry code 0, as a dynamic, pessimistic target for AddNew. When
                ' it is already open, it holds the row Localizar read from the view, and the
                ' fields below overwrite that row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    _Filtro = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS WHERE (CD_ENTRADA = 0)"
                    .Open(_Filtro, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    _Filtro = String.Empty

                End If


                ' A non-numeric code label marks a new record. Only then does AddNew run and set
                ' the creating user and origin 0, so these are never rewritten on later edits.
                If Not IsNumeric(lbl_Cod.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("DT_ENTRADA").Value = txt_DtEntrada.Text
                ' A non-numeric document number is stored as NULL rather than as text.
                .Fields("NR_DOCUMENTO").Value = IIf(IsNumeric(txt_Nr_Documento.Text), txt_Nr_Documento.Text, DBNull.Value)
                .Fields("CD_STATUS").Value = 1
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new key comes from Busca_Identity. Both branches reload through
            ' Localizar, which replaces the base-table recordset with the view and fills the
            ' joined labels.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ORDEM_PRODUCAO_TERCEIROS")
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is adStateOpen. The pending edit is cancelled only when the recordset is
            ' open and positioned on a row, because CancelUpdate needs a current record.
            If TbOrdem_Producao.State = 1 AndAlso Not TbOrdem_Producao.BOF AndAlso Not TbOrdem_Producao.EOF Then TbOrdem_Producao.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado into the form. It consumes that key,
    ''' resetting it to 0 once the query has run.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means no key was requested, so the form is left untouched.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim _Filtro As String = ""

            ' ADO raises an error when Open is called on an already open recordset, so any earlier
            ' cursor is closed first.
            If TbOrdem_Producao.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbOrdem_Producao.Close()
            End If

            Call Loading_Principal(True)

            ' The key is concatenated into the SQL, for example 57 gives WHERE (CD_ENTRADA = 57).
            ' It is reset to 0 right after, so a later call without a new key exits early.
            _Filtro = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS WHERE (CD_ENTRADA = " & Codigo_Pesquisado & ")"
            TbOrdem_Producao.Open(_Filtro, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Codigo_Pesquisado = 0
            _Filtro = String.Empty

            ' When the count is zero or less, loading stops and the controls keep their previous
            ' contents.
            If TbOrdem_Producao.RecordCount <= 0 Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            With TbOrdem_Producao

                ' Each field is copied only when it holds a usable value. A NULL column leaves the
                ' control's earlier text in place.
                If IsNumeric(.Fields("CD_ENTRADA").Value) Then
                    lbl_Cod.Text = .Fields("CD_ENTRADA").Value
                End If

                If IsNumeric(.Fields("CD_ENTRADA").Value) Then
                    txt_Codigo.Text = .Fields("CD_ENTRADA").Value
                End If

                If IsNumeric(.Fields("CD_STATUS").Value) Then
                    ed_Status.Text = .Fields("CD_STATUS").Value
                End If

                If IsNumeric(.Fields("CD_CLIENTE").Value) Then
                    txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                End If

                If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                    txt_Nr_Documento.Text = .Fields("NR_DOCUMENTO").Value
                End If

                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    ed_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_ENTRADA").Value) Then
                    txt_DtEntrada.Text = .Fields("DT_ENTRADA").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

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

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                    lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                End If

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                Call Loading_Principal(False)

            End With

            ' Unless either form-name variable equals CHAMOU_CADASTRO, the active control's text
            ' is stored in Variaveis.txt_DescCampo.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then
                    Variaveis.txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' Carrega_Totais_NF reads lbl_Cod, so it must run after the label has been filled
            ' above. Button mode 4 is applied afterwards.
            Call Carrega_Totais_NF()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' With Comando 0, the Novo button must be enabled, and the user is offered a save first. With
    ''' Comando 2, the recordset is closed so the next Gravar starts from the base table and
    ''' inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not (btn_Novo.Enabled) Then
                    Exit Sub
                End If

                ' When Editar is disabled, the user is asked to save first. Answering No drops the
                ' unsaved changes.
                If Not (btn_Editar.Enabled) Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If

                End If

            End If

            If Comando = 2 Then
                If TbOrdem_Producao.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbOrdem_Producao.Close()
                End If
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' A blank or non-numeric item count is shown as 0.
            If Not IsNumeric(ed_NrItens.Text) Then
                ed_NrItens.Text = 0
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Counts the consumption items for the code in lbl_Cod and shows the count in ed_NrItens. If
    ''' the label is empty, the SQL is malformed and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Try

            Dim _Filtro As String

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Ordem de Produção."
            Application.DoEvents()

            With TbOrdem_Producao_Total

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' COUNT returns 0 rather than NULL for no rows, so the count field always holds a
                ' number.
                _Filtro = "SELECT ISNULL(COUNT(CD_ITEM),0) AS NR_ITENS FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " + lbl_Cod.Text + ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrdem_Producao_Total, _Filtro)
                _Filtro = String.Empty

            End With

            With TbOrdem_Producao_Total
                ' Requery runs the query again before the count is read.
                .Requery()
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Takes each produced material of this order. For a material that has a technical sheet, it
    ''' waits for any pending cost and writes its average cost into the sheet. The SQL computes a
    ''' per-unit cost, for example 500 / 20 = 25, but that value is replaced by Busca_CustoMedio
    ''' before each UPDATE.
    ''' </summary>
    Private Sub Atualiza_Ficha_Tecnica()
        Dim Tb_Itens_Nota As New ADODB.Recordset
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos da Nota Fiscal."
            Application.DoEvents()

            Dim _Filtro As String = ""

            With Tb_Itens_Nota
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount the real number of rows.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                _Filtro = "SELECT CD_MATERIAL, (VL_TOTAL_CUSTO_CONSUMO / NR_QUANTIDADE_PRODUZIDA) AS VL_TOTAL_CUSTO_CONSUMO FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Itens_Nota, _Filtro)
                _Filtro = String.Empty

                If .RecordCount > 0 Then

                    Dim _Vl_Custo As String = "0"
                    Dim _CustoPendente As Long

                    While Not .EOF

                        _Vl_Custo = .Fields("VL_TOTAL_CUSTO_CONSUMO").Value
                        frm_Principal.st_Status.Text = "Aguarde... Verificando de Produto Produzido Possui Ficha Técnica."
                        Application.DoEvents()

                        ' Only materials present as CD_MATERIAL_FICHA_TECNICA are updated. Others
                        ' are skipped.
                        If Busca_Count("TBL_MATERIAIS_FICHA_TECNICA", "CD_MATERIAL_FICHA_TECNICA = " & .Fields("CD_MATERIAL").Value) > 0 Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Ficha Técnica."
                            Application.DoEvents()

                            _CustoPendente = 0
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Pendente Produto."
                            Application.DoEvents()

                            ' Polls once a second while a cost is pending, up to
                            ' Nr_Segundos_Servidor_Aplicacao tries. With 30, it waits at most
                            ' about 30 s on the UI thread, then continues with whatever average is
                            ' available.
                            While Get_Custo_Pendente(.Fields("CD_MATERIAL").Value)
                                If _CustoPendente >= Nr_Segundos_Servidor_Aplicacao Then
                                    Exit While
                                End If

                                Thread.Sleep(1000)
                                _CustoPendente += 1
                            End While

                            _Vl_Custo = Busca_CustoMedio(.Fields("CD_MATERIAL").Value, Codigo_Filial)

                            ' CStr follows the current culture, so a decimal comma becomes a
                            ' period for the SQL literal. For example, 12,5 is written as 12.5.
                            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = " + Replace(CStr(CDbl(_Vl_Custo)), ",", ".") + " WHERE CD_MATERIAL_FICHA_TECNICA = " & .Fields("CD_MATERIAL").Value)

                        End If

                        .MoveNext()

                    End While

                    ' Shown whenever the order has produced rows, even if none had a technical
                    ' sheet.
                    Call MsgBox("Foram Atualizados o Valores de Custo da Ficha Técnica dos Produtos Produzidos!", MsgBoxStyle.Information, My.Application.Info.Title)

                End If

                .Close()

            End With

            Tb_Itens_Nota = Nothing

        Catch ex As Exception

            ' On failure, the local recordset is closed before the error is reported.
            Fechar_Recordset(Tb_Itens_Nota)

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Cancels the loaded order by setting its status from 2 to 4 inside a transaction, then
    ''' reloads the form.
    ''' </summary>
    Private Sub Cancela_Ordem_Producao()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' Only status 2 may be cancelled. The text is compared with the number 2, so for
            ' example "3" is rejected with a message.
            If ed_Status.Text <> 2 Then

                Call MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub

            End If

            If MsgBox("Confirma Cancelar Ordem de Produção?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Produção."
            Application.DoEvents()

            ' If the transaction cannot start, nothing is updated.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_TERCEIROS SET CD_STATUS = 4 WHERE CD_ENTRADA = " + lbl_Cod.Text)

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception

            ' The rollback is attempted, and its own failure is swallowed so Trata_Erros still
            ' reports the original error.
            Try : Call Transacao_Cancelar(Me) : Catch : End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

End Class
