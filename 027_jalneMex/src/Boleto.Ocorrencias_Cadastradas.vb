Imports ADODB
Imports System.Reflection

''' <summary>
''' Return-file occurrence texts of the banks this library keeps no table for. They are the texts
''' the user registers per bank and code in TBL_FINANCEIRO_BOLETOS_OCORRENCIAS (the host's screen
''' frm_Financeiro_Convenios_Ocorrencias), under the bank numbers that screen and the slip-command
''' screen give them.
''' </summary>
Partial Public Class boleto

    Public Function Get_Ocorrencia_AutBank(ByVal Nr_Posicao As String) As String
        Return Get_Ocorrencia_Cadastrada(254, Nr_Posicao)
    End Function

    Public Function Get_Ocorrencia_Daycoval(ByVal Nr_Posicao As String) As String
        Return Get_Ocorrencia_Cadastrada(707, Nr_Posicao)
    End Function

    Public Function Get_Ocorrencia_Viacred(ByVal Nr_Posicao As String) As String
        Return Get_Ocorrencia_Cadastrada(85, Nr_Posicao)
    End Function

    Public Function Get_Ocorrencia_Cecred(ByVal Nr_Posicao As Long) As String
        Return Get_Ocorrencia_Cadastrada(85, Format(Nr_Posicao, "00"))
    End Function

    Public Function Get_Ocorrencia_Cresol(ByVal Nr_Posicao As String) As String
        Return Get_Ocorrencia_Cadastrada(133, Nr_Posicao)
    End Function

    Public Function GetOcorrenciaBancoNordeste(ByVal Nr_Posicao As String) As String
        Return Get_Ocorrencia_Cadastrada(4, Nr_Posicao)
    End Function

    ' No motive texts are kept for these banks: the motive code of the return line stands for itself.
    Public Function Get_Motivo_Ocorrencia_AutBank(ByVal Cd_Ocorrencia As String, ByVal Cd_Motivo As String) As String
        Return Trim(Cd_Motivo)
    End Function

    Public Function Get_Motivo_Ocorrencia_Daycoval(ByVal Cd_Ocorrencia As String, ByVal Cd_Motivo As String) As String
        Return Trim(Cd_Motivo)
    End Function

    Public Function Get_Motivo_Ocorrencia_Viacred(ByVal Nr_Posicao As String, ByVal Comando As String) As String
        Return Trim(Nr_Posicao)
    End Function

    Public Function Get_Motivo_Ocorrencia_Cecred(ByVal Nr_Posicao As Long, ByVal Comando As String) As String
        Return Format(Nr_Posicao, "00")
    End Function

    ''' <summary>
    ''' "code - text" as the other banks' tables give it; "" for a code not registered.
    ''' </summary>
    Private Function Get_Ocorrencia_Cadastrada(ByVal Nr_Banco As Integer, ByVal Cd_Ocorrencia As String) As String
        Try
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = CnBanco
            Cmd.CommandText = "SELECT DS_OCORRENCIA FROM TBL_FINANCEIRO_BOLETOS_OCORRENCIAS WHERE NR_BANCO = ? AND CD_OCORRENCIA = ?"
            Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, Nr_Banco))
            Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 10, Trim(Cd_Ocorrencia)))

            Dim Rs As ADODB.Recordset = Cmd.Execute()
            Dim Ds_Ocorrencia As String = ""
            If Not Rs.EOF AndAlso Not IsDBNull(Rs.Fields("DS_OCORRENCIA").Value) Then
                Ds_Ocorrencia = Trim(Cd_Ocorrencia) & " - " & Rs.Fields("DS_OCORRENCIA").Value
            End If
            Rs.Close()
            Return Ds_Ocorrencia
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

End Class
