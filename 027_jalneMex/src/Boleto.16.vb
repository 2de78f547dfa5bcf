' Builds the typed payment line for a bank slip from its barcode string, and computes a check
' digit for a slip number. The line builder takes three fixed slices of the barcode and appends a
' check digit from DV_Linha_Digitavel to each. It then adds the barcode's fifth character, a
' four-digit due-date factor and the amount, and lays the result into a mask. Both methods report
' exceptions through Procedures.Trata_Erros and return an empty string.
Partial Public Class boleto
    Public Function Linha_Digitavel_Safra(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Banco_Correspondente As String, ByVal Ds_CodBarras As String) As String
        'Ex.: numero_boleto  341919900000000110003328067005

        'Montando a linha digitável
        '3 campo : 41919.00643 32806.700057 3 88930000011000

        '1 campo 
        Try


            Dim B As String, G As String
            Dim campo1 As String
            Dim campo2 As String
            Dim campo3 As String
            Dim P As String

            ' Mid is 1-based, so positions 20–24 follow bank and currency here; 25–34 and 35–44
            ' form the next two fields.
            campo1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
            ' identifica cliente + fonte
            P = DV_Linha_Digitavel(campo1)

            campo1 = campo1 & P ' inclui dac
            ' 2 campo
            campo2 = Mid(Ds_CodBarras, 25, 10)
            '  grupo MAIS dac
            P = DV_Linha_Digitavel(campo2)

            campo2 = campo2 & P
            ' 3 CAMPO
            campo3 = Mid(Ds_CodBarras, 35, 10)
            ' grupo
            P = DV_Linha_Digitavel(campo3)

            campo3 = campo3 & P ' grupo + dac
            ' campo 4 ( 1 numero)
            B = Mid(Ds_CodBarras, 5, 1)
            B = B
            ' 5 campo 
            G = Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000")
            G = G & Valor

            Dim Fat As String
            Fat = campo1 & campo2 & campo3 & B & G
            Dim LDmask As New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB) 'Formatando Linha Digitável
            Dim R As Boolean = LDmask.Set(Fat)
            Fat = LDmask.ToString
            Return Fat
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & " " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            Return ""
        End Try
    End Function
    Public Shared Function DV_NossoNumero_Santander(ByVal intNumero As String) As String
        'MOD 11 
        'Calcula dac do Cedente
        Try

            Dim S As Integer
            Dim i As Integer
            Dim P() As Integer
            ReDim P(9)
            P(0) = 7
            P(1) = 3
            P(2) = 1
            P(3) = 9
            P(4) = 7
            P(5) = 3
            P(6) = 1
            P(7) = 9
            P(8) = 7
            P(9) = 3
            Dim String_Numero As String = ""
            Dim Beta As Char
            Dim Soma As Integer = 0
            Dim H As Integer = 0
            String_Numero = intNumero.ToString()
            i = String_Numero.Length - 1
            ' k and i stay equal, so index k gets weight P(k), giving 7,3,1,9 repeating from the
            ' left. More than ten characters or any non-digit throws, which yields "".
            For k = String_Numero.Length - 1 To 0 Step -1
                Beta = String_Numero.Chars(k)
                H = Convert.ToInt32(Beta.ToString()) * P(i)

                ' Only each product's last digit is added. For "123" that is 7+6+3=16.
                Soma = (Soma) + CDbl(Microsoft.VisualBasic.Right(H, 1))
                i = i - 1
            Next k
            Dim Digito As Integer = CInt(Microsoft.VisualBasic.Right(Soma, 1))

            S = 0
            If Digito = 10 Then
                S = 0
            Else
                ' A sum ending in 6, as for "123", gives 10-6=4, and a sum ending in 0 gives 0.
                If Digito Mod 10 = 0 Then
                    S = 0
                Else
                    S = 10 - Digito
                End If
            End If
            Return S.ToString
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & " " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            Return ""
        End Try
    End Function
End Class
