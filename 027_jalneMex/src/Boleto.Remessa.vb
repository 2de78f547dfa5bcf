''' <summary>
''' Helpers the host's remittance files and screens take from a boleto object.
''' </summary>
Partial Public Class boleto

    ''' <summary>Check digit of Numero (Funcoes.CN_DV).</summary>
    Public Function CN_DV(ByVal Numero As String, ByVal Banco As String, ByVal X_CodBarras As Boolean, ByVal Base As Integer) As String
        Return Funcoes.CN_DV(Numero, Banco, X_CodBarras, Base)
    End Function

    ''' <summary>
    ''' BRB (070) key of a slip: "000", agency (3), account with digit (7), collection modality (1),
    ''' our number (6), "070", then D1 (module 10) and D2 (module 11, weights 2 to 7; remainder 1
    ''' adds 1 to D1 and is computed again).
    ''' </summary>
    Public Function ChaveBRB(ByVal Cd_Convenio As String, ByVal Nr_Nosso_Numero As String) As String
        Try
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = CnBanco
            Cmd.CommandText = "SELECT C.NR_AGENCIA, C.NR_CONTACORRENTE, C.NR_CONTACORRENTE_DV, ISNULL(T.NR_MODALIDADE_COBRANCA, 1) AS NR_MODALIDADE_COBRANCA " &
                              "FROM SRE_FINANCEIRO_BOLETOS_CONVENIO C LEFT JOIN TBL_FINANCEIRO_BOLETOS_CONVENIOS T ON T.CD_CONVENIO = C.CD_CONVENIO WHERE C.CD_CONVENIO = ?"
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(Val(Cd_Convenio))))
            Dim Rs As ADODB.Recordset = Cmd.Execute()
            Dim Chave As String = "000" & Right("000" & Val(Rs.Fields("NR_AGENCIA").Value), 3) &
                                  Right("0000000" & Trim(Rs.Fields("NR_CONTACORRENTE").Value) & Trim(Rs.Fields("NR_CONTACORRENTE_DV").Value), 7) &
                                  Right(CStr(Rs.Fields("NR_MODALIDADE_COBRANCA").Value), 1) & Right("000000" & Val(Nr_Nosso_Numero), 6) & "070"
            Rs.Close()

            Dim D1 As Integer = CInt(Modulo_10(Chave))
            Do
                Dim Soma As Integer = 0, Peso As Integer = 2
                Dim Base As String = Chave & D1
                For i As Integer = Len(Base) To 1 Step -1
                    Soma += Val(Mid(Base, i, 1)) * Peso
                    Peso = IIf(Peso = 7, 2, Peso + 1)
                Next
                Dim Resto As Integer = Soma Mod 11
                If Resto = 1 Then
                    D1 = (D1 + 1) Mod 10
                    Continue Do
                End If
                Return Chave & D1 & IIf(Resto = 0, 0, 11 - Resto)
            Loop
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    ''' <summary>A resource embedded in the calling program, by its full name.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function GetEmbeddedResourceStream(ByVal Ds_Nome As String) As IO.Stream
        Return Reflection.Assembly.GetCallingAssembly().GetManifestResourceStream(Ds_Nome)
    End Function

End Class
