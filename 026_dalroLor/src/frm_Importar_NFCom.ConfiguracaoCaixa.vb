Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

    ''' <summary>The accounts and history a cash purchase entry is written with.</summary>
    Private Class ConfiguracaoCaixa
        Public ContaCorrente As String
        Public ContaEntrada As String
        Public Historico As String
    End Class

    ''' <summary>
    ''' Reads the cash account, the cash-payment account and the payment history from the
    ''' configuration row of SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA. A missing one is reported to
    ''' the user and leaves ContaCorrente empty, which makes GeraCaixa stop.
    ''' </summary>
    Private Function ValidarEObterConfiguracoesCaixa(ByVal Rst_Gera_Caixa As ADODB.Recordset) As ConfiguracaoCaixa
        Dim configuracao As New ConfiguracaoCaixa

        If IsDBNull(Rst_Gera_Caixa.Fields("CD_CONTA_CORRENTE").Value) Then
            MsgBox("Código da Conta Caixa não Configurado." & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return configuracao
        End If

        If IsDBNull(Rst_Gera_Caixa.Fields("CD_HISTORICO").Value) Then
            MsgBox("Código do Histórico Contábil de Pagamentos não Configurado." & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return configuracao
        End If

        If IsDBNull(Rst_Gera_Caixa.Fields("CD_CONTA_ENTRADA").Value) Then
            MsgBox("Código da Conta Contábil de Pagamento à Vista não Configurado." & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return configuracao
        End If

        configuracao.ContaCorrente = Rst_Gera_Caixa.Fields("CD_CONTA_CORRENTE").Value.ToString()
        configuracao.Historico = Rst_Gera_Caixa.Fields("CD_HISTORICO").Value.ToString()
        configuracao.ContaEntrada = Rst_Gera_Caixa.Fields("CD_CONTA_ENTRADA").Value.ToString()
        Return configuracao
    End Function

    ''' <summary>
    ''' The entry date chosen for the note with the clock time of the import, so entries of one day
    ''' keep their order. A date that cannot be read gives the current moment.
    ''' </summary>
    Private Function ObterDataHora(ByVal dataEntrada As String) As DateTime
        Dim data As DateTime
        If Not DateTime.TryParse(dataEntrada, data) Then Return DateTime.Now

        Dim horaAtual = DateTime.Now
        Return New DateTime(data.Year, data.Month, data.Day, horaAtual.Hour, horaAtual.Minute, horaAtual.Second)
    End Function

End Class
