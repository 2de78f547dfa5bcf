' Builds payment-slip codes for several banks by joining bank, currency, a four-digit due-date
' factor from Dias_Fator_Vencimento, the value and a free field, then inserting a CN_DV check
' digit after the fourth character. Each Linha_Digitavel_* method takes a finished code as
' Ds_CodBarras and builds three fields, each closed by a DV_Mod10 digit through
' DV_Linha_Digitavel. It then copies the code's fifth character as the fourth field, appends
' factor and value, and formats the result with the Alfa_Linha_Digitavel_BB mask. The matching
' Codigo_Barras_* method must therefore run first. Every method sends exceptions to
' Procedures.Trata_Erros with its own name and returns an empty string, so callers must treat ""
' as failure.
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System
Imports System.Data.OleDb

Partial Public Class boleto
    ''' <summary>
    ''' The last character of Campo_Livre chooses a branch. After assembly, the check digit is
    ''' computed over the whole string and spliced in at position 5.
    ''' </summary>
    Public Function Codigo_Barras_HSBC(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Nosso_Numero As String, ByVal Campo_Livre As String) As String
        Try

            Dim Codigo As String = ""
            Dim DV_Nosso_Numero As String = ""
            Dim Nosso_Numero As String = ""

            ' The code ends with Campo_Livre, so this test sees the same character that
            ' Linha_Digitavel_HSBC later reads from the end of the finished code. Both methods
            ' therefore take matching branches.
            If (Microsoft.VisualBasic.Right(Campo_Livre, 1) = "2") Then
                Codigo = Banco & Moeda & Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000") & Valor & Nr_Nosso_Numero & Campo_Livre
            Else
                Nosso_Numero = CN_DV(Nr_Nosso_Numero, "00000", False, 7)
                If Nosso_Numero = 1 Then
                    Nosso_Numero = 0
                End If
                Codigo = Banco & Moeda & Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000") & Valor & Nr_Nosso_Numero & Campo_Livre
            End If

            ' The digit is computed before insertion, so it covers every position except its own.
            DV_Nosso_Numero = CN_DV(Codigo, "00000", True, 9)
            ' Example: for a 43-character Codigo, characters 1–4 are kept, then the trimmed digit,
            ' then characters 5–43, giving 44 characters. If fewer than 43 characters remain from
            ' position 5, Mid returns what is left.
            Codigo = Mid(Codigo, 1, 4) & Trim(DV_Nosso_Numero) & Mid(Codigo, 5, 43)

            Return Codigo

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Ds_CodBarras must be the output of Codigo_Barras_HSBC. Its last character picks the layout,
    ''' and its fifth character and fixed positions are copied into the line.
    ''' </summary>
    Public Function Linha_Digitavel_HSBC(ByVal Banco As String, ByVal Moeda As String, ByVal Nr_Nosso_Numero As String, ByVal Nr_Agencia As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Conta_Corrente_Convenio As String, ByVal Ds_CodBarras As String) As String
        Try

            Dim Campo1 As String
            Dim Campo2 As String
            Dim Campo3 As String
            Dim Campo4 As String
            Dim Campo5 As String
            Dim Linha_Digitavel As String
            Dim DV As String

            If (Microsoft.VisualBasic.Right(Ds_CodBarras, 1) = "2") Then
                ' Field 1 is bank and currency followed by the first five characters of the
                ' number. Its mod-10 digit is appended next.
                Campo1 = Banco & Moeda & Mid(Nr_Nosso_Numero, 1, 5)
                DV = DV_Linha_Digitavel(Campo1)
                Campo1 = Campo1 & DV


                ' Passing Len as the length takes everything from position 6 to the end. For
                ' example, a 13-character number yields 8 characters here, followed by the agency.
                Campo2 = Mid(Nr_Nosso_Numero, 6, Len(Nr_Nosso_Numero)) & Nr_Agencia
                DV = DV_Linha_Digitavel(Campo2)
                Campo2 = Campo2 & DV


                ' Characters 42–43 of the finished code and a literal "2" close this field. The
                ' "2" matches the value that selected this branch.
                Campo3 = Nr_Conta_Corrente_Convenio & Mid(Ds_CodBarras, 42, 2) & "2"
                DV = DV_Linha_Digitavel(Campo3)
                Campo3 = Campo3 & DV


                ' Field 4 is the code's own check digit at position 5, placed there by the splice
                ' in Codigo_Barras_HSBC. It gets no mod-10 digit of its own.
                Campo4 = Mid(Ds_CodBarras, 5, 1)

            Else
                Campo1 = Banco & Moeda & Mid(Nr_Conta_Corrente_Convenio, 1, 5)
                DV = DV_Linha_Digitavel(Campo1)
                Campo1 = Campo1 & DV


                ' Example: with account "1234567", Mid(…, 6, 2) gives "67". The first eight
                ' characters of the number follow it.
                Campo2 = Mid(Nr_Conta_Corrente_Convenio, 6, 2) & Mid(Nr_Nosso_Numero, 1, 8)
                DV = DV_Linha_Digitavel(Campo2)
                Campo2 = Campo2 & DV


                ' Characters 9–13 of the number and characters 40–44 of the finished code make
                ' this field.
                Campo3 = Mid(Nr_Nosso_Numero, 9, 5) & Mid(Ds_CodBarras, 40, 5)
                DV = DV_Linha_Digitavel(Campo3)
                Campo3 = Campo3 & DV


                Campo4 = Mid(Ds_CodBarras, 5, 1)
            End If


            ' The factor uses the same "0000" format as the barcode, so both carry identical
            ' digits. For example, a factor of 123 becomes "0123".
            Campo5 = Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000")
            Campo5 = Campo5 & Valor

            Linha_Digitavel = Campo1 & Campo2 & Campo3 & Campo4 & Campo5
            ' Set places the concatenated characters into the mask's editable positions in order.
            ' ToString returns them interleaved with the mask's literal characters.
            Dim sMaskedTextProvider As New ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
            sMaskedTextProvider.Set(Linha_Digitavel)
            Linha_Digitavel = sMaskedTextProvider.ToString()

            Return (Linha_Digitavel)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Declared without a return type, so it returns Object. Callers concatenate the result as
    ''' text.
    ''' </summary>
    Public Function DV_Linha_Digitavel(ByVal Campo As String)
        Try
            Dim Stringing As String = Campo
            Return (DV_Mod10(Stringing))
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function


    Public Function Codigo_Barras_Sicoob(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Carteira As String, ByVal Nr_Agencia As String, ByVal Campo_Livre As String) As String

        Try

            Dim Codigo As String = ""
            Dim DV_Codigo As String = ""

            ' Carteira and agency come directly before Campo_Livre. Linha_Digitavel_Sicoob
            ' rebuilds field 1 from these same inputs, so they must be passed identically to both
            ' methods.
            Codigo = Banco & Moeda & Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000") & Valor & Nr_Carteira & Nr_Agencia & Campo_Livre
            DV_Codigo = CN_DV(Codigo, "00000", True, 9)
            ' The check digit is inserted after the fourth character, as in the other builders.
            ' Everything from position 5 onward shifts right by one.
            Codigo = Mid(Codigo, 1, 4) & Trim(DV_Codigo) & Mid(Codigo, 5, 43)

            Return Codigo

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Public Function Linha_Digitavel_Sicoob(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Carteira As String, ByVal Nr_Agencia As String, ByVal Ds_CodBarras As String) As String

        Try


            Dim Campo1 As String
            Dim Campo2 As String
            Dim Campo3 As String
            Dim Campo4 As String
            Dim Campo5 As String
            Dim Linha_Digitavel As String
            Dim DV As String

            ' This field is built from the inputs rather than cut from Ds_CodBarras.
            Campo1 = Banco & Moeda & Nr_Carteira & Nr_Agencia
            DV = DV_Linha_Digitavel(Campo1)
            Campo1 = Campo1 & DV

            ' Positions 25–34 and 35–44 are counted in the finished code, which already includes
            ' the inserted check digit.
            Campo2 = Mid(Ds_CodBarras, 25, 10)
            DV = DV_Linha_Digitavel(Campo2)
            Campo2 = Campo2 & DV

            Campo3 = Mid(Ds_CodBarras, 35, 10)
            DV = DV_Linha_Digitavel(Campo3)
            Campo3 = Campo3 & DV

            ' Position 5 of the finished code is the inserted check digit, copied here unchanged.
            Campo4 = Mid(Ds_CodBarras, 5, 1)

            Campo5 = Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000")
            Campo5 = Campo5 & Valor

            Linha_Digitavel = Campo1 & Campo2 & Campo3 & Campo4 & Campo5
            Dim sMaskedTextProvider As New ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
            sMaskedTextProvider.Set(Linha_Digitavel)
            Linha_Digitavel = sMaskedTextProvider.ToString()

            Return (Linha_Digitavel)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Public Function Codigo_Barras_Mercantil(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String) As String

        Try

            Dim Codigo As String = ""
            Dim DV_Codigo As String = ""

            ' The free field follows the value directly, with no bank-specific segment before it.
            Codigo = Banco & Moeda & Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000") & Valor & Campo_Livre
            DV_Codigo = CN_DV(Codigo, "00000", True, 9)
            Codigo = Mid(Codigo, 1, 4) & Trim(DV_Codigo) & Mid(Codigo, 5, 43)

            Return Codigo


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Public Function Linha_Digitavel_Mercantil(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String

        Try

            Dim Campo1 As String
            Dim Campo2 As String
            Dim Campo3 As String
            Dim Campo4 As String
            Dim Campo5 As String
            Dim Linha_Digitavel As String
            Dim DV As String

            ' Positions 20 through 44 of the finished code are split 5/10/10 across the first
            ' three fields. For a 44-character code, these are its last 25 characters.
            Campo1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
            DV = DV_Linha_Digitavel(Campo1)
            Campo1 = Campo1 & DV

            Campo2 = Mid(Ds_CodBarras, 25, 10)

            DV = DV_Linha_Digitavel(Campo2)
            Campo2 = Campo2 & DV

            Campo3 = Mid(Ds_CodBarras, 35, 10)

            DV = DV_Linha_Digitavel(Campo3)
            Campo3 = Campo3 & DV

            Campo4 = Mid(Ds_CodBarras, 5, 1)

            Campo5 = Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000")
            Campo5 = Campo5 & Valor

            Linha_Digitavel = Campo1 & Campo2 & Campo3 & Campo4 & Campo5
            Dim sMaskedTextProvider As New ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
            sMaskedTextProvider.Set(Linha_Digitavel)
            Linha_Digitavel = sMaskedTextProvider.ToString()

            Return (Linha_Digitavel)


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    '________________________________________________________________________________ 
    Public Function Codigo_Barras_Real(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String) As String

        Try

            Dim Codigo As String = ""
            Dim DV_Codigo As String = ""

            ' No due-date factor is placed in this code. Linha_Digitavel_Real mirrors this by
            ' using Valor alone as field 5.
            Codigo = Banco & Moeda & Valor & Campo_Livre
            DV_Codigo = CN_DV(Codigo, "00000", True, 9)
            Codigo = Mid(Codigo, 1, 4) & Trim(DV_Codigo) & Mid(Codigo, 5, 43)

            Return Codigo

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Public Function Linha_Digitavel_Real(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String
        Try

            Dim Campo1 As String
            Dim Campo2 As String
            Dim Campo3 As String
            Dim Campo4 As String
            Dim Campo5 As String
            Dim Linha_Digitavel As String
            Dim DV As String

            Campo1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
            DV = DV_Linha_Digitavel(Campo1)
            Campo1 = Campo1 & DV

            Campo2 = Mid(Ds_CodBarras, 25, 10)
            DV = DV_Linha_Digitavel(Campo2)
            Campo2 = Campo2 & DV

            Campo3 = Mid(Ds_CodBarras, 35, 10)
            DV = DV_Linha_Digitavel(Campo3)
            Campo3 = Campo3 & DV

            Campo4 = Mid(Ds_CodBarras, 5, 1)

            ' Field 5 holds only the value, matching the factorless layout from
            ' Codigo_Barras_Real.
            Campo5 = Valor

            Linha_Digitavel = Campo1 & Campo2 & Campo3 & Campo4 & Campo5
            Dim sMaskedTextProvider As New ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
            sMaskedTextProvider.Set(Linha_Digitavel)
            Linha_Digitavel = sMaskedTextProvider.ToString()

            Return (Linha_Digitavel)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    '________________________________________________________________________________ 
    Public Function Codigo_Barras_Santander(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String) As String

        Try

            Dim Codigo As String = ""
            Dim DV_Codigo As String = ""

            ' A literal "9" sits between the value and the free field. Linha_Digitavel_Santander
            ' repeats it in field 1.
            Codigo = Banco & Moeda & Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000") & Valor & "9" & Campo_Livre
            DV_Codigo = CN_DV(Codigo, "00000", True, 9)
            ' This splice keeps up to 44 characters after position 4, while the other builders
            ' keep 43.
            Codigo = Mid(Codigo, 1, 4) & Trim(DV_Codigo) & Mid(Codigo, 5, 44)

            Return Codigo

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    Public Function Linha_Digitavel_Santander(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Convenio As String, ByVal Nosso_Numero As String, ByVal Carteira As String, ByVal Ds_CodBarras As String) As String
        Try

            Dim Campo1 As String
            Dim Campo2 As String
            Dim Campo3 As String
            Dim Campo4 As String
            Dim Campo5 As String
            Dim Linha_Digitavel As String
            Dim DV As String

            ' The literal "9" mirrors the constant written into the code by
            ' Codigo_Barras_Santander. It is followed by the first four characters of the
            ' agreement number.
            Campo1 = Banco & Moeda & "9" & Mid(Nr_Convenio, 1, 4)
            DV = DV_Linha_Digitavel(Campo1)
            Campo1 = Campo1 & DV

            ' Characters 5–7 of the agreement number and the first seven characters of the number
            ' form this field.
            Campo2 = Mid(Nr_Convenio, 5, 3) & Mid(Nosso_Numero, 1, 7)
            DV = DV_Linha_Digitavel(Campo2)
            Campo2 = Campo2 & DV


            ' Characters 8–13 of the number, a literal "0" and the wallet code form this field
            ' before its mod-10 digit.
            Campo3 = Mid(Nosso_Numero, 8, 6) & "0" & Carteira
            DV = DV_Linha_Digitavel(Campo3)
            Campo3 = Campo3 & DV


            Campo4 = Mid(Ds_CodBarras, 5, 1)

            Campo5 = Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000")
            Campo5 = Campo5 & Valor


            Linha_Digitavel = Campo1 & Campo2 & Campo3 & Campo4 & Campo5
            Dim sMaskedTextProvider As New ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
            sMaskedTextProvider.Set(Linha_Digitavel)
            Linha_Digitavel = sMaskedTextProvider.ToString()

            Return (Linha_Digitavel)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

    '________________________________________________________________________________ 
    Public Function Codigo_Barras_Safra(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Nr_Banco_Correspondente As String, ByVal Campo_Livre As String) As String

        Try

            Dim Codigo As String = ""
            Dim DV_Codigo As String = ""

            ' The code is assembled the same way as Codigo_Barras_Mercantil, with the free field
            ' directly after the value and the check digit spliced in at position 5.
            Codigo = Banco & Moeda & Microsoft.VisualBasic.Format(Dias_Fator_Vencimento(Fator_Vencimento), "0000") & Valor & Campo_Livre
            DV_Codigo = CN_DV(Codigo, "00000", True, 9)
            Codigo = Mid(Codigo, 1, 4) & Trim(DV_Codigo) & Mid(Codigo, 5, 43)

            Return Codigo

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function
End Class
