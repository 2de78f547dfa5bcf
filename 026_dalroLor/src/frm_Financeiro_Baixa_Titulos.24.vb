' Settles receivable and payable titles from a two-tab form, resolving accounting accounts,
' generating installments and validating the situation-update fields. Busca_Conta_Contabil returns
' an entity's account code. When the company generates accounts automatically it matches the
' entity's CPF/CNPJ against the chart of accounts; otherwise it reads a per-entity view. In both
' cases the selected tab picks the receivable or payable side. Gerar_Parcelas_CP and
' Gerar_Parcelas_CR split a title's value over the day offsets of a payment form and insert one
' installment per offset, spreading leftover cents one per installment. The remaining handlers
' drive the situation-update group, whose date validation runs only while a flag set on entering
' the group is true.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the account code, or the Long default 0 when no row matches, the tab is neither
    ''' known caption, or an exception is reported by Trata_Erros.
    ''' </summary>
    Private Function Busca_Conta_Contabil(ByVal Cd_Entidade As Long) As Long
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
            Application.DoEvents()
            ' Company setting read as Boolean; it only matters for non-foreign entities in the
            ' automatic branch, where it switches from exact to partial document matching.
            Dim X_Usa_Conta_CTB As Boolean = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
            Dim strsql As String = ""

            ' The automatic branch searches TBL_CONTABIL_PLANO_CONTAS by document number; the
            ' other branch reads preassigned accounts from SEL_ENTIDADES_CONTA_CONTABEIS.
            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                Dim rst_qry As New ADODB.Recordset
                With rst_qry
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The entity's international registration number; the filter built below from
                    ' it is used only by the foreign-entity query.
                    Dim documentoEntidade As String = retornarValorConsulta(Of String)($"SELECT NR_REGISTRO_INTERNACIONAL FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {Cd_Entidade}", "", False)
                    Dim sbSQL As New System.Text.StringBuilder()

                    ' A document containing a dot is treated as already formatted and matched as
                    ' is. Otherwise both the Formata_RegistroInternacional form and the raw value
                    ' are tried. Single quotes are doubled so the value stays inside the SQL
                    ' literal.
                    If Not documentoEntidade = "" Then
                        If documentoEntidade.Contains(".") Then
                            sbSQL.Append($"NR_CPFCNPJ = '{Replace(documentoEntidade, "'", "''")}'")
                        Else
                            sbSQL.Append($"NR_CPFCNPJ = '{Replace(Formata_RegistroInternacional(documentoEntidade), "'", "''")}' OR ")
                            sbSQL.Append($"NR_CPFCNPJ = '{Replace(documentoEntidade, "'", "''")}'")
                        End If
                    Else
                        ' With no document the filter is always false, so a foreign entity without
                        ' one gets no account and the function returns 0.
                        sbSQL.Append("1 = 0")
                    End If

                    If verificaEntidadeEstrangeira(CInt(Cd_Entidade)) Then
                        ' X_ATRIBUTO is 1 on the "Contas a Receber" tab and 2 on any other tab;
                        ' the OR filter is parenthesised so it does not swallow the AND
                        ' conditions.
                        strsql = $"SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE ({sbSQL.ToString()}) AND (X_ATRIBUTO = {If(tab_Titulos.SelectedTab.Text = "Contas a Receber", 1, 2)}) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    ElseIf X_Usa_Conta_CTB Then
                        ' Matches any account whose NR_CPFCNPJ contains the first ten characters
                        ' of the entity's document. Entities sharing that leading part therefore
                        ' resolve to the same account.
                        strsql = $"SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (NR_CPFCNPJ Like '%{Replace(Mid(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", ""), 1, 10), "'", "''")}%') AND (X_ATRIBUTO = {If(tab_Titulos.SelectedTab.Text = "Contas a Receber", 1, 2)}) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        ' Exact match on the entity's full NR_CPFCNPJ.
                        strsql = $"SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (NR_CPFCNPJ = '{Replace(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", ""), "'", "''")}') AND (X_ATRIBUTO = {If(tab_Titulos.SelectedTab.Text = "Contas a Receber", 1, 2)}) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    ' CursorLocation 3 is the ADO client-side cursor, which makes RecordCount
                    ' reliable for the checks below.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_qry, strsql)
                    strsql = String.Empty

                    If .RecordCount > 0 Then
                        ' When several accounts match, the first row returned wins.
                        Busca_Conta_Contabil = rst_qry.Fields("CD_CONTA").Value
                        .Close()
                        rst_qry = Nothing
                    Else
                        .Close()
                        rst_qry = Nothing
                    End If
                End With
            Else
                Dim rst_qry As New ADODB.Recordset
                With rst_qry
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    strsql = "SELECT * FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_qry, strsql)
                    strsql = String.Empty

                    If .RecordCount > 0 Then
                        ' The tab caption selects the customer or supplier account column; any
                        ' other caption leaves the result at 0.
                        Select Case tab_Titulos.SelectedTab.Text
                            Case "Contas a Receber"
                                Busca_Conta_Contabil = rst_qry.Fields("CD_CONTA_CTB_CLI").Value
                            Case "Contas a Pagar"
                                Busca_Conta_Contabil = rst_qry.Fields("CD_CONTA_CTB_FOR").Value
                        End Select
                    End If
                    .Close()
                    rst_qry = Nothing
                End With
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Vl_Titulo is parsed with CDbl under the current culture, and Dt_Lancamento is the base date
    ''' to which each day offset is added.
    ''' </summary>
    Private Sub Gerar_Parcelas_CP(ByVal Cd_Lancamento As Long, ByVal Vl_Titulo As String, ByVal Cod_FrPagto As String, ByVal Dt_Lancamento As String)
        Dim Valor_Total As Double
        Dim Vl_Adicional As String
        Dim strsql As String
        Dim Rst_Qry As ADODB.Recordset
        Dim Valor As Double
        Dim Resto As Double
        Dim Acrescentar As Double

        Try
            Valor_Total = CDbl(Vl_Titulo)
            ' The extra value from the payment form is added to every installment, so the inserted
            ' total exceeds Vl_Titulo by the installment count times this value; non-numeric or
            ' empty results fall back to "0".
            Vl_Adicional = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_ADICIONAL_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_FrPagto, "", "")
            If Not IsNumeric(Vl_Adicional) Then Vl_Adicional = "0"
            ' Zero or negative totals stop here, before the loading indicator is started.
            If Not Valor_Total > 0 Then
                MsgBox("Valor Total Igual a Zero.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Call Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            Rst_Qry = New ADODB.Recordset
            With Rst_Qry
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ' Each configured row becomes one installment: CD_ITEM is its number and NR_DIAS
                ' its offset in days from the base date.
                strsql = "SELECT CD_ITEM, " & _
                                "NR_DIAS " & _
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " & _
                          "WHERE (CD_FORMA_PAGAMENTO = " & Cod_FrPagto & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Qry, strsql)
                strsql = String.Empty
                If .RecordCount > 0 Then
                    If Valor_Total > 0 Then
                        ' The value is split evenly and rounded to cents, e.g. 100 over 3 rows
                        ' gives 33,33.
                        Valor = CDbl(Format(Valor_Total / Rst_Qry.RecordCount, "0.00"))
                        ' Cuts the text of Valor two characters after the position of the comma
                        ' found in its "Standard" format. This relies on a comma decimal
                        ' separator: in pt-BR, 33,33 stays 33,33.
                        Valor = CDbl(Strings.Left(Valor, InStr(1, Format(Valor, "Standard"), ",") + 2))
                        ' Cents left over after the even split, e.g. 100 - 33,33 * 3 = 0,01, which
                        ' becomes 1 on the next line; 200 over 3 gives 66,67 each and -0,01, which
                        ' becomes -1.
                        Resto = CDbl(Format(Valor_Total - (Valor * Rst_Qry.RecordCount), "0.00"))
                        Resto = Math.Round(Resto * 100)
                    End If
                    If Valor > 0 Then
                        Do While Not .EOF
                            If Resto > 0 Then
                                ' AbsolutePosition is 1-based, so the first Resto installments
                                ' each receive one extra cent. For 100 over 3 this gives 33,34,
                                ' 33,33 and 33,33. When Resto is 0, Acrescentar keeps its initial
                                ' 0.
                                If Resto >= Rst_Qry.AbsolutePosition Then
                                    Acrescentar = 0.01
                                Else
                                    Acrescentar = 0
                                End If
                            ElseIf Resto < 0 Then
                                ' A negative remainder takes one cent off each of the first
                                ' |Resto| installments, e.g. 66,66, 66,67 and 66,67 for 200 over
                                ' 3.
                                If (Resto * (-1)) >= Rst_Qry.AbsolutePosition Then
                                    Acrescentar = -0.01
                                Else
                                    Acrescentar = 0
                                End If
                            End If
                            ' The due date is written as yyyy/MM/dd and read by CONVERT style 102.
                            ' Replace turns the decimal comma into a dot so SQL Server receives a
                            ' numeric literal.
                            CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                                            "(CD_LANCAMENTO, " & _
                                             "CD_USUARIO, " & _
                                             "CD_USUARIOAT, " & _
                                             "NR_PARCELA, " & _
                                             "DT_VENCIMENTO, " & _
                                             "VL_PARCELA) VALUES " & _
                                             "(" & Cd_Lancamento & ", " & _
                                             Codigo_Usuario & ", " & _
                                             Codigo_Usuario & ", " & _
                                             Rst_Qry.Fields("Cd_Item").Value & ", " & _
                                             "CONVERT(DATETIME, '" & Format(CDate(Dt_Lancamento).AddDays(Rst_Qry.Fields("Nr_Dias").Value), "yyyy/MM/dd") & "',102), " & _
                                             Replace(Valor + Acrescentar + CDbl(Vl_Adicional), ",", ".") & ")")
                            .MoveNext()
                        Loop
                    Else
                        ' Reached when the rounded share is not positive, so no installment is
                        ' inserted.
                        MsgBox("Documento sem Valor Financeiro.", vbExclamation, My.Application.Info.Title)
                    End If
                    Valor = 0
                    Resto = 0
                    Acrescentar = 0
                End If
                ' Runs whether or not any day rows existed; a payment form with no days inserts
                ' nothing and shows no message.
                .Close()
                Rst_Qry = Nothing
            End With
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same split and cent distribution as Gerar_Parcelas_CP, but rows go to the receivable
    ''' installments table and offsets count from the issue date.
    ''' </summary>
    Private Sub Gerar_Parcelas_CR(ByVal Cd_Lancamento As Long, ByVal Vl_Titulo As String, ByVal Cod_FrPagto As String, ByVal Dt_Emissao As String)
        Dim Valor_Total As Double
        Dim Vl_Adicional As String
        Dim strsql As String
        Dim Rst_Qry As ADODB.Recordset
        Dim Valor As Double
        Dim Resto As Double
        Dim Acrescentar As Double

        Try
            Valor_Total = CDbl(Vl_Titulo)
            Vl_Adicional = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_ADICIONAL_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_FrPagto, "", "")
            If Not IsNumeric(Vl_Adicional) Then Vl_Adicional = "0"
            If Not (Valor_Total > 0) Then
                MsgBox("Valor Total Igual a Zero.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' A missing or unparsable issue date is replaced by the server date from
            ' Busca_DataHora_Servidor before offsets are applied.
            If Not IsDate(Dt_Emissao) Then Dt_Emissao = Busca_DataHora_Servidor(1)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Rst_Qry = New ADODB.Recordset
            With Rst_Qry
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                strsql = "SELECT CD_ITEM, " & _
                                "NR_DIAS " & _
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " & _
                          "WHERE (CD_FORMA_PAGAMENTO = " & Cod_FrPagto & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Qry, strsql)
                strsql = String.Empty

                If .RecordCount > 0 Then
                    If Valor_Total > 0 Then
                        ' Same even split and truncation as the payable version: the remainder in
                        ' cents is assigned to the first installments in recordset order.
                        Valor = CDbl(Format(Valor_Total / Rst_Qry.RecordCount, "0.00"))
                        Valor = CDbl(Strings.Left(Valor, InStr(1, Format(Valor, "Standard"), ",") + 2))
                        Resto = CDbl(Format(Valor_Total - (Valor * Rst_Qry.RecordCount), "0.00"))
                        Resto = Math.Round(Resto * 100)
                    End If
                    If Valor > 0 Then
                        Do While Not .EOF
                            If Resto > 0 Then
                                If Resto >= Rst_Qry.AbsolutePosition Then
                                    Acrescentar = 0.01
                                Else
                                    Acrescentar = 0
                                End If
                            ElseIf Resto < 0 Then
                                If (Resto * (-1)) >= Rst_Qry.AbsolutePosition Then
                                    Acrescentar = -0.01
                                Else
                                    Acrescentar = 0
                                End If
                            End If
                            ' One receivable installment per payment-form day, with value equal to
                            ' share plus cent adjustment plus the form's additional value.
                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                            "(CD_LANCAMENTO, " & _
                                             "CD_USUARIO, " & _
                                             "CD_USUARIOAT, " & _
                                             "NR_PARCELA, " & _
                                             "DT_VENCIMENTO, " & _
                                             "VL_PARCELA) VALUES " & _
                                             "(" & Cd_Lancamento & ", " & _
                                             Codigo_Usuario & ", " & _
                                             Codigo_Usuario & ", " & _
                                             Rst_Qry.Fields("Cd_Item").Value & ", " & _
                                             "CONVERT(DATETIME, '" & Format(CDate(Dt_Emissao).AddDays(Rst_Qry.Fields("Nr_Dias").Value), "yyyy/MM/dd") & "',102), " & _
                                             Replace(Valor + Acrescentar + CDbl(Vl_Adicional), ",", ".") & ")")
                            .MoveNext()
                        Loop
                    Else
                        MsgBox("Documento sem Valor Financeiro.", vbExclamation, My.Application.Info.Title)
                    End If
                    Valor = 0
                    Resto = 0
                    Acrescentar = 0
                End If
                .Close()
                Rst_Qry = Nothing
            End With
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether any receivable grid row is marked X_BAIXAR = 1; exceptions are reported and
    ''' yield False.
    ''' </summary>
    Private Function hasCheckedRow(ByVal field As String) As Boolean
        Dim i As Integer = 0
        Dim newRows As List(Of DataGridViewRow) = New List(Of DataGridViewRow)()

        Try
            ' Ends the current edit first so a checkbox just clicked but not yet committed is
            ' counted.
            If Me.dgv_Contas_AReceber.IsCurrentCellDirty Or Me.Ds_Contas_AReceber.HasChanges Then
                Me.dgv_Contas_AReceber.EndEdit()
                Ds_Contas_AReceber.Tables(0).GetChanges()
            End If

            For i = 0 To Me.dgv_Contas_AReceber.RowCount - 1
                ' Rows whose X_BAIXAR is DBNull are skipped rather than compared.
                If Not IsDBNull(Me.dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) Then

                    If Me.dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1 Then
                        newRows.Add(Me.dgv_Contas_AReceber.Rows(i))
                    End If
                End If
            Next

            If newRows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Persists the column layout of both grids under this form's name.
    ''' </summary>
    Private Sub SalvarConfiguracaoColunasGrids()
        SalvarConfiguracaoColunasGrid(Me.Name, Me.dgv_Contas_AReceber, False)
        SalvarConfiguracaoColunasGrid(Me.Name, Me.dgv_Contas_APagar, False)
    End Sub

    ''' <summary>
    ''' With no message the default warning about selecting a title before sending e-mail is shown;
    ''' 48 is the exclamation icon style.
    ''' </summary>
    Private Sub NaoTemTitulos(Optional msg As String = "")
        Try
            If String.IsNullOrEmpty(msg) Then
                MsgBox("NENHUM TÍTULO FOI SELECIONADO!" & vbNewLine & "Selecione algum título para enviar o e-mail.", 48, My.Application.Info.Title)
            Else
                MsgBox(msg, 48, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After the lookup, TAB moves focus onward so the field's Validating handler runs on the
    ''' chosen code.
    ''' </summary>
    Private Sub btnContaCorrenteEntrada_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteEntrada.Click
        PesquisarContaCorrenteEntrada()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnSituacao_Click(sender As Object, e As EventArgs) Handles btnSituacao.Click
        PesquisarSituacaoTitulo()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmdAtualizarSituacaoTitulos_Click(sender As Object, e As EventArgs) Handles cmdAtualizarSituacaoTitulos.Click
        AtualizarSituacaoTitulos()
    End Sub

    Private Sub grbAtualizarSituacaoTitulos_Enter(sender As Object, e As EventArgs) Handles grbAtualizarSituacaoTitulos.Enter
        ' Turns on the date validation in txtDataAtualizacaoSituacao_Validating while focus is
        ' inside this group.
        ValidarCamposGrupoAtualizarSituacaoTitulo = True
    End Sub

    Private Sub grbAtualizarSituacaoTitulos_Leave(sender As Object, e As EventArgs) Handles grbAtualizarSituacaoTitulos.Leave
        ' Leaving the group turns that validation off and clears its error marks, so other parts
        ' of the form are not blocked.
        ValidarCamposGrupoAtualizarSituacaoTitulo = False
        RemoverErrosGrupoAtualizarSituacaoTitulos()
    End Sub

    Private Sub txtContaCorrenteEntrada_GotFocus(sender As Object, e As EventArgs) Handles txtContaCorrenteEntrada.GotFocus
        ComFocus(Me, txtContaCorrenteEntrada, "Conta Corrente de Entrada.", 1)
    End Sub

    Private Sub txtContaCorrenteEntrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaCorrenteEntrada.KeyDown
        ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarContaCorrenteEntrada()
        End If
    End Sub

    Private Sub txtContaCorrenteEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaCorrenteEntrada.KeyPress
        ' Each keystroke is replaced by the character whose code Numeros returns for the typed
        ' character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaCorrenteEntrada_LostFocus(sender As Object, e As EventArgs) Handles txtContaCorrenteEntrada.LostFocus
        SemFocus(Me, txtContaCorrenteEntrada, 2)
    End Sub

    ''' <summary>
    ''' A numeric code is looked up; an unknown code cancels validation so focus stays in the field.
    ''' </summary>
    Private Sub txtContaCorrenteEntrada_Validating(sender As Object, e As CancelEventArgs) Handles txtContaCorrenteEntrada.Validating
        If IsNumeric(txtContaCorrenteEntrada.Text) Then
            lblContaCorrenteEntrada.Text = ObterDescricaoContaCorrente(CInt(txtContaCorrenteEntrada.Text))

            If String.IsNullOrEmpty(lblContaCorrenteEntrada.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteEntrada, "Nenhuma Conta Corrente Encontrada com este Código.", ErrorIconAlignment.MiddleLeft)
                txtContaCorrenteEntrada.SelectAll()
                e.Cancel = True
                Exit Sub
            Else
                ' An empty message clears any earlier error icon on the field.
                Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteEntrada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Else
            ' A blank or non-numeric code clears the description. An error is shown only when
            ' IsContaCorrenteEntradaObrigatoria is true, and focus is still allowed to leave.
            lblContaCorrenteEntrada.Text = ""

            If IsContaCorrenteEntradaObrigatoria() Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteEntrada, "Código da Conta Corrente de Entrada é Obrigatório Quando a Situação Gera Transferência.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteEntrada, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txtDataAtualizacaoSituacao_GotFocus(sender As Object, e As EventArgs) Handles txtDataAtualizacaoSituacao.GotFocus
        ComFocus(Me, txtDataAtualizacaoSituacao, "Data de Atualização da Situação.", 0)
    End Sub

    Private Sub txtDataAtualizacaoSituacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataAtualizacaoSituacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataAtualizacaoSituacao_LostFocus(sender As Object, e As EventArgs) Handles txtDataAtualizacaoSituacao.LostFocus
        SemFocus(Me, txtDataAtualizacaoSituacao, 1)
    End Sub

    Private Sub txtDataAtualizacaoSituacao_Validating(sender As Object, e As CancelEventArgs) Handles txtDataAtualizacaoSituacao.Validating
        ' Date checks apply only while the group flag is set. When Format_Data returns False,
        ' validation is cancelled and focus stays.
        If ValidarCamposGrupoAtualizarSituacaoTitulo Then
            If Not String.IsNullOrEmpty(Me.txtDataAtualizacaoSituacao.Text.Trim()) Then
                If Not Format_Data(Me.txtDataAtualizacaoSituacao, Me.txtDataAtualizacaoSituacao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' An empty date shows an error icon but does not cancel, so focus can still move.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDataAtualizacaoSituacao, "Data de Atualização da Situação é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txtSituacao_GotFocus(sender As Object, e As EventArgs) Handles txtSituacao.GotFocus
        ComFocus(Me, txtSituacao, "Situação do Título.", 1)
    End Sub

    Private Sub txtSituacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSituacao.KeyDown
        ' Same lookup shortcut as the conta corrente field, opening the situation search.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarSituacaoTitulo()
        End If
    End Sub

    Private Sub txtSituacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSituacao.KeyPress
        ' Keystrokes pass through Numeros, as in the other fields of this group.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtSituacao_LostFocus(sender As Object, e As EventArgs) Handles txtSituacao.LostFocus
        ' The last argument of SemFocus is 2 here and for txtContaCorrenteEntrada, but 1 for the
        ' date field.
        SemFocus(Me, txtSituacao, 2)
    End Sub

End Class
