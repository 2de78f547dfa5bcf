Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>The current accounts that already have rows in this user's statement.</summary>
    Private Function Carrega_Conta_Corrente_Lancada() As List(Of Long)
        Dim Contas As New List(Of Long)
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT DISTINCT CD_CONTA_CORRENTE FROM DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE WHERE (CD_USUARIO = ?) AND (CD_CONTA_CORRENTE IS NOT NULL)", CLng(Codigo_Usuario))
        Do While Not Rs.EOF
            Contas.Add(CLng(Rs.Fields("CD_CONTA_CORRENTE").Value))
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Contas
    End Function

    ''' <summary>
    ''' Adds to this user's statement one row with no amount, dated on the initial date, for each
    ''' current account of the filter (the codes typed, else every account of the company) that has
    ''' no row yet, so an account without movement in the period is still listed with its balance.
    ''' </summary>
    Private Sub Gera_Saldo_Conta_Corrente_Faltante(ByVal Contas_Lancadas As List(Of Long))
        frm_Principal.st_Status.Text = "Aguarde... Gerando Saldo das Contas sem Movimento."
        Application.DoEvents()

        Dim Contas As New List(Of Long)
        If Trim(txt_Conta_Corrente.Text) <> "" Then
            Contas.AddRange(Split(txt_Conta_Corrente.Text, ";").Where(Function(c) IsNumeric(c)).Select(Function(c) CLng(c)))
        Else
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT CD_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_EMPRESA = ?)", CLng(Codigo_Empresa))
            Do While Not Rs.EOF
                Contas.Add(CLng(Rs.Fields("CD_CONTA_CORRENTE").Value))
                Rs.MoveNext()
            Loop
            Rs.Close()
        End If

        For Each Conta As Long In Contas.Distinct().Where(Function(c) Not Contas_Lancadas.Contains(c))
            Executar_Consulta("INSERT INTO DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE (CD_USUARIO, CD_LANCAMENTO, DS_ORIGEM, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, DT_PAGAMENTO, " &
                              "DS_REFERENTE, DS_HISTORICO, VL_SAIDA, ORIGEM_DATA) " &
                              "SELECT ?, 0, 'SLD', CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, ?, 'SALDO', 'SALDO', 0, ? FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = ?)",
                              CLng(Codigo_Usuario), CDate(txt_DtInicial.Text), CLng(cmb_Data_Filtrar.SelectedIndex), Conta)
        Next
    End Sub

End Class
