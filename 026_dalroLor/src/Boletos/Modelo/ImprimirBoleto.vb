Imports ADODB

Namespace Boletos.Modelo
    ''' <summary>
    ''' One slip instalment handled by ImpressaoDeBoleto, read from DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS:
    ''' the entry and instalment, the agreement the slip was issued under (0 while none was issued),
    ''' its nosso número and the row id.
    ''' </summary>
    Public Class ImprimirBoleto

        Public Property Cd_Id As Long
        Public Property Cd_Lancamento As Long
        Public Property Nr_Parcela As Integer
        Public Property Cd_Convenio As Integer
        Public Property Nr_Nosso_Numero As Long

        Private Sub New()

        End Sub

        Public Sub New(Item As ImprimirBoleto)
            Cd_Id = Item.Cd_Id
            Cd_Lancamento = Item.Cd_Lancamento
            Nr_Parcela = Item.Nr_Parcela
            Cd_Convenio = Item.Cd_Convenio
            Nr_Nosso_Numero = Item.Nr_Nosso_Numero
        End Sub

        Private Shared Function LerLinha(rsAux As Recordset) As ImprimirBoleto
            Dim Boleto As New ImprimirBoleto
            Boleto.Cd_Id = If(Not IsDBNull(rsAux.Fields("CD_ID").Value), rsAux.Fields("CD_ID").Value, 0)
            Boleto.Cd_Lancamento = If(Not IsDBNull(rsAux.Fields("CD_LANCAMENTO").Value), rsAux.Fields("CD_LANCAMENTO").Value, 0)
            Boleto.Nr_Parcela = If(Not IsDBNull(rsAux.Fields("NR_PARCELA").Value), rsAux.Fields("NR_PARCELA").Value, 0)
            Boleto.Cd_Convenio = If(Not IsDBNull(rsAux.Fields("CD_CONVENIO").Value), rsAux.Fields("CD_CONVENIO").Value, 0)
            Boleto.Nr_Nosso_Numero = If(Not IsDBNull(rsAux.Fields("NR_NOSSO_NUMERO").Value) AndAlso IsNumeric(rsAux.Fields("NR_NOSSO_NUMERO").Value), rsAux.Fields("NR_NOSSO_NUMERO").Value, 0)
            Return Boleto
        End Function

        ''' <summary>
        ''' The slip of one instalment. When the instalment has no slip row yet, the entry and
        ''' instalment come back with agreement 0, which ImpressaoDeBoleto treats as a new slip.
        ''' </summary>
        Public Shared Function ObterBoleto(CdLancamento As Long, NrParcela As Integer) As ImprimirBoleto
            Dim Comando As New Command
            Comando.ActiveConnection = CnBanco
            Comando.CommandType = CommandTypeEnum.adCmdText
            Comando.CommandText = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ?"
            Comando.Parameters.Append(Comando.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, , CdLancamento))
            Comando.Parameters.Append(Comando.CreateParameter("NR_PARCELA", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , NrParcela))

            Dim rsAux As Recordset = Comando.Execute()
            Try
                If Not rsAux.EOF Then Return LerLinha(rsAux)
                Return New ImprimirBoleto With {.Cd_Lancamento = CdLancamento, .Nr_Parcela = NrParcela}
            Finally
                If rsAux.State = ObjectStateEnum.adStateOpen Then rsAux.Close()
            End Try
        End Function

        ''' <summary>
        ''' The slips that the caller's query over SRE_FINANCEIRO_BOLETOS_PARCELAS selects; with no
        ''' query (a form ImpressaoDeBoleto does not know), the slips of the entry CdLancamento.
        ''' </summary>
        Public Shared Function ObterListaBoletos(Estrutura As String, CdLancamento As Long) As IList(Of ImprimirBoleto)
            Dim Lista As New List(Of ImprimirBoleto)
            Dim rsAux As Recordset

            If String.IsNullOrWhiteSpace(Estrutura) Then
                Dim Comando As New Command
                Comando.ActiveConnection = CnBanco
                Comando.CommandType = CommandTypeEnum.adCmdText
                Comando.CommandText = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_LANCAMENTO = ?"
                Comando.Parameters.Append(Comando.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, , CdLancamento))
                rsAux = Comando.Execute()
            Else
                rsAux = New Recordset
                rsAux.CursorLocation = CursorLocationEnum.adUseClient
                rsAux.Open(Estrutura, CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            End If

            Try
                While Not rsAux.EOF
                    Lista.Add(LerLinha(rsAux))
                    rsAux.MoveNext()
                End While
            Finally
                If rsAux.State = ObjectStateEnum.adStateOpen Then rsAux.Close()
            End Try
            Return Lista
        End Function

    End Class
End Namespace
