Imports ADODB

''' <summary>
''' PAF-ECF pending obligations of the company and branch that a Conexao carries: a Z reduction
''' that an earlier day's coupons still wait for, and products whose stock has gone negative. Each
''' message is empty when nothing is pending (or when the host's connection is not open).
''' </summary>
Public Class ValidacaoPendencias

    Private ReadOnly _conexao As Conexao

    Public Sub New(dadosConexao As Conexao)
        _conexao = dadosConexao
        _conexao.Conectar(False)
    End Sub

    ''' <summary>
    ''' Coupons of an earlier day, printed on the ECF with serial numeroFabricacao for this company
    ''' and branch, that no Z reduction covers: names the ECF and the oldest such day. An empty serial
    ''' (no ECF connected) gives no message.
    ''' </summary>
    Public Function MensagemReducaoZ(numeroFabricacao As String) As String
        If String.IsNullOrWhiteSpace(numeroFabricacao) OrElse Not Conectado() Then Return ""
        Try
            Dim Valor As Object = Consultar("SELECT MIN(P.DT_CUPOM_FISCAL) AS DT_PENDENTE" &
                                            " FROM TBL_PDV P INNER JOIN TBL_PDV_IMPRESSORAS I ON I.CD_IMPRESSORA = P.CD_IMPRESSORA" &
                                            " WHERE I.NR_SERIE = ? AND P.CD_EMPRESA = ? AND P.CD_FILIAL = ?" &
                                            " AND (P.CD_REDUCAO_Z IS NULL OR P.CD_REDUCAO_Z = 0) AND P.DT_CUPOM_FISCAL < ?",
                                            Parametro(DataTypeEnum.adVarChar, Trim(numeroFabricacao)),
                                            Parametro(DataTypeEnum.adBigInt, _conexao.Codigo_Empresa_Principal),
                                            Parametro(DataTypeEnum.adBigInt, _conexao.Codigo_Filial_Principal),
                                            Parametro(DataTypeEnum.adDBTimeStamp, Date.Today))
            If Valor Is Nothing OrElse IsDBNull(Valor) Then Return ""

            Return "Redução Z pendente no ECF " & Trim(numeroFabricacao) & ": há cupons fiscais desde " &
                   Format(CDate(Valor), "dd/MM/yyyy") & " sem Redução Z." & vbNewLine &
                   "Emita a Redução Z antes de continuar as vendas."
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Products of this company and branch with negative available stock: gives their count.
    ''' </summary>
    Public Function MensagemEstoque() As String
        If Not Conectado() Then Return ""
        Try
            Dim Valor As Object = Consultar("SELECT COUNT(*) AS QT_PRODUTOS FROM TBL_MATERIAIS_ESTOQUE" &
                                            " WHERE CD_EMPRESA = ? AND CD_FILIAL = ? AND NR_ESTOQUE_DISPONIVEL < 0",
                                            Parametro(DataTypeEnum.adBigInt, _conexao.Codigo_Empresa_Principal),
                                            Parametro(DataTypeEnum.adBigInt, _conexao.Codigo_Filial_Principal))
            Dim Quantidade As Long = IIf(Valor Is Nothing OrElse IsDBNull(Valor), 0, Valor)
            If Quantidade <= 0 Then Return ""

            Return "Estoque desatualizado: " & Quantidade & IIf(Quantidade = 1, " produto está", " produtos estão") &
                   " com estoque negativo nesta filial." & vbNewLine &
                   "Atualize o estoque antes de continuar as vendas."
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Private Function Conectado() As Boolean
        Return CnBanco IsNot Nothing AndAlso CnBanco.State = ObjectStateEnum.adStateOpen
    End Function

    Private Shared Function Parametro(Tipo As DataTypeEnum, Valor As Object) As Parameter
        Return New Parameter With {.Type = Tipo, .Value = Valor, .Size = IIf(Tipo = DataTypeEnum.adVarChar, 255, 0)}
    End Function

    ''' <summary>
    ''' First column of the first row of Sql, run with its parameters on the host's connection.
    ''' </summary>
    Private Function Consultar(Sql As String, ParamArray Parametros() As Parameter) As Object
        Dim Comando As New Command With {.ActiveConnection = CnBanco, .CommandText = Sql, .CommandType = CommandTypeEnum.adCmdText}
        For Each P In Parametros
            Comando.Parameters.Append(P)
        Next
        Dim rs As Recordset = Comando.Execute()
        Try
                If rs.EOF Then Return Nothing
                Return rs.Fields(0).Value
            Finally
                rs.Close()
            End Try
    End Function

End Class
