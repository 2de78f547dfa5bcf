' Saves each checked grid row's minimum and maximum stock for a branch and material into
' TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL, after checking the branch field and asking the user to
' confirm. For each row whose X_GERAR cell is not null, it first copies the checkbox into the
' current user's temporary table. For checked rows, it then opens a recordset keyed by company,
' branch, material and, when valid, the date window. It inserts a record when nothing matches,
' otherwise it overwrites the current matching one. One recordset is reused for every row, so it
' must be closed before each reopen and after the loop.
Imports System.Data.Common
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab

Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Estoque_Minimo()
        Dim Rst_Materiais_Estoque_Minimo_Filial As New ADODB.Recordset
        Try

            ' An empty grid stops here, before any validation or database work.
            If dgv_Detalhamento.RowCount <= 0 Then
                MsgBox("NENHUM UM PRODUTO A GERAR!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Committing the edit in progress makes a checkbox ticked just before the click count
            ' in the loop below.
            Me.dgv_Detalhamento.EndEdit()
            Ds_Pesquisa.Tables(0).GetChanges()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Semicolons are removed before the numeric test, so "12;" passes. A blank or
            ' non-numeric branch records an error against txt_Filial on the shared ErrorProvider.
            If IsNumeric(Replace(Trim(txt_Filial.Text), ";", "")) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            ' If the ErrorProvider check reports an error, focus moves to the flagged control and
            ' nothing is saved.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter cancels the save.
            If MsgBox("CONFIRMA GERAR ESTOQUE MÍNIMO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim SQL As String = ""
            Dim blnException As Boolean = False

            With Rst_Materiais_Estoque_Minimo_Filial
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a real RecordCount, which the insert-or-update
                ' decision below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                For Linha As Long = 0 To dgv_Detalhamento.RowCount - 1

                    ' Rows with a null X_GERAR are skipped entirely. They are neither copied to
                    ' the temporary table nor saved.
                    If Not IsDBNull(dgv_Detalhamento.Rows(Linha).Cells("X_GERAR").Value) Then

                        If IsNumeric(dgv_Detalhamento.Rows(Linha).Cells("CD_MATERIAL").Value) Then
                            ' True is written as 1 and anything else as 0. The material code is
                            ' placed directly in the SQL, which is why this runs only for numeric
                            ' codes, and only this user's temporary rows are affected.
                            ConexaoBd.CnBanco.Execute(" UPDATE dbo.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL SET X_GERAR  = " & IIf(dgv_Detalhamento.Rows(Linha).Cells("X_GERAR").Value = True, 1, 0) & " WHERE CD_MATERIAL = " & dgv_Detalhamento.Rows(Linha).Cells("CD_MATERIAL").Value & " AND  CD_USUARIO = " & Codigo_Usuario)
                        End If

                        ' A row counts as selected when its cell holds either 1 or True.
                        If dgv_Detalhamento.Rows(Linha).Cells("X_GERAR").Value = 1 Or dgv_Detalhamento.Rows(Linha).Cells("X_GERAR").Value = True Then

                            ' State 1 means open. The previous row's recordset must be closed
                            ' before it can be opened again.
                            If .State = 1 Then .Close()

                            ' The dates form part of the key only when both are valid. With a
                            ' start date and a blank end date, the shorter query matches that
                            ' material's records for any period.
                            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                                SQL = "SELECT * FROM DBO.TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(dgv_Detalhamento.Rows(Linha).Cells("CD_FILIAL").Value) & ") AND (CD_MATERIAL = " & CLng(dgv_Detalhamento.Rows(Linha).Cells("CD_MATERIAL").Value) & ") AND (DT_INICIO = '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "') AND (DT_FIM = '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "')"
                            Else
                                SQL = "SELECT * FROM DBO.TBL_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(dgv_Detalhamento.Rows(Linha).Cells("CD_FILIAL").Value) & ") AND (CD_MATERIAL = " & CLng(dgv_Detalhamento.Rows(Linha).Cells("CD_MATERIAL").Value) & ")"
                            End If

                            .Open(SQL, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            SQL = String.Empty

                            ' With no match a new record is added. Otherwise the fields below
                            ' overwrite the current matching record.
                            If .RecordCount <= 0 Then
                                .AddNew()
                            End If

                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("CD_EMPRESA").Value = dgv_Detalhamento.Rows(Linha).Cells("CD_EMPRESA").Value
                            .Fields("CD_FILIAL").Value = dgv_Detalhamento.Rows(Linha).Cells("CD_FILIAL").Value
                            .Fields("CD_MATERIAL").Value = dgv_Detalhamento.Rows(Linha).Cells("CD_MATERIAL").Value

                            ' A blank or invalid date is stored as NULL rather than raising an
                            ' error.
                            If IsDate(txt_DtFim.Text) Then
                                .Fields("DT_FIM").Value = txt_DtFim.Text
                            Else
                                .Fields("DT_FIM").Value = DBNull.Value
                            End If

                            If IsDate(txt_DtInicio.Text) Then
                                .Fields("DT_INICIO").Value = txt_DtInicio.Text
                            Else
                                .Fields("DT_INICIO").Value = DBNull.Value
                            End If

                            ' CDbl throws on a blank or non-numeric cell, which sends control to
                            ' the Catch block.
                            .Fields("NR_QUANTIDADE_VENDA").Value = CDbl(dgv_Detalhamento.Rows(Linha).Cells("NR_QUANTIDADE_VENDA").Value)

                            ' The emission date range goes to DT_INICIAL/DT_FINAL, kept apart from
                            ' the validity window in DT_INICIO/DT_FIM.
                            If IsDate(txt_DtEmissao_Inicio.Text) Then
                                .Fields("DT_INICIAL").Value = txt_DtEmissao_Inicio.Text
                            Else
                                .Fields("DT_INICIAL").Value = DBNull.Value
                            End If

                            If IsDate(txt_DtEmissao_Fim.Text) Then
                                .Fields("DT_FINAL").Value = txt_DtEmissao_Fim.Text
                            Else
                                .Fields("DT_FINAL").Value = DBNull.Value
                            End If

                            .Fields("NR_ESTOQUE_MINIMO").Value = CDbl(dgv_Detalhamento.Rows(Linha).Cells("NR_QUANTIDADE_MINIMA").Value)
                            .Fields("NR_ESTOQUE_MAXIMO").Value = CDbl(dgv_Detalhamento.Rows(Linha).Cells("NR_QUANTIDADE_MAXIMA").Value)

                            .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(1)

                            ' The flag is set before Update. If Update throws, the Catch block
                            ' runs and the success message never appears.
                            blnException = True

                            .Update()

                        End If
                    End If

                Next

            End With

            If Rst_Materiais_Estoque_Minimo_Filial.State = 1 Then Rst_Materiais_Estoque_Minimo_Filial.Close()

            Procedures.Loading_Fim(False)

            ' True only when at least one selected row reached the save step.
            If blnException = True Then
                MsgBox("ESTOQUE MÍNIMO/MÁXIMO GERADO COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                MsgBox("NENHUM ESTOQUE MÍNIMO FOI GERADO!" & vbNewLine & "VERIFIQUE SE FOI SELECIONADO ALGUM ITEM.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

        Catch ex As Exception
            If Rst_Materiais_Estoque_Minimo_Filial.State = 1 Then
                ' A pending edit is cancelled only when the recordset has a current record, so the
                ' connection is left without a half-finished change.
                If Not Rst_Materiais_Estoque_Minimo_Filial.BOF AndAlso Not Rst_Materiais_Estoque_Minimo_Filial.EOF Then Rst_Materiais_Estoque_Minimo_Filial.CancelUpdate()
                Rst_Materiais_Estoque_Minimo_Filial.Close()
            End If
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
