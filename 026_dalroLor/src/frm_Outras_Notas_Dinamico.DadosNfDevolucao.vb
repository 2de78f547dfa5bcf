Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas

Partial Public Class frm_Outras_Notas_Dinamico

    ''' <summary>
    ''' Guarda nos campos _...Nf os dados da nota de devolução (tipo de documento, filial, documento,
    ''' datas, fretes, total e entidade), lidos de SEL_NOTAS_EMITIDAS.
    ''' </summary>
    Private Sub ObterDadosNf(ByVal notaFiscal As NotasEmitidasView)
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT CD_TIPODOCUMENTO, CD_FILIAL, NR_DOCUMENTO, DT_EMISSAO, DT_LANCAMENTO, VL_FRETE, VL_FRETE_FOB, VL_TOTAL, CD_ENTIDADE " &
                                                      "FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = ?", CLng(notaFiscal.Codigo))
        If Not Rs.EOF Then
            _tipoDocumentoNf = CInt(Val(Rs.Fields("CD_TIPODOCUMENTO").Value))
            _filialNf = CInt(Val(Rs.Fields("CD_FILIAL").Value))
            _documentoFiscalNf = If(IsDBNull(Rs.Fields("NR_DOCUMENTO").Value), "", CStr(Rs.Fields("NR_DOCUMENTO").Value))
            If IsDate(Rs.Fields("DT_EMISSAO").Value) Then _dataEmissaoNf = CDate(Rs.Fields("DT_EMISSAO").Value)
            If IsDate(Rs.Fields("DT_LANCAMENTO").Value) Then _dataLancamentoNf = CDate(Rs.Fields("DT_LANCAMENTO").Value)
            _valorFreteNf = If(IsNumeric(Rs.Fields("VL_FRETE").Value), CDec(Rs.Fields("VL_FRETE").Value), 0D)
            _valorFreteFob = If(IsNumeric(Rs.Fields("VL_FRETE_FOB").Value), CDec(Rs.Fields("VL_FRETE_FOB").Value), 0D)
            _valorTotalNf = If(IsNumeric(Rs.Fields("VL_TOTAL").Value), CDec(Rs.Fields("VL_TOTAL").Value), 0D)
            _entidadeNf = CInt(Val(Rs.Fields("CD_ENTIDADE").Value))
        End If
        Rs.Close()
    End Sub

    ''' <summary>
    ''' Saldo a devolver da nota: total menos o saldo e o frete FOB e, quando o tipo de documento não
    ''' soma o frete no adiantamento, menos também o frete da nota (como na tela de outras notas).
    ''' </summary>
    Private Function CalculaSaldoADevolver(ByVal valorSaldo As Decimal, ByVal somaFreteAdiantamento As Boolean?) As Object
        If somaFreteAdiantamento.GetValueOrDefault() Then
            Return Convert.ToDouble(_valorTotalNf) - Convert.ToDouble(valorSaldo) - Convert.ToDouble(_valorFreteFob)
        Else
            Return Convert.ToDouble(_valorTotalNf) - Convert.ToDouble(valorSaldo) - Convert.ToDouble(_valorFreteNf) - Convert.ToDouble(_valorFreteFob)
        End If
    End Function

End Class
