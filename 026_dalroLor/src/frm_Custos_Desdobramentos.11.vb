' Copies the cost breakdown of an instalment's first payment to every other instalment of the same
' payable or receivable entry, and fills in the entry date and competence month from whichever
' form opened this one. Both routines use Me.Tag to tell which form called them and read values
' straight from that form's controls. The copy routine runs three ADO recordsets on the shared
' ConexaoBd.CnBanco connection. One holds the source breakdown rows, one holds the target
' instalments and one is used only to append new rows. All the inserts happen inside one
' connection transaction that is committed only after every instalment has been written.
Imports System.Reflection.MethodBase
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

#Region "Atributos"
    '----------------------------------------------------
    ' Variavéis Integer
    '----------------------------------------------------
    '----------------------------------------------------
    ' Variavéis Boolean
    '----------------------------------------------------
#End Region

#Region "Rotinas Diversas"
    ''' <summary>
    ''' Runs only from instalment 1 of a payable (Tag 14) or receivable (Tag 15) entry, and only
    ''' when no other instalment has a breakdown yet. Each breakdown row of instalment 1 becomes a
    ''' new row for every other instalment, with the cost value recomputed from that instalment's
    ''' amount.
    ''' </summary>
    Private Sub btn_Copiar_Demais_Parcelas_Click(sender As System.Object, e As System.EventArgs) Handles btn_Copiar_Demais_Parcelas.Click
        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Dim Rec_Parcelas As ADODB.Recordset = Nothing
        Dim Rec_UpDate As ADODB.Recordset = Nothing
        Try
            '---------------------------------------------------------------------------------
            ' DUPLICAR DESDOBRAMENTO PARA AS DEMAIS PARCELAS
            '---------------------------------------------------------------------------------
            Dim Nr_Parcela As String = ""
            Dim Localizar As String

            '---------------------------------------------------------------------------------
            ' Verifica qual formulário está chamando.
            '---------------------------------------------------------------------------------
            Select Case Me.Tag
                ' Nr_Parcela takes the instalment number from the calling instalment form. Both
                ' branches stop unless that text is exactly "1", so later queries treat instalment
                ' 1 as the source.
                Case 14
                    Nr_Parcela = frm_Financeiro_Titulos_APagar_Parcelas.ed_NrParcela.Text
                    If frm_Financeiro_Titulos_APagar_Parcelas.ed_NrParcela.Text <> "1" Then
                        MsgBox("SÓ É PERMITIDO DUPLICAR DESDOBRAMENTO A PARTIR DA PRIMEIRA PARCELA!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                Case 15
                    Nr_Parcela = frm_Financeiro_Titulos_AReceber_Parcelas.ed_NrParcela.Text
                    If frm_Financeiro_Titulos_AReceber_Parcelas.ed_NrParcela.Text <> "1" Then
                        MsgBox("SÓ É PERMITIDO DUPLICAR DESDOBRAMENTO A PARTIR DA PRIMEIRA PARCELA!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
            End Select

            '---------------------------------------------------------------------------------
            ' Verificar se foi detalhado DESDOBRAMENTO POR PARCELAS!
            '---------------------------------------------------------------------------------
            If Me.dgv_Detalhamento.RowCount <= 0 Then
                ' The grid must show at least one breakdown line, or there is nothing to copy and
                ' no query is run.
                MsgBox("NENHUM DESDOBRAMENTO FOI LANÇADO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            '---------------------------------------------------------------------------------
            ' Pesquisando Custo Desdobrados
            '---------------------------------------------------------------------------------
            Rec_Pesquisa = New ADODB.Recordset
            Rec_Parcelas = New ADODB.Recordset
            Rec_UpDate = New ADODB.Recordset
            ' Rec_UpDate is set up once here. It is then reopened for each inserted row inside the
            ' copy loop.
            With Rec_UpDate
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor, which lets RecordCount report the real number
                ' of rows returned.
                .CursorLocation = 3
            End With

            Localizar = ""
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Desdobrados."
            Application.DoEvents()
            With Rec_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                ' GROUP BY NR_PARCELA returns one row per other instalment that already has
                ' breakdown rows for this entry and origin. Any row at all means the copy must be
                ' refused.
                Localizar = "SELECT COUNT(*) FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & Val(Me.ed_Lancamento.Text) & ") " &
                "AND CD_ORIGEM = (" & Me.Tag & ") AND (NR_PARCELA <> " & Nr_Parcela & ") GROUP BY NR_PARCELA"
                Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rec_Pesquisa, Localizar)
                Localizar = System.String.Empty
                If .RecordCount > 0 Then
                    MsgBox("JÁ EXISTEM OUTRAS PARCELAS DESDOBRADAS!" & vbCrLf & _
                           "IMPOSSÍVEL COPIAR/DUPLICAR DESDOBRAMENTO PARA DEMAIS PARCELAS.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Else
                    ' The default button is No, so pressing Enter cancels the copy.
                    If MsgBox("CONFIRMA DUPLICAR DESDOBRAMENTOS PARA AS DEMAIS PARCELAS?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        ' Rec_Pesquisa is reused for a new query, so the count result is closed
                        ' first.
                        If Rec_Pesquisa.State = 1 Then Rec_Pesquisa.Close()
                        ' These are the source rows, meaning instalment 1's breakdown ordered by
                        ' CD_ITEM. Each target instalment receives them in that same order.
                        Localizar = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & Val(Me.ed_Lancamento.Text) & ") " &
                                    "AND CD_ORIGEM = (" & Me.Tag & ") AND (NR_PARCELA = " & Nr_Parcela & ") ORDER BY CD_ITEM"
                        Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rec_Pesquisa, Localizar)
                        Localizar = System.String.Empty
                        ' If instalment 1 has no saved breakdown rows, nothing is written and no
                        ' message is shown.
                        If Rec_Pesquisa.RecordCount > 0 Then

                            '---------------------------------------------------------------------------------
                            ' Recupera as outras Parcelas
                            '---------------------------------------------------------------------------------
                            With Rec_Parcelas
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = 3
                                Dim Tabela As String = ""
                                '---------------------------------------------------------------------------------
                                ' Verifica qual tabela pesquisar.
                                '---------------------------------------------------------------------------------
                                Select Case Me.Tag
                                    ' The instalment table depends on the caller: 14 reads payable
                                    ' instalments and 15 reads receivable instalments. The source
                                    ' number is excluded, so only the other instalments of the
                                    ' entry are returned.
                                    Case 14
                                        Tabela = "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS"
                                    Case 15
                                        Tabela = "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS"
                                End Select
                                Localizar = "SELECT * FROM DBO." & Tabela & " WHERE (CD_LANCAMENTO = " & Val(Me.ed_Lancamento.Text) & ") AND (NR_PARCELA <> " & Nr_Parcela & ") ORDER BY NR_PARCELA"
                                Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rec_Parcelas, Localizar)
                                Localizar = System.String.Empty
                                ' When the entry has a single instalment, no transaction is
                                ' started and the routine ends silently.
                                If .RecordCount > 0 Then

                                    '---------------------------------------------------------------------------------
                                    ' Varrer as Parcelas
                                    '---------------------------------------------------------------------------------
                                    ConexaoBd.CnBanco.BeginTrans()
                                    ' The outer loop walks the target instalments, and for each
                                    ' one the inner loop rewinds and walks every source row. For
                                    ' example, 3 breakdown rows and instalments 2 to 4 give 9
                                    ' inserted rows.
                                    Do While .EOF = False

                                        '---------------------------------------------------------------------------------
                                        ' Copia a ordem de desdobramento para as outras Parcelas
                                        '---------------------------------------------------------------------------------
                                        Rec_Pesquisa.MoveFirst()
                                        Do While Rec_Pesquisa.EOF = False

                                            ' The append recordset is closed and reopened with a
                                            ' pessimistic lock for every row. It is used only as a
                                            ' target for AddNew, never to read existing data.
                                            If Rec_UpDate.State = 1 Then Rec_UpDate.Close()
                                            Localizar = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"
                                            Rec_UpDate.Open(Localizar,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                            Localizar = System.String.Empty
                                            Rec_UpDate.AddNew()
                                            Rec_UpDate.Fields("CD_USUARIO").Value = Codigo_Usuario
                                            Rec_UpDate.Fields("CD_EMPRESA").Value = Codigo_Empresa
                                            Rec_UpDate.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            ' User, company and launch code come from the session
                                            ' and the source row. Everything tied to the
                                            ' instalment (dates, number, value) comes from
                                            ' Rec_Parcelas below.
                                            Rec_UpDate.Fields("CD_LANCAMENTO").Value = Rec_Pesquisa.Fields("CD_LANCAMENTO").Value

                                            ' The setting chooses the entry date. When it is off,
                                            ' the row gets the server login date; when it is on,
                                            ' the row gets the target instalment's due date.
                                            If Not X_Sugerir_Data_Lancamento_Desdobro_Igual_Lcto_Origem Then
                                                Rec_UpDate.Fields("DT_LANCAMENTO").Value = Dt_Servidor_Login
                                            Else
                                                Rec_UpDate.Fields("DT_LANCAMENTO").Value = Rec_Parcelas.Fields("DT_VENCIMENTO").Value
                                            End If

                                            ' Competence is the target instalment's due date as
                                            ' MM/yyyy. A null or non-date due date makes CDate
                                            ' throw, which ends the copy and undoes the rows
                                            ' already written.
                                            Rec_UpDate.Fields("DT_COMPETENCIA").Value = Format(CDate(Rec_Parcelas.Fields("DT_VENCIMENTO").Value), "MM/yyyy")
                                            Rec_UpDate.Fields("CD_ITEM").Value = Rec_Pesquisa.Fields("CD_ITEM").Value
                                            Rec_UpDate.Fields("CD_ORIGEM").Value = Rec_Pesquisa.Fields("CD_ORIGEM").Value
                                            Rec_UpDate.Fields("CD_CENTRO_CUSTO").Value = Rec_Pesquisa.Fields("CD_CENTRO_CUSTO").Value
                                            Rec_UpDate.Fields("DS_NOME_FORMULARIO").Value = Rec_Pesquisa.Fields("DS_NOME_FORMULARIO").Value
                                            ' The cost is the target instalment's amount times the
                                            ' source percentage, rounded by CInt to a whole number
                                            ' and then divided by 100, which leaves two decimal
                                            ' places. For example, 333.33 × 33.33 = 11109.8889,
                                            ' which CInt rounds to 11110, giving 111.10.
                                            Rec_UpDate.Fields("VL_CUSTO").Value = CInt(Rec_Parcelas.Fields("VL_PARCELA").Value * Rec_Pesquisa.Fields("NR_PERCENTUAL").Value) / 100
                                            Rec_UpDate.Fields("NR_PERCENTUAL").Value = Rec_Pesquisa.Fields("NR_PERCENTUAL").Value

                                            ' The management account and vehicle are copied only
                                            ' when the source holds a numeric value. Otherwise the
                                            ' column is written as DBNull, so blank or non-numeric
                                            ' source values never reach the new row.
                                            If IsNumeric(Rec_Pesquisa.Fields("CD_CONTA_GERENCIAL").Value) Then
                                                Rec_UpDate.Fields("CD_CONTA_GERENCIAL").Value = Rec_Pesquisa.Fields("CD_CONTA_GERENCIAL").Value
                                            Else
                                                Rec_UpDate.Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                                            End If

                                            If IsNumeric(Rec_Pesquisa.Fields("CD_VEICULO").Value) Then
                                                Rec_UpDate.Fields("CD_VEICULO").Value = Rec_Pesquisa.Fields("CD_VEICULO").Value
                                            Else
                                                Rec_UpDate.Fields("CD_VEICULO").Value = DBNull.Value
                                            End If

                                            ' The payment date is copied only if the source value
                                            ' is a valid date; otherwise it is stored as null.
                                            If IsDate(Rec_Pesquisa.Fields("DT_PAGAMENTO").Value) Then
                                                Rec_UpDate.Fields("DT_PAGAMENTO").Value = Rec_Pesquisa.Fields("DT_PAGAMENTO").Value
                                            Else
                                                Rec_UpDate.Fields("DT_PAGAMENTO").Value = DBNull.Value
                                            End If

                                            If Not IsDBNull(Rec_Pesquisa.Fields("DS_OBS").Value) Then
                                                Rec_UpDate.Fields("DS_OBS").Value = Rec_Pesquisa.Fields("DS_OBS").Value
                                            Else
                                                Rec_UpDate.Fields("DS_OBS").Value = DBNull.Value
                                            End If

                                            ' The update timestamp is taken from the server
                                            ' through Busca_DataHora_Servidor, not from the local
                                            ' clock.
                                            Rec_UpDate.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                            Rec_UpDate.Fields("DT_EMISSAO").Value = Rec_Pesquisa.Fields("DT_EMISSAO").Value
                                            Rec_UpDate.Fields("DT_VENCIMENTO").Value = Rec_Parcelas.Fields("DT_VENCIMENTO").Value
                                            ' The new row belongs to the target instalment through
                                            ' its due date and number. Only the emission date is
                                            ' kept from the source row.
                                            Rec_UpDate.Fields("NR_PARCELA").Value = Rec_Parcelas.Fields("NR_PARCELA").Value
                                            ' Each Update writes inside the transaction opened
                                            ' above. If a later row fails, the rows already
                                            ' written are rolled back, so a second run is possible.
                                            Rec_UpDate.Update()
                                            Rec_Pesquisa.MoveNext()
                                        Loop
                                        ' Rec_Pesquisa is not moved here. The MoveFirst at the top
                                        ' of the outer loop rewinds it for the next instalment.
                                        Rec_Parcelas.MoveNext()
                                    Loop
                                    ' The commit is reached only after every instalment and every
                                    ' source row have been written, so the success message means
                                    ' the whole copy was saved.
                                    ConexaoBd.CnBanco.CommitTrans()
                                    MsgBox("DESDOBRAMENTO DE CUSTOS DUPLICADOS COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
                                End If
                            End With
                        End If
                    End If
                End If
            End With
            ' These closes run only on the normal path. The Catch block does its own cleanup.
            If Rec_Pesquisa.State = 1 Then Rec_Pesquisa.Close()
            Rec_Pesquisa = Nothing
            If Rec_UpDate.State = 1 Then Rec_UpDate.Close()
            Rec_UpDate = Nothing
            If Rec_Parcelas.State = 1 Then Rec_Parcelas.Close()
            Rec_Parcelas = Nothing

        Catch ex As Exception
            ' A row started with AddNew but not yet updated leaves the recordset in edit mode
            ' (EditMode not 0). It is cancelled before the recordset is released.
            If Rec_UpDate IsNot Nothing AndAlso Rec_UpDate.State = 1 AndAlso Rec_UpDate.EditMode <> 0 Then Rec_UpDate.CancelUpdate()
            Fechar_Recordset(Rec_UpDate)
            Fechar_Recordset(Rec_Pesquisa)
            Fechar_Recordset(Rec_Parcelas)
            ' Transacao_Cancelar runs on every failure, including failures that happen before
            ' BeginTrans. The error is then reported through Trata_Erros with this method's name.
            Transacao_Cancelar(Me)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    ' SUGERINDO DATA DE LANÇAMENTO
    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Sugerir_Data_Origem()
        ' The entry date, and for some origins the competence month in MM/yyyy form, is copied
        ' from the originating form. The branch depends on the cost regime
        ' Nr_Regime_Apuracao_Custo and on Me.Tag, compared here as text. A regime other than 1, 2
        ' or 3, or a tag not listed under it, leaves both fields unchanged.
        Try
            '----------------------------------------------------
            ' Informa Data Lancamento
            '----------------------------------------------------
            Select Case Nr_Regime_Apuracao_Custo
                ' In regime 1, competence is derived only for invoice entry (1, 13), payables (3)
                ' and receivables (4). For example, a date in March gives "03" followed by the
                ' four-digit year. A date that cannot be converted makes CDate throw, and the
                ' Catch block reports it.
                Case 1
                    Select Case Me.Tag
                        Case "1", "13"
                            txt_DtLancamento.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
                            txt_DtCompetencia.Text = Format(CDate(frm_NotaFiscal_Entrada.txt_DtEntrada.Text), "MM/yyyy")
                        Case "3"
                            txt_DtLancamento.Text = frm_Financeiro_Titulos_APagar.txt_DtLancamento.Text
                            txt_DtCompetencia.Text = Format(CDate(frm_Financeiro_Titulos_APagar.txt_DtLancamento.Text), "MM/yyyy")
                        Case "4"
                            txt_DtLancamento.Text = frm_Financeiro_Titulos_AReceber.txt_DtLancamento.Text
                            txt_DtCompetencia.Text = Format(CDate(frm_Financeiro_Titulos_AReceber.txt_DtLancamento.Text), "MM/yyyy")
                        Case "5"
                            txt_DtLancamento.Text = frm_Financeiro_Lancamentos_Diarios.txt_DtLancamento.Text
                        Case "6"  'TRANSFERENCIA ENTRE CONTAS CORRENTES
                            txt_DtLancamento.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_DtLancamento.Text
                        Case "99"  'LANCAMENTO CONTÁBIL
                            txt_DtLancamento.Text = frm_Contabil_Lancamentos_CTB.txt_DtLancamento.Text
                    End Select
                ' Regime 2 never sets competence, and it takes the date for tags 10 and 11 from
                ' the settlement form's receipt date.
                Case 2
                    Select Case Me.Tag
                        Case "5"
                            txt_DtLancamento.Text = frm_Financeiro_Lancamentos_Diarios.txt_DtLancamento.Text
                        Case "6"  'TRANSFERENCIA ENTRE CONTAS CORRENTES
                            txt_DtLancamento.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_DtLancamento.Text
                        Case "10"
                            txt_DtLancamento.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text
                        Case "11"
                            txt_DtLancamento.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text

                        Case "99"  'LANCAMENTO CONTÁBIL
                            txt_DtLancamento.Text = frm_Contabil_Lancamentos_CTB.txt_DtLancamento.Text

                    End Select
                ' Regime 3 covers all the tags of the other two regimes and adds the instalment
                ' forms (14, 15), which supply their due date as the entry date.
                Case 3
                    Select Case Me.Tag
                        Case "1", "13"
                            txt_DtLancamento.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
                            ' Only this branch checks the date before converting it, so an empty
                            ' or invalid entry date leaves competence untouched instead of raising
                            ' an error.
                            If Date.TryParse(frm_NotaFiscal_Entrada.txt_DtEntrada.Text, Nothing) Then
                                txt_DtCompetencia.Text = Format(CDate(frm_NotaFiscal_Entrada.txt_DtEntrada.Text), "MM/yyyy")
                            End If
                        Case "3"
                            txt_DtLancamento.Text = frm_Financeiro_Titulos_APagar.txt_DtLancamento.Text
                            ' Payables and receivables still convert without checking, so a bad
                            ' date here goes to the Catch block after txt_DtLancamento has already
                            ' been filled.
                            txt_DtCompetencia.Text = Format(CDate(frm_Financeiro_Titulos_APagar.txt_DtLancamento.Text), "MM/yyyy")
                        Case "4"
                            txt_DtLancamento.Text = frm_Financeiro_Titulos_AReceber.txt_DtLancamento.Text
                            txt_DtCompetencia.Text = Format(CDate(frm_Financeiro_Titulos_AReceber.txt_DtLancamento.Text), "MM/yyyy")
                        Case "5"
                            txt_DtLancamento.Text = frm_Financeiro_Lancamentos_Diarios.txt_DtLancamento.Text
                        Case "6"  'TRANSFERENCIA ENTRE CONTAS CORRENTES
                            txt_DtLancamento.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_DtLancamento.Text
                        Case "10"
                            txt_DtLancamento.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text
                        Case "11"
                            txt_DtLancamento.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text
                        Case "14"
                            txt_DtLancamento.Text = frm_Financeiro_Titulos_APagar_Parcelas.txt_DtVencimento.Text
                        Case "15"
                            txt_DtLancamento.Text = frm_Financeiro_Titulos_AReceber_Parcelas.txt_DtVencimento.Text
                        Case "99"  'LANCAMENTO CONTÁBIL
                            txt_DtLancamento.Text = frm_Contabil_Lancamentos_CTB.txt_DtLancamento.Text
                    End Select
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Controles"

#End Region

End Class
