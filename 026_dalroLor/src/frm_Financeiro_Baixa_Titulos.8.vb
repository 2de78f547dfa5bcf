' When the "Contas a Pagar" tab is active, this handler merges the checked payable installments
' into one new payable title. It first scans the grid for checked rows, refuses if any of them
' already has a payment, and adds up their open balances. It then opens a dialog for the header
' data, which comes back through the shared frm_Nome string. Inside one transaction it inserts the
' header, creates its installments and sets its document number. It then deletes the checked
' installments, plus each source title left with no installments, and rolls everything back if any
' step throws.
Imports System.Globalization
Imports ADODB

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Private Sub btn_GeraCP_Agrupado_Click (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_GeraCP_Agrupado.Click

        Dim Jn_Geral As ADODB.Recordset = Nothing

        Try

            ' Every later step is keyed on the tab caption, so any other tab ends the handler at
            ' once.
            Select Case tab_Titulos.SelectedTab.Text

                Case "Contas a Pagar"
                Case Else
                    Exit Sub
            End Select

            ' The total is kept in a String; each addition converts it to Double, adds, and stores
            ' the result back as text.
            Dim _Valor_Credito As String = 0
            Dim _Documentos As String = ""

            Dim _Codigo_do_Fornecedor As String = ""
            Dim _Codigo_da_Carteira As String = ""
            Dim _Codigo_Forma_Pgto As String = ""
            Dim _Data_de_Emissao As String = ""
            Dim _Data_do_Lancamento As String = ""

            Dim _Codigo_Historico_Debito As String = ""
            Dim _Codigo_Conta_Credito As String = ""

            Dim _Codigo_Lancamento_Gerado As Long

            Select Case tab_Titulos.SelectedTab.Text

                Case "Contas a Pagar"
                    dgv_Contas_APagar.EndEdit()

                    Ds_Contas_APagar.Tables(0).GetChanges()

                    ' A row counts as selected only when X_BAIXAR_CP is non-null and equals 1; the
                    ' same test is repeated in both delete loops below.
                    For I As Integer = 0 To dgv_Contas_APagar.RowCount - 1

                        If Not IsDBNull(dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value) Then

                            If dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value = 1 Then

                                ' Grouping only accepts untouched titles, so a single checked row
                                ' with a paid amount above zero cancels the whole operation before
                                ' anything is written.
                                If CDbl(dgv_Contas_APagar.Rows(I).Cells("VL_PAGAMENTO_CP").Value) > 0 Then
                                    MsgBox("Existem Títulos Selecionados com Baixas!" & vbCrLf & "Procedimento não pode ser realizado.", vbExclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If

                                _Valor_Credito = _Valor_Credito + CDbl(dgv_Contas_APagar.Rows(I).Cells("VL_SALDO_CP").Value)

                                Dim _Valor As Object = dgv_Contas_APagar.Rows(I).Cells("VL_SALDO_CP").Value

                                ' Each entry is document/installment followed by the pt-BR
                                ' currency balance and a semicolon, e.g. document 123, installment
                                ' 2, balance 150.5 gives "123/2 R$ 150,50;".
                                _Documentos = _Documentos & dgv_Contas_APagar.Rows(I).Cells("NR_DOCUMENTO_CP").Value & "/" &
                                dgv_Contas_APagar.Rows(I).Cells("NR_PARCELA_CP").Value &
                                (String.Format(" {0}", Convert.ToDecimal(_Valor).ToString("C", New CultureInfo("pt-BR")))) & ";"

                            End If

                        End If

                    Next

                    ' The list is capped at 4974 characters before it gets the "Gerado Múltiplos
                    ' Títulos: " prefix and is stored in DS_OBS.
                    If _Documentos.Length > 4974 Then
                        _Documentos = _Documentos.Substring(0, 4974)
                    End If

            End Select

            frm_Principal.st_Status.Text = "Aguarde... Gerando Título a Pagar."
            Application.DoEvents()

            ' A total of zero or less means no row was checked (or the balances were all zero), so
            ' nothing is generated.
            If _Valor_Credito <= 0 Then
                MsgBox("Nenhum Título a Baixar.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Nome is shared with the dialog: it goes in as this form's name plus "_CP" and is
            ' read back afterwards, where a blank value is treated as the dialog being cancelled.
            frm_Nome = Me.Name & "_CP"

            Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento)

            If Trim(frm_Nome) = "" Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The reply must hold seven parts in the order supplier, wallet, payment form, issue
            ' date, entry date, history, credit account; fewer parts throw on indexing and land in
            ' the Catch below.
            Dim _Campos As String() = Split(frm_Nome, "#SEPARADOR#")

            _Codigo_do_Fornecedor = _Campos(0)
            _Codigo_da_Carteira = _Campos(1)
            _Codigo_Forma_Pgto = _Campos(2)
            _Data_de_Emissao = _Campos(3)
            _Data_do_Lancamento = _Campos(4)

            _Codigo_Historico_Debito = _Campos(5)
            _Codigo_Conta_Credito = _Campos(6)

            ' Supplier, wallet and payment form must be numeric and both dates parseable; history
            ' and credit account are optional and only written when numeric.
            If Not IsNumeric(_Codigo_do_Fornecedor) Then
                MsgBox("Código do Fornecedor é Obrigatório.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsNumeric(_Codigo_da_Carteira) Then
                MsgBox("Código do Fornecedor é Obrigatório é Obrigatório.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsNumeric(_Codigo_Forma_Pgto) Then
                MsgBox("Código do Fornecedor é Obrigatório é Obrigatório.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not (IsDate(_Data_de_Emissao)) Then
                MsgBox("Data de Emissão é Obrigatório.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not (IsDate(_Data_do_Lancamento)) Then
                MsgBox("Data do Lançamento é Obrigatório.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The default button is No, so pressing Enter declines; this is the last exit before
            ' the database is touched.
            If MsgBox("Confirma Gerar Lançamento a Pagar no Valor Total Selecionado de : " & Format(CDbl(_Valor_Credito), "Standard") & vbCrLf & vbCrLf &
             "O TÍTULO SELECIONADOS SERÃO EXCLUÍDOS DO SISTEMA SENDO IMPOSSÍVEL DESFAZER O PROCESSO.",
             vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If


            _Codigo_Lancamento_Gerado = 0

            Dim Query_SQL As String

            Select Case tab_Titulos.SelectedTab.Text

                Case "Contas a Pagar"
                    If dgv_Contas_APagar.RowCount <= 0 Then
                        Exit Sub
                    End If

                    ' A client-side cursor is used for the insert so the new row's key can be read
                    ' after Update.
                    Jn_Geral = New ADODB.Recordset
                    With Jn_Geral
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The transaction starts only after all validation and the confirmation, so
                    ' earlier exits leave nothing to roll back.
                    If Not Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                    Application.DoEvents()

                    With Jn_Geral

                        If .State = 1 Then
                            .Close()
                        End If

                        ' The filter on CD_LANCAMENTO = 0 just opens the table's columns for
                        ' AddNew; no existing row is meant to be edited.
                        Query_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = 0)"

                        .Open(Query_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        Query_SQL = String.Empty

                        .AddNew()

                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                        .Fields("CD_EMPRESA").Value = Codigo_Empresa

                        .Fields("CD_FORNECEDOR").Value = _Codigo_do_Fornecedor

                        .Fields("CD_FILIAL").Value = Codigo_Filial

                        ' The document number starts at 0 and is replaced by the generated launch
                        ' code once it is known.
                        .Fields("NR_DOCUMENTO").Value = 0
                        .Fields("DS_ESPECIE").Value = "CTR"

                        .Fields("DT_LANCAMENTO").Value = _Data_do_Lancamento
                        .Fields("DT_EMISSAO").Value = _Data_de_Emissao

                        .Fields("CD_CARTEIRA").Value = _Codigo_da_Carteira
                        .Fields("CD_FORMA_PAGAMENTO").Value = _Codigo_Forma_Pgto

                        .Fields("DS_OBS").Value = "Gerado Múltiplos Títulos: " & _Documentos

                        .Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos " _
                        & _Data_de_Emissao

                        .Fields("CD_ORIGEM_DADOS").Value = EnumOrigemDados.Lançado_Manualmente

                        ' The text total is converted back to Double for the stored title value
                        ' and matches the sum of the checked balances.
                        .Fields("VL_TITULO").Value = CDbl(_Valor_Credito)

                        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                        If IsNumeric(_Codigo_Historico_Debito) Then
                            .Fields("CD_HISTORICO").Value = _Codigo_Historico_Debito
                        End If

                        If IsNumeric(_Codigo_Conta_Credito) Then
                            .Fields("CD_CONTA_CREDITO").Value = _Codigo_Conta_Credito
                        End If

                        .Update()

                        ' The key generated by the insert drives both the installment creation and
                        ' the document-number update, so it must be read before anything else uses
                        ' the recordset.
                        _Codigo_Lancamento_Gerado = Jn_Geral.Fields("CD_LANCAMENTO").Value

                        Gerar_Parcelas_CP(_Codigo_Lancamento_Gerado, _Valor_Credito, _Codigo_Forma_Pgto, _Data_de_Emissao)

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                        Application.DoEvents()

                        ' The header's document number is set to its own launch code, e.g. launch
                        ' 5012 gets NR_DOCUMENTO 5012.
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR SET NR_DOCUMENTO = " & _Codigo_Lancamento_Gerado & " WHERE (CD_LANCAMENTO = " & _Codigo_Lancamento_Gerado & ")")

                    End With

            End Select

            Select Case tab_Titulos.SelectedTab.Text

                Case "Contas a Pagar"
                    dgv_Contas_APagar.EndEdit()

                    Ds_Contas_APagar.Tables(0).GetChanges()

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Parcelas dos Títulos Selecionados."
                    Application.DoEvents()

                    ' The checked installments are deleted first; a source title can have other,
                    ' unchecked installments, which stay untouched.
                    For I As Integer = 0 To dgv_Contas_APagar.RowCount - 1

                        If Not IsDBNull(dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value) Then

                            If dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value = 1 Then
                                CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = " &
                                  CLng(dgv_Contas_APagar.Rows(I).Cells("_CD_LANCAMENTO_CP").Value) _
                                  & " AND NR_PARCELA = " & CLng(dgv_Contas_APagar.Rows(I).Cells("NR_PARCELA_CP").Value))
                            End If
                        End If

                    Next

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Títulos Selecionados."
                    Application.DoEvents()

                    ' A source header is deleted only when none of its installments remain, so a
                    ' title with unchecked installments survives; deleting installments first
                    ' makes this count accurate.
                    For I As Integer = 0 To dgv_Contas_APagar.RowCount - 1

                        If Not IsDBNull(dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value) Then

                            If dgv_Contas_APagar.Rows(I).Cells("X_BAIXAR_CP").Value = 1 Then
                                If Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO = " &
                               CLng(dgv_Contas_APagar.Rows(I).Cells("_CD_LANCAMENTO_CP").Value)) <= 0 Then
                                    CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = " & CLng(dgv_Contas_APagar.Rows(I).Cells("_CD_LANCAMENTO_CP").Value))
                                End If
                            End If

                        End If
                    Next

            End Select

            ' The commit comes after both inserts and all deletes, so a failure anywhere above
            ' leaves the new title and the deletions uncommitted.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If


            MsgBox("Título a Pagar Gerado com Sucesso!" & vbCrLf & "Lançamento Número: " & _Codigo_Lancamento_Gerado, vbInformation, My.Application.Info.Title)

            ' The key mapped to Cd_Pesquisar is sent back to the form after the commit and before
            ' the status is reset.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            ' The rollback runs in its own Try so an error while cancelling does not hide the
            ' original exception passed to Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' If an exception came after AddNew but before Update, the pending new row is
            ' cancelled before the recordset is closed.
            Try
                If Jn_Geral IsNot Nothing AndAlso Jn_Geral.State = 1 Then
                    If Jn_Geral.EditMode <> EditModeEnum.adEditNone Then
                        Jn_Geral.CancelUpdate()
                    End If
                    Jn_Geral.Close()
                End If
            Catch
            End Try
        End Try

    End Sub

End Class
