' Handles three buttons on the other-notes form: marking an entry note's goods as arrived,
' reversing that arrival, and opening the export details form. The arrival and reversal handlers
' run the same guard chain: numeric note and document-type codes, permission, edit state, Emitida
' status, operation code 1 and a Yes/No confirmation. They then flip X_ESTOQUE_FUTURO on
' TBL_NOTAS_EMITIDAS, rerun Atualiza_Custo_Final for items that have a final-cost rule, and
' recalculate stock through stored procedures. Each handler ends by setting
' Variaveis.Codigo_Pesquisado and calling Localizar to reload the note, and any exception goes to
' Procedures.Trata_Erros.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "Variáveis"

#End Region

    ''' <summary>
    ''' Marks arrival in this order: clear the future-stock flag, stamp the server date and time
    ''' into DT_SAIDA/HR_SAIDA, recompute final cost per item, then run PROCEDURE_CALCULA_ESTOQUE
    ''' for each entry item. The stock step reads the DT_SAIDA written here, so the order matters.
    ''' </summary>
    Private Sub btn_Informar_Chegada_Mercadoria_Click(sender As Object, e As EventArgs) Handles btn_Informar_Chegada_Mercadoria.Click
        Try
            ' Both values are concatenated into SQL text below, so they must be numeric. An
            ' unsaved note with a non-numeric code returns without any message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_TipoDoc.Text) Then Exit Sub

            ' When the permission check fails or btn_Editar is disabled, the handler also returns
            ' without a message.
            If Not IsPermitirInformarEstornarChegadaMercadoria() Then Exit Sub
            If Not btn_Editar.Enabled Then Exit Sub

            ' Only the Emitida status may proceed. The message shows the status description from
            ' BuscarDescricaoEnumerador.
            If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Emitida Then
                MsgBoxExclamation($"Atenção! O status '{_statusLancamento.BuscarDescricaoEnumerador()}' não permite realizar essa operação.")
                Exit Sub
            End If

            ' DoEvents lets the status bar repaint before each blocking database call; every later
            ' status update follows the same pattern.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()

            ' Looks up CD_OPERACAO for the typed document type. Any value other than 1 stops the
            ' handler, and that includes a type that is not found.
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "CD_OPERACAO", "TBL_TIPO_DOCUMENTOS",
                                  "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text, "", "") <> 1 Then
                MsgBox("Este Procedimento só pode ser Realizado com Operações de Entrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Answering No exits before anything is written to the database.
            If MsgBox("Confirma Informar Chegada da Mercadoria?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados de Estoque do Lançamento."
            Application.DoEvents()
            ' Sets the flag to 0 here; the reversal handler sets it back to 1. GravarMD5 is called
            ' again after each UPDATE of the note, using the same CD_NOTA filter.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_ESTOQUE_FUTURO = 0 WHERE CD_NOTA = " & lbl_Cod.Text)
            Procedures.GravarMD5($"CD_NOTA = {lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Data de Entrada."
            Application.DoEvents()
            ' Style 112 gives yyyymmdd and style 108 gives hh:mm:ss, both fitting CHAR(8). The
            ' stock loop below reads this DT_SAIDA back and reformats it as yyMMdd.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DT_SAIDA = CONVERT(CHAR(8),GETDATE(),112), HR_SAIDA = CONVERT(CHAR(8),GETDATE(),108) " &
                                      "WHERE (CD_NOTA = " & lbl_Cod.Text & ")")
            Procedures.GravarMD5($"CD_NOTA = {lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")

            Dim Rst_Itens_Notas_Custo_Final As New ADODB.Recordset
            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens NF - Custo Final."
            Application.DoEvents()

            'Itens de Chegada
            With Rst_Itens_Notas_Custo_Final
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' RecordCount > 0 checks rely on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Restricts the rows to entry items (CD_OPERACAO = 1) of this note, read from the
                ' SEL_NOTAS_EMITIDAS_ITENS view.
                Sql = "SELECT CD_ID, CD_NOTA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL " &
                      "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                      "WHERE CD_OPERACAO = 1 AND CD_NOTA = " & lbl_Cod.Text
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Rst_Itens_Notas_Custo_Final, Sql)
                ' Sql is cleared after each open so the same variable can carry the next query.
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF = True
                        ' Items whose DS_REGRA_CUSTO_FINAL is null are skipped. The others pass
                        ' the rule, note code, material, item id, converted unit price and the
                        ' constant 2, the same 2 used as CD_ORIGEM in the stock calls.
                        If Not IsDBNull(.Fields("DS_REGRA_CUSTO_FINAL").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
                            Application.DoEvents()
                            Procedures.Atualiza_Custo_Final(.Fields("DS_REGRA_CUSTO_FINAL").Value, lbl_Cod.Text, .Fields("CD_MATERIAL").Value,
                                                            .Fields("CD_ID").Value, .Fields("VL_UNITARIO_CONVERTIDO").Value, 2)
                        End If
                        .MoveNext()
                    Loop
                End If
                ' Closes and releases this recordset before the stock recordset is opened.
                .Close()
                Rst_Itens_Notas_Custo_Final = Nothing
            End With

            Dim Rst_Notas_Itens As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque."
            Application.DoEvents()
            With Rst_Notas_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Joins note, items and document type so each item row carries the company,
                ' branch, material and the DT_SAIDA just stamped. The operation filter is applied
                ' in the loop, not in the WHERE clause.
                Sql = "SELECT  dbo.TBL_NOTAS_EMITIDAS.CD_NOTA, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ID, dbo.TBL_NOTAS_EMITIDAS.DT_SAIDA, dbo.TBL_NOTAS_EMITIDAS.CD_FILIAL, " &
                      "dbo.TBL_NOTAS_EMITIDAS.CD_EMPRESA, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL, dbo.TBL_TIPO_DOCUMENTOS.CD_OPERACAO " &
                      "FROM    dbo.TBL_NOTAS_EMITIDAS " &
                      "INNER JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS ON dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA " &
                      "INNER JOIN dbo.TBL_TIPO_DOCUMENTOS ON dbo.TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO = dbo.TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO " &
                      "WHERE(dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = " & lbl_Cod.Text & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Rst_Notas_Itens, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF = True
                        If .Fields("CD_OPERACAO").Value = 1 Then
                            'Lançamentos de Entrada - Material
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 2," & .Fields("CD_NOTA").Value & ", " &
                                                      .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_SAIDA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value &
                                                      ", " & .Fields("CD_MATERIAL").Value)
                        End If
                        .MoveNext()
                    Loop
                End If
                .Close()
                Rst_Notas_Itens = Nothing
            End With

            MsgBox("INFORMAÇÕES DE CHEGADA DOS PRODUTOS ATUALIZADAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads the note so the form shows the cleared flag and the new date.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The statements run one by one with no transaction in this method, so an error
            ' partway through leaves the earlier updates in place.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses an arrival with the same guards. It sets the flag back to 1 and leaves DT_SAIDA
    ''' untouched, reruns final cost exactly as on arrival, deletes this note's origin-2 kardex
    ''' rows, and then recalculates stock, lot and warehouse balances.
    ''' </summary>
    Private Sub btn_Estornar_Chegada_Mercadoria_Click(sender As Object, e As EventArgs) Handles btn_Estornar_Chegada_Mercadoria.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_TipoDoc.Text) Then Exit Sub

            If Not IsPermitirInformarEstornarChegadaMercadoria() Then Exit Sub
            If Not btn_Editar.Enabled Then Exit Sub

            If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Emitida Then
                MsgBoxExclamation($"Atenção! O status '{_statusLancamento.BuscarDescricaoEnumerador()}' não permite realizar essa operação.")
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "CD_OPERACAO", "TBL_TIPO_DOCUMENTOS",
                                  "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text, "", "") <> 1 Then
                MsgBox("Este Procedimento só pode ser Realizado com Operações de Entrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Estornar Chegada da Mercadoria?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados de Estoque do Lançamento."
            Application.DoEvents()
            ' DT_SAIDA is kept, so the recalculation commands below still get a date for each
            ' item.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_ESTOQUE_FUTURO = 1 WHERE CD_NOTA = " & lbl_Cod.Text)
            Procedures.GravarMD5($"CD_NOTA = {lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")

            Dim Rst_Itens_Notas_Custo_Final As New ADODB.Recordset
            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens NF - Custo Final."
            Application.DoEvents()

            'Itens de Chegada
            With Rst_Itens_Notas_Custo_Final
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_ID, CD_NOTA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL " &
                      "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                      "WHERE CD_OPERACAO = 1 AND CD_NOTA = " & lbl_Cod.Text
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Rst_Itens_Notas_Custo_Final, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF = True
                        If Not IsDBNull(.Fields("DS_REGRA_CUSTO_FINAL").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
                            Application.DoEvents()
                            Procedures.Atualiza_Custo_Final(.Fields("DS_REGRA_CUSTO_FINAL").Value, lbl_Cod.Text, .Fields("CD_MATERIAL").Value,
                                                            .Fields("CD_ID").Value, .Fields("VL_UNITARIO_CONVERTIDO").Value, 2)
                        End If
                        .MoveNext()
                    Loop
                End If
                .Close()
                Rst_Itens_Notas_Custo_Final = Nothing
            End With

            Dim Rst_Notas_Itens As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque."
            Application.DoEvents()
            With Rst_Notas_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Unlike the arrival query, this one also returns CD_ALMOXARIFADO and CD_LOTE for
                ' the lot and warehouse recalculations.
                Sql = "SELECT  dbo.TBL_NOTAS_EMITIDAS.CD_NOTA, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ID, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ALMOXARIFADO, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_LOTE, " &
                      "ISNULL(dbo.TBL_NOTAS_EMITIDAS.DT_SAIDA, dbo.TBL_NOTAS_EMITIDAS.DT_SAIDA) AS DT_SAIDA, dbo.TBL_NOTAS_EMITIDAS.CD_FILIAL, dbo.TBL_NOTAS_EMITIDAS.CD_EMPRESA, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL, " &
                      "dbo.TBL_TIPO_DOCUMENTOS.CD_OPERACAO " &
                      "FROM    dbo.TBL_NOTAS_EMITIDAS " &
                      "INNER JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS ON dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA " &
                      "INNER JOIN dbo.TBL_TIPO_DOCUMENTOS ON dbo.TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO = dbo.TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO " &
                      "WHERE(dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = " & lbl_Cod.Text & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Rst_Notas_Itens, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Estoques As New List(Of String)
                    ' bDeletado makes the four DELETEs run once, on the first entry row, instead
                    ' of once per item. If no row has CD_OPERACAO = 1, nothing is deleted.
                    Dim bDeletado As Boolean = False

                    Do Until .EOF = True
                        If .Fields("CD_OPERACAO").Value = 1 Then
                            'Lançamentos de Entrada - Material
                            If bDeletado = False Then
                                bDeletado = True
                                ' Clears the stock, cost, lot and warehouse kardex rows with
                                ' origin 2 for this note before any recalculation runs.
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE         WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO           WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES   WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO   WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                            End If

                            ' Commands are collected instead of executed, so they all run after
                            ' the deletes and after the recordset has been fully read.
                            Estoques.Add("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 2," & .Fields("CD_NOTA").Value & ", " &
                                         .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_SAIDA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value &
                                         ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        ' Lot and warehouse commands are added for every row with a numeric value,
                        ' whatever the operation. IsNumeric is False for a DB null, so those rows
                        ' add nothing. The list keeps duplicates: two items sharing a lot and
                        ' material queue the same command twice.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then
                            Estoques.Add("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                            Estoques.Add("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If
                        .MoveNext()
                    Loop

                    ' Runs in insertion order, so for each row the main stock command comes first,
                    ' then the lot command, then the warehouse command.
                    For Each comandoEstoque As String In Estoques
                        ConexaoBd.CnBanco.Execute(comandoEstoque)
                    Next
                End If
                .Close()
                Rst_Notas_Itens = Nothing
            End With

            MsgBox("ESTORNO DOS PRODUTOS REALIZADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads the note so the form shows the restored future-stock flag.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Before opening the export form, makes sure the note exists and offers to save pending edits.
    ''' Localizar then reloads the note by its code.
    ''' </summary>
    Private Sub btn_InformacoesDeExportacao_Click(sender As Object, e As EventArgs) Handles btn_InformacoesDeExportacao.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                ' An unsaved note is saved first with Gravar(0). If lbl_Cod is still not numeric
                ' afterwards, the export form is not opened.
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' An existing note is saved only when the user has X_ALTERAR permission,
                ' btn_Editar is disabled, and the user answers Yes. Answering No opens the export
                ' form without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
            ' Opens frm_Outras_Notas_Exportacao through Centra_Detalhamento. The lines after it
            ' reload the note by its current code.
            Procedures.Centra_Detalhamento(frm_Outras_Notas_Exportacao, 1)
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, ex)
        End Try
    End Sub

End Class
