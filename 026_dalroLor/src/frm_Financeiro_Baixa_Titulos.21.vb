' Generates payment cheques from the rows of the payables grid whose X_BAIXAR_CP cell is 1 and
' inserts them into TBL_FINANCEIRO_CHEQUES_EMITIDOS. Gerar_Cheque writes one cheque per selected
' row with consecutive numbers. Gerar_Cheque_Unico sums the selected rows into a single cheque
' whose observation lists each document. Both check the current-account box, ask for confirmation
' and open a transaction through Transacao_Iniciar. They then take the first cheque number from
' the user or from the table's highest NR_DOCUMENTO plus one, send each insert through
' Executar_Comando and commit with Transacao_Finalizar; any exception cancels the transaction and
' is reported through Trata_Erros.
Imports ADODB

Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Inserts one cheque per selected grid row, numbered consecutively from one starting number.
    ''' For example, with a table maximum of 150 and three ticked rows, the cheques get 151, 152 and
    ''' 153, each for its own row's VL_SALDO_CP.
    ''' </summary>
    Private Sub Gerar_Cheque()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            Application.DoEvents()

            dgv_Contas_APagar.Refresh()

            ' Only the current account is validated here, and the method leaves at once without
            ' consulting the form's other error-provider flags.
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If


            ' Both Yes/No dialogs default to No. This one comes before any transaction is opened,
            ' so declining leaves nothing to roll back.
            If MsgBox("Confirma Geração dos Cheque dos Documentos Selecionados ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques."
            Application.DoEvents()


            Dim Rst_Aux As New Recordset
            Dim SQL As String = ""

            Dim Nr_Cheque As String = ""
            Dim ls_Historico = ""
            Dim Ds_Valor_Extenso As String = ""

            ' The number lookup and every insert happen after this point, so a failure anywhere
            ' below can be undone by Transacao_Cancelar in the Catch.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If


            If MsgBox("Informar Número do Cheque Manualmente ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Nr_Cheque = InputBox("Informe o Número do Cheque : ", "Número do Cheque")

                ' A non-numeric entry, including the empty string the InputBox returns on Cancel,
                ' rolls back the transaction just opened before leaving.
                If Not IsNumeric(Nr_Cheque) Then
                    Call Transacao_Cancelar(Me)

                    MsgBox("Número do Cheque Inválido. Favor Tentar Novamente!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            Else
                frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Último Cheque."
                Application.DoEvents()


                Rst_Aux.ActiveConnection = CnBanco
                Rst_Aux.CursorLocation = CursorLocationEnum.adUseClient

                ' ISNULL counts rows without a number as 0. MAX over an empty table yields NULL,
                ' which the IsDBNull branch below turns into a starting number of 1.
                SQL = "SELECT MAX(ISNULL(NR_DOCUMENTO, 0)) AS NR_CHEQUE FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Aux, SQL)

                SQL = String.Empty

                If Not IsDBNull(Rst_Aux.Fields("NR_CHEQUE").Value) Then
                    ' Nr_Cheque is a String: the addition is numeric and the result is stored back
                    ' as text, so a maximum of 150 gives "151".
                    Nr_Cheque = Rst_Aux.Fields("NR_CHEQUE").Value + 1
                Else
                    Nr_Cheque = 1
                End If

                Rst_Aux.Close()
                Rst_Aux = Nothing

            End If

            Call Loading_Inicia(False)

            ' One server timestamp is taken for all cheques of this run and later reduced to a
            ' two-digit year, month and day (yyMMdd).
            Dim Dt_Emissao As String = Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques."
            Application.DoEvents()

            ' EndEdit commits a checkbox still being edited, so the X_BAIXAR_CP values read in the
            ' loop reflect the user's last click.
            dgv_Contas_APagar.EndEdit()
            Ds_Contas_APagar.Tables(0).GetChanges()

            For i = 0 To dgv_Contas_APagar.RowCount - 1

                ' AndAlso skips the comparison for a DBNull cell, which would otherwise throw when
                ' compared with 1.
                If Not IsDBNull(dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value) _
                        AndAlso dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value = 1 Then


                    ' ls_Historico is overwritten for each row, so after the loop its being blank
                    ' is what signals that no row was selected.
                    ls_Historico = "Pagamento Dup. " & dgv_Contas_APagar.Rows(i).Cells("NR_DOCUMENTO_CP").Value


                    Ds_Valor_Extenso = NumeroToExtenso(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value)


                    ' The ? marks bind, in argument order, to value in words, date, account,
                    ' supplier, cheque number, payee, history and amount. Company, branch and user
                    ' codes are concatenated into the text instead. Convert.ToString makes the
                    ' payee a String, and so text, even when the cell is DBNull.
                    Executar_Comando("INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS(" & _
                                    "     DS_VALOR_EXTENSO, " & _
                                    "        CD_EMPRESA, " & _
                                    "             CD_FILIAL, " & _
                                    "              DT_EMISSAO, " & _
                                    "                                     CD_CONTA_CORRENTE, " & _
                                    "                 CD_ENTIDADE, " & _
                                    "                                                                NR_DOCUMENTO, " & _
                                    "               CD_USUARIO, " & _
                                    "            CD_USUARIOAT, " & _
                                    "           DS_NOMINAL, " & _
                                    "                                                                   DS_UTILIZACAO, " & _
                                    "            VL_CHEQUE)" & _
                                    "VALUES " & _
                                    "                                        (?, " & _
                                    Variaveis.Codigo_Empresa & " , " & Variaveis.Codigo_Filial & " , ?,  " & _
                                    "?, " & _
                                    "?, " & _
                                    "?, " & _
                                    Variaveis.Codigo_Usuario & ", " & _
                                    Variaveis.Codigo_Usuario & ", " & _
                                    "?, " & _
                                    "?, " & _
                                    "?)", _
                                    Ds_Valor_Extenso & " ", _
                                    Format(CDate(Dt_Emissao), "yyMMdd"), _
                                    CDbl(txt_Conta_Corrente.Text), _
                                    CDbl(dgv_Contas_APagar.Rows(i).Cells("CD_FORNECEDOR_CP").Value), _
                                    CDbl(Nr_Cheque), _
                                    Convert.ToString(dgv_Contas_APagar.Rows(i).Cells("DS_FORNECEDOR_CP").Value), _
                                    CStr(ls_Historico), _
                                    CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value))


                    ' The number advances only after an insert, so the selected rows get an
                    ' unbroken sequence.
                    Nr_Cheque = Nr_Cheque + 1
                End If

            Next i


            Call Loading_Fim(False)

            ' The commit runs before the selection check, so with nothing ticked an empty
            ' transaction is committed and then the no-selection message is shown.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            If Trim(ls_Historico) = "" Then
                MsgBox("NENHUM TÍTULO SELECIONADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                MsgBox("CHEQUES GERADO COM SUCESSO.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            Nr_Cheque = String.Empty
            ls_Historico = String.Empty
            Ds_Valor_Extenso = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The rollback is wrapped so that an error from it, such as no open transaction,
            ' cannot stop Trata_Erros from reporting the original exception.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try


            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Writes a single cheque for the sum of all selected rows, with CD_ENTIDADE fixed at 1 and
    ''' DS_OBS listing every paid document.
    ''' </summary>
    Private Sub Gerar_Cheque_Unico()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            Application.DoEvents()

            dgv_Contas_APagar.Refresh()

            ' This only flags the field; the Verifica_ErrorProvider check below stops the method
            ' if this or any other control on the form still has an error set.
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


            If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            If MsgBox("Confirma Geração dos Cheque dos Documentos Selecionados ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques."
            Application.DoEvents()


            Dim Rst_Aux As New Recordset
            Dim SQL As String = ""

            Dim Nr_Cheque As String = ""
            Dim ls_Historico = ""
            Dim Ds_Valor_Extenso As String = ""

            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If


            If MsgBox("Informar Número do Cheque Manualmente ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Nr_Cheque = InputBox("Informe o Número do Cheque : ", "Número do Cheque")

                If Not IsNumeric(Nr_Cheque) Then
                    Call Transacao_Cancelar(Me)

                    MsgBox("Número do Cheque Inválido. Favor Tentar Novamente!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            Else
                frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Último Cheque."
                Application.DoEvents()


                With Rst_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient


                    SQL = "SELECT MAX(ISNULL(NR_DOCUMENTO, 0)) AS NR_CHEQUE FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Aux, SQL)

                    SQL = String.Empty

                    If Not IsDBNull(.Fields("NR_CHEQUE").Value) Then
                        Nr_Cheque = .Fields("NR_CHEQUE").Value + 1
                    Else
                        Nr_Cheque = 1
                    End If

                    .Close()
                    Rst_Aux = Nothing
                End With
            End If


            ' The running total is kept as text; each + with a CDbl value is numeric addition
            ' stored back as a string, e.g. "0" + 120.5 + 79.5 gives "200".
            Dim Vl_Total_Cheques As String = "0"

            frm_Principal.st_Status.Text = "Aguarde... Somando Valores dos Cheques."
            Application.DoEvents()

            dgv_Contas_APagar.EndEdit()
            Ds_Contas_APagar.Tables(0).GetChanges()

            For i = 0 To dgv_Contas_APagar.RowCount - 1

                If Not IsDBNull(dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value) _
                        AndAlso dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value = 1 Then

                    Vl_Total_Cheques = Vl_Total_Cheques + CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value)

                    ' Each selected row appends its document number padded to seven digits, a
                    ' dash, the supplier name and five spaces, e.g. document 42 gives "0000042 - "
                    ' followed by the name.
                    ls_Historico = ls_Historico & Format(CDbl(dgv_Contas_APagar.Rows(i).Cells("NR_DOCUMENTO_CP").Value), "0000000") & " - " & _
                                   dgv_Contas_APagar.Rows(i).Cells("DS_FORNECEDOR_CP").Value & Space(5)

                End If

            Next i


            ' With no row selected the transaction is cancelled here, so nothing is written.
            If Trim(ls_Historico) = "" Then
                Call Transacao_Cancelar(Me)

                MsgBox("NENHUM TÍTULO SELECIONADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' Mid drops the last two characters, which are two of the five trailing spaces,
                ' and a CR LF separates the heading from the document list.
                ls_Historico = "Pagamento Duplicatas " & Chr(13) & Chr(10) & _
                                Mid(ls_Historico, 1, Len(ls_Historico) - 2)


                ' "Standard" gives two decimals with group separators, e.g. 1234.5 becomes
                ' "1,234.50" under an English culture. NumeroToExtenso receives this text, and
                ' CDbl parses it back for VL_CHEQUE.
                Vl_Total_Cheques = Format(CDbl(Vl_Total_Cheques), "Standard")


                Ds_Valor_Extenso = NumeroToExtenso(Vl_Total_Cheques)


                Call Loading_Inicia(False)

                frm_Principal.st_Status.Text = "Aguarde... Gerando Cheque."
                Application.DoEvents()

                ' The ? marks bind in order to value in words, date, account, cheque number,
                ' observation and total. CD_ENTIDADE is the literal 1, and there is no payee
                ' column.
                Executar_Comando("INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS(" & _
                                "     DS_VALOR_EXTENSO, " & _
                                "        CD_EMPRESA, " & _
                                "             CD_FILIAL, " & _
                                "              DT_EMISSAO, " & _
                                "                                                    CD_CONTA_CORRENTE, " & _
                                "             CD_ENTIDADE, " & _
                                " NR_DOCUMENTO, " & _
                                "               CD_USUARIO, " & _
                                "            CD_USUARIOAT, " & _
                                "           DS_OBS, " & _
                                "                   VL_CHEQUE)" & _
                                "VALUES " & _
                                "                                        (?, " & _
                                Variaveis.Codigo_Empresa & " , " & Variaveis.Codigo_Filial & " , ?,  " & _
                                "?, " & _
                                "1, " & _
                                "       ?, " & _
                                Variaveis.Codigo_Usuario & ", " & _
                                Variaveis.Codigo_Usuario & ", " & _
                                "?, " & _
                                "?)", _
                                Ds_Valor_Extenso & " ", _
                                Format(Busca_DataHora_Servidor(1), "yyMMdd"), _
                                CDbl(txt_Conta_Corrente.Text), _
                                CDbl(Nr_Cheque), _
                                CStr(ls_Historico), _
                                CDbl(Vl_Total_Cheques))


                Call Loading_Fim(False)
            End If


            ' If the commit fails, the method returns without the success message.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            Nr_Cheque = String.Empty
            ls_Historico = String.Empty
            Ds_Valor_Extenso = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            MsgBox("CHEQUES GERADO COM SUCESSO.", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception

            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try


            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs one command on CnBanco, appending a positional parameter for each value in call order,
    ''' so the count and order of Valores must match the ? marks in Sql.
    ''' </summary>
    Private Sub Executar_Comando(ByVal Sql As String, ByVal ParamArray Valores() As Object)
        Dim Cmd As New Command
        Cmd.ActiveConnection = CnBanco
        Cmd.CommandType = CommandTypeEnum.adCmdText
        Cmd.CommandText = Sql
        For Each Valor As Object In Valores
            If TypeOf Valor Is String Then
                ' Strings become adVarWChar sized by their length; Math.Max keeps the size at
                ' least 1 for an empty string.
                Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(Valor).Length), Valor))
            Else
                ' Every non-String value, DBNull included, is bound as adDouble, which is why
                ' callers convert numbers with CDbl.
                Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, Valor))
            End If
        Next
        Cmd.Execute()
    End Sub

End Class
