' Validates the date-range text boxes of a financial report form and builds the per-user
' projection data that the report reads. The two Validating handlers mark the start or end date as
' required when only the other one is filled. Otherwise they pass a non-blank value to Format_Data
' and cancel leaving the box when it fails. Projecoes checks the main date range and builds one
' SQL filter from the chosen date column, the semicolon-separated code boxes and the layout. It
' then clears this user's rows in TMP_FINANCEIRO_PROJECOES and refills them from the payable and
' receivable projection views with that same filter, and may then run Relatorio.
Imports System.ComponentModel

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requires the start date only when the end date is filled, so leaving both empty is accepted.
    ''' Clearing the message first removes an earlier error once the pair is consistent again.
    ''' </summary>
    Private Sub txtDInicial5_Validating(sender As Object, e As CancelEventArgs) Handles txtDInicial5.Validating

        Try
            If txtDInicial5.Text = "" And txtDFinal5.Text <> "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDInicial5, "A Data inicial é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDInicial5, "", ErrorIconAlignment.MiddleLeft)
                If Trim(txtDInicial5.Text) <> "" Then
                    ' A non-blank value that Format_Data rejects sets e.Cancel, which keeps focus
                    ' in this box until it is corrected.
                    If Not Format_Data(txtDInicial5, txtDInicial5.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions are reported through Trata_Erros with the handler's name and not
            ' rethrown, so e.Cancel stays False and focus may leave the box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the start date check: the end date is required only when the start date is filled.
    ''' </summary>
    Private Sub txtDFinal5_Validating(sender As Object, e As CancelEventArgs) Handles txtDFinal5.Validating

        Try
            If txtDInicial5.Text <> "" And txtDFinal5.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDFinal5, "A Data final é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDFinal5, "", ErrorIconAlignment.MiddleLeft)
                If Trim(txtDFinal5.Text) <> "" Then
                    If Not Format_Data(txtDFinal5, txtDFinal5.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps only the pieces that parse as Long and writes each one back through ToString. For
    ''' example, "12; x ;007" splits into "12", " x " and "007", drops the "x" and gives "12;7".
    ''' Empty input, or input with no valid piece, returns an empty string.
    ''' </summary>
    Private Function Codigos_Numericos(ByVal texto As String) As String
        Dim _Codigos As New List(Of String)
        For Each _Parte As String In Split(texto, ";")
            Dim _Valor As Long
            If Long.TryParse(Trim(_Parte), _Valor) Then
                _Codigos.Add(_Valor.ToString())
            End If
        Next
        ' Rejoining with ";" lets callers turn each separator into an OR clause with Replace.
        Return String.Join(";", _Codigos)
    End Function

    ''' <summary>
    ''' With exibirProjecoes True, the method stops after the temporary table is filled and skips
    ''' the record check and the report.
    ''' </summary>
    Private Sub Projecoes(Optional exibirProjecoes As Boolean = False)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' These errors go on the shared ErrorProvider. Verifica_ErrorProvider then checks the
            ' whole form, so errors still set by the Validating handlers also stop the run.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Both dates are compared only when both parse, because CDate would throw on invalid
            ' text.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            ' A true base condition lets every later clause be appended with a leading " AND".
            Dim _Filtro As String = "(CD_LANCAMENTO > 0)"
            ' Index 0 filters on the due date and any other index on the issue date. Both bounds
            ' are sent as yyyy-MM-dd text and converted with CONVERT style 102.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    _Filtro += " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & _
                        Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case Else
                    _Filtro += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & _
                        Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select


            If Trim(Me.ed_Empresa.Text) <> "" Then
                ' For example, "1;2" in ed_Empresa appends " AND (CD_EMPRESA = 1 OR CD_EMPRESA =
                ' 2)". The parentheses keep the OR list from escaping the surrounding AND chain.
                _Filtro += " AND (CD_EMPRESA = " & Replace(Codigos_Numericos(Me.ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(Me.ed_Filial.Text) <> "" Then
                _Filtro += " AND (CD_FILIAL = " & Replace(Codigos_Numericos(Me.ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(Me.txt_Entidade.Text) <> "" Then
                _Filtro += " AND (CD_ENTIDADE = " & Replace(Codigos_Numericos(Me.txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                _Filtro += " AND (CD_VENDEDOR = " & Replace(Codigos_Numericos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
            End If

            If Trim(txt_Servico.Text) <> "" Then
                _Filtro += " AND (CD_SERVICO = " & Replace(Codigos_Numericos(txt_Servico.Text), ";", " OR CD_SERVICO = ") & ")"
            End If

            ' Every layout except "Previsto x Realizado" is limited to unpaid items, meaning rows
            ' with no payment date. That layout also keeps paid ones.
            If cmb_Layout.Text <> "Previsto x Realizado" Then
                _Filtro += " AND (DT_PAGAMENTO IS NULL)"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are deleted, so each user's data in the shared table is
            ' rebuilt on its own and a rerun does not duplicate rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PROJECOES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Pagar."
            Application.DoEvents()

            Dim _Sql As String

            _Sql = ""

            '   Gerando Projeções de Pagto.
            _Sql = "INSERT INTO DBO.TMP_FINANCEIRO_PROJECOES(CD_USUARIO,          " & _
                                  "CD_LANCAMENTO, NR_PARCELA, CD_LANCAMENTO_CP, NR_PARCELA_CP, CD_EMPRESA, CD_FILIAL, CD_TIPO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, VL_PARCELA, VL_PARCELA_CP, CD_VENDEDOR, DS_VENDEDOR, NR_PR_REPASSE, CD_CONTA_GERENCIAL, DT_INICIO_CONTRATO, CD_SERVICO, DS_SERVICO, VL_DIFERENCA, VL_PAGAMENTO " & _
                           ") " & _
                           "SELECT " & _
                           "	                      	  " & Codigo_Usuario & " , " & _
                           "CD_LANCAMENTO, NR_PARCELA, CD_LANCAMENTO_CP, NR_PARCELA_CP, CD_EMPRESA, CD_FILIAL, CD_TIPO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, VL_PARCELA, VL_PARCELA_CP, CD_VENDEDOR, DS_VENDEDOR, NR_PR_REPASSE, CD_CONTA_GERENCIAL, DT_INICIO_CONTRATO, CD_SERVICO, DS_SERVICO, VL_DIFERENCA, VL_PAGAMENTO FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_PROJECOES WHERE (" & _Filtro & ")"
            ' The payables insert also copies the CP launch and installment, the CP installment
            ' value, the difference and the payment value. The receivables insert below leaves
            ' these columns out.
            CnBanco.Execute(_Sql)

            _Sql = ""

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Receber."
            Application.DoEvents()

            '   Gerando Projeções de Receb.
            _Sql = "INSERT INTO DBO.TMP_FINANCEIRO_PROJECOES(CD_USUARIO,          " & _
                                  "CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_TIPO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, VL_PARCELA, CD_VENDEDOR, DS_VENDEDOR, NR_PR_REPASSE, CD_CONTA_GERENCIAL, DT_INICIO_CONTRATO, CD_SERVICO, DS_SERVICO " & _
                           ") " & _
                           "SELECT        		                  " & Codigo_Usuario & " , " & _
                           "CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_TIPO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, VL_PARCELA, CD_VENDEDOR, DS_VENDEDOR, NR_PR_REPASSE, CD_CONTA_GERENCIAL, DT_INICIO_CONTRATO, CD_SERVICO, DS_SERVICO  FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES WHERE (" & _Filtro & ") AND (X_ATIVO = 1)"
            ' Receivables use the same filter plus X_ATIVO = 1.
            CnBanco.Execute(_Sql)

            _Sql = ""
            _Filtro = String.Empty

            Call Loading_Fim(False)

            ' When Busca_RecordCount returns False for this user's rows, the method exits before
            ' Relatorio and before the status is set to "Pronto.".
            If Not exibirProjecoes Then
                If Not Busca_RecordCount("TMP_FINANCEIRO_PROJECOES", "CD_USUARIO = " & Codigo_Usuario) Then
                    Exit Sub
                End If
                Call Relatorio()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure while filtering or inserting is reported with the method name. The
            ' status text is left at whatever step was last shown.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
