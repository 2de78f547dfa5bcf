' Builds the barcode and the typed line for bank slips from several banks. Each Codigo_Barras_*
' function joins bank, currency, due-date factor, value and a bank-specific free field, computes
' the general check digit with CN_DV and inserts it as the fifth character. Each Linha_Digitavel_*
' function takes that finished barcode, cuts it into fields, appends a DV_Linha_Digitavel digit to
' each field and lays the digits out through a MaskedTextProvider. Both sides get the factor from
' Dias_Fator_Vencimento, so the barcode call and the line call must receive the same due date and
' value. On any exception each public function reports through Trata_Erros and returns an empty
' string.
Imports jalneMex.Procedures

Imports jalneMex.BancoDados
Imports FirebirdSql.Data.FirebirdClient

Partial Public Class boleto
	' ----------------------------------------------------------------------------------------------------
	' Due-date factor: days since 07/10/1997; after 9999 (21/02/2025) the banks start it again at 1000.
	Private Function Dias_Fator_Vencimento(ByVal Fator_Vencimento As String) As Long
		' CDate parses both the fixed start date and Fator_Vencimento using the current culture's
		' date order, and the result is the count of whole days between them.
		Dim Dias As Long = DateDiff(DateInterval.Day, CDate("07/10/1997"), CDate(Fator_Vencimento))
		' Worked numbers: 9999 stays 9999, 10000 becomes 0 Mod 9000 + 1000 = 1000, and 10001
		' becomes 1001. At 19000 it wraps back to 1000, so above the threshold the factor always
		' stays between 1000 and 9999.
		If Dias > 9999 Then Dias = (Dias - 10000) Mod 9000 + 1000
		Return Dias
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Linha_Digitavel_BB(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String
		Try
			Dim Cp_1 As String
			Dim Cp_2 As String
			Dim Cp_3 As String
			Dim DV_Cp_1 As String
			Dim DV_Cp_2 As String
			Dim DV_Cp_3 As String
			Dim Cp_5 As String
			Dim FatorVencto As String
			Dim Stg_Temp As String
			Dim Fmt_Linha_Digitavel As System.ComponentModel.MaskedTextProvider

			' Ds_CodBarras must be the finished barcode, with the general digit already at
			' position 5. When bank, currency, factor and value take 3, 1, 4 and 10 characters,
			' positions 20 to 44 hold the free field, which is split here as 5, 10 and 10.
			Cp_1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
			' The first field's digit covers bank, currency and the first five free-field
			' characters together.
			DV_Cp_1 = DV_Linha_Digitavel(Cp_1)
			Cp_1 = Cp_1 & DV_Cp_1

			Cp_2 = Mid(Ds_CodBarras, 25, 10)
			DV_Cp_2 = DV_Linha_Digitavel(Cp_2)
			Cp_2 = Cp_2 & DV_Cp_2

			Cp_3 = Mid(Ds_CodBarras, 35, 10)
			DV_Cp_3 = DV_Linha_Digitavel(Cp_3)
			Cp_3 = Cp_3 & DV_Cp_3

			' Position 5 is where the Codigo_Barras functions insert the general check digit, so
			' it is read back here rather than recomputed.
			Cp_5 = Mid(Ds_CodBarras, 5, 1)
			Cp_5 = Cp_5

			' Factor and value are rebuilt from the parameters instead of being read from the
			' barcode. If they differ from the values used to build the barcode, the line will not
			' match it.
			FatorVencto = Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento)
			' Both operands are strings, so + joins them. For example, a factor of 1000 and a
			' value of 0000012345 give 10000000012345.
			FatorVencto = FatorVencto + Valor
			Stg_Temp = Cp_1 & Cp_2 & Cp_3 & Cp_5 & FatorVencto

			' The mask in Alfa_Linha_Digitavel_BB supplies the separators, and the joined digits
			' fill its editable positions in order.
			Fmt_Linha_Digitavel = New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
			Fmt_Linha_Digitavel.Set(Stg_Temp)

			Stg_Temp = Fmt_Linha_Digitavel.ToString
			Return Stg_Temp
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			' Callers receive an empty string on failure, not an exception.
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Codigo_Barras_Bradesco(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String) As String
		Try
			Dim Ds_CodBarras As String
			Dim DV_Codigo_Barras As String
			Dim CB_Organizado As String

			Ds_CodBarras = ""
			DV_Codigo_Barras = ""
			' The string is assembled without the general digit. With 3 + 1 + 4 + 10 characters
			' before Campo_Livre, a 25-character free field makes it 43 characters long.
			Ds_CodBarras = Banco & Moeda & Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento) & Valor & Campo_Livre

			' The digit is computed over every character before insertion, which is why it is
			' taken from Ds_CodBarras and not from the organized result.
			DV_Codigo_Barras = CN_DV(Ds_CodBarras, Cb_Bradesco, True, 9)

			' Inserting after the fourth character shifts the rest right by one, so 4 + 1 + 39
			' gives 44 characters. Mid takes at most 43 characters from position 5, which drops
			' anything past position 47 of the input.
			CB_Organizado = Mid(Ds_CodBarras, 1, 4) & Trim(DV_Codigo_Barras) & Mid(Ds_CodBarras, 5, 43)
			Return CB_Organizado
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function

	''' <summary>
	''' Uses the same field cuts, steps and mask constant as Linha_Digitavel_BB.
	''' </summary>
	Public Function Linha_Digitavel_Bradesco(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String
		Try
			Dim Cp_1 As String
			Dim Cp_2 As String
			Dim Cp_3 As String
			Dim DV_Cp_1 As String
			Dim DV_Cp_2 As String
			Dim DV_Cp_3 As String
			Dim Cp_5 As String
			Dim FatorVencto As String
			Dim Stg_Temp As String
			Dim Fmt_Linha_Digitavel As System.ComponentModel.MaskedTextProvider

			' Compo Livre 1
			Cp_1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
			DV_Cp_1 = DV_Linha_Digitavel(Cp_1)
			Cp_1 = Cp_1 & DV_Cp_1

			' Compo Livre 2
			Cp_2 = Mid(Ds_CodBarras, 25, 10)
			DV_Cp_2 = DV_Linha_Digitavel(Cp_2)
			Cp_2 = Cp_2 & DV_Cp_2

			' Compo Livre 3
			Cp_3 = Mid(Ds_CodBarras, 35, 10)
			DV_Cp_3 = DV_Linha_Digitavel(Cp_3)
			Cp_3 = Cp_3 & DV_Cp_3

			Cp_5 = Mid(Ds_CodBarras, 5, 1)
			Cp_5 = Cp_5

			' Fator Vencimento
			FatorVencto = Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento)

			' Valor
			FatorVencto = FatorVencto + Valor
			Stg_Temp = Cp_1 & Cp_2 & Cp_3 & Cp_5 & FatorVencto

			Fmt_Linha_Digitavel = New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
			Dim mte1 As Boolean = Fmt_Linha_Digitavel.Set(Stg_Temp)

			Stg_Temp = Fmt_Linha_Digitavel.ToString
			Return Stg_Temp
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Codigo_Barras_Caixa(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String, ByVal X_Sigcb As Boolean) As String
		Try
			Dim Ds_CodBarras As String
			Dim DV_Codigo_Barras As String
			Dim DV_Cp_Livre As String
			Dim CB_Organizado As String

			Ds_CodBarras = ""
			DV_Codigo_Barras = ""
			DV_Cp_Livre = ""
			Ds_CodBarras = Banco & Moeda & Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento) & Valor & Campo_Livre

			' The free-field digit has to be appended before the general digit is computed, so
			' that the general digit covers it.
			If X_Sigcb = True Then
				DV_Cp_Livre = CN_DV(Campo_Livre, Cb_Caixa, False, 9)
				Ds_CodBarras += DV_Cp_Livre
			End If

			' Both calls use Cb_Caixa; only the flag differs between the free-field digit and the
			' general digit.
			DV_Codigo_Barras = CN_DV(Ds_CodBarras, Cb_Caixa, True, 9)

			CB_Organizado = Mid(Ds_CodBarras, 1, 4) & Trim(DV_Codigo_Barras) & Mid(Ds_CodBarras, 5, 43)
			Return CB_Organizado
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Linha_Digitavel_Caixa(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String
		Try
			Dim Cp_1 As String
			Dim Cp_2 As String
			Dim Cp_3 As String
			Dim DV_Cp_1 As String
			Dim DV_Cp_2 As String
			Dim DV_Cp_3 As String
			Dim Cp_5 As String
			Dim FatorVencto As String
			Dim Stg_Temp As String
			Dim Fmt_Linha_Digitavel As System.ComponentModel.MaskedTextProvider

			' Compo Livre 1
			Cp_1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
			DV_Cp_1 = DV_Linha_Digitavel(Cp_1)
			Cp_1 = Cp_1 & DV_Cp_1

			' Compo Livre 2
			Cp_2 = Mid(Ds_CodBarras, 25, 10)
			DV_Cp_2 = DV_Linha_Digitavel(Cp_2)
			Cp_2 = Cp_2 & DV_Cp_2

			' Compo Livre 3
			Cp_3 = Mid(Ds_CodBarras, 35, 10)
			DV_Cp_3 = DV_Linha_Digitavel(Cp_3)
			Cp_3 = Cp_3 & DV_Cp_3

			Cp_5 = Mid(Ds_CodBarras, 5, 1)
			Cp_5 = Cp_5

			' Fator Vencimento
			FatorVencto = Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento)

			' Valor
			FatorVencto = FatorVencto + Valor
			Stg_Temp = Cp_1 & Cp_2 & Cp_3 & Cp_5 & FatorVencto

			Fmt_Linha_Digitavel = New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
			Dim mte2 As Boolean = Fmt_Linha_Digitavel.Set(Stg_Temp)

			Stg_Temp = Fmt_Linha_Digitavel.ToString
			Return Stg_Temp
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Codigo_Barras_Banrisul(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String) As String
		Try
			Dim Ds_CodBarras As String
			Dim DV_Codigo_Barras As String
			Dim Ds_Cp_Livre As String
			Dim Verifica_DV As String
			Dim CB_Organizado As String

			Ds_CodBarras = ""
			DV_Codigo_Barras = ""
			Ds_Cp_Livre = ""
			Verifica_DV = ""
			' Two computed digits are appended after Campo_Livre later on, so Campo_Livre must be
			' two characters shorter than the full free field.
			Ds_CodBarras = Banco & Moeda & Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento) & Valor & Campo_Livre

			' Modulo_10 gives the first of the two free-field digits. The second, Verifica_DV, is
			' computed over the free field followed by that first digit.
			Ds_Cp_Livre = Modulo_10(Campo_Livre)
			Verifica_DV = CN_DV(Campo_Livre & Ds_Cp_Livre, Campo_Livre_Banrisul, False, 7)
			' 2.4) caso resulte 1:
			If Verifica_DV = 1 Then
				Ds_Cp_Livre += 1
				If Ds_Cp_Livre = "199" Then
					Ds_Cp_Livre = "000"
				End If
				Verifica_DV = CN_DV(Campo_Livre & Ds_Cp_Livre, Campo_Livre_Banrisul, False, 7)
			End If
			' 2.5) caso resulte 10:
			If Verifica_DV = 10 Then
				Ds_Cp_Livre += 1
				If Ds_Cp_Livre = "199" Then
					Ds_Cp_Livre = "000"
				End If
				Verifica_DV = CN_DV(Campo_Livre & Ds_Cp_Livre, Campo_Livre_Banrisul, False, 7)
			End If

			' Both free-field digits are appended before the general digit, so the general digit
			' covers them.
			Ds_CodBarras = Ds_CodBarras & Ds_Cp_Livre
			Ds_CodBarras = Ds_CodBarras & Verifica_DV
			DV_Codigo_Barras = CN_DV(Ds_CodBarras, Campo_Livre_Banrisul, True, 9)

			CB_Organizado = Mid(Ds_CodBarras, 1, 4) & Trim(DV_Codigo_Barras) & Mid(Ds_CodBarras, 5, 43)
			Return CB_Organizado
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Linha_Digitavel_Banrisul(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_Produto As String, ByVal Ds_Sistema As String, ByVal Nr_Agencia As String, ByVal Nr_Cedente As String, ByVal Nr_Nosso_Numero As String, ByVal Ds_CodBarras As String) As String
		Try
			Dim Cp_1 As String
			Dim Cp_2 As String
			Dim DV_Cp_1 As String
			Dim DV_Cp_2 As String
			Dim DV_Cp_3 As String
			Dim Cp_5 As String
			Dim Stg_Temp As String
			Dim Fmt_Linha_Digitavel As System.ComponentModel.MaskedTextProvider

			' Only the first ten characters of this joined string are used.
			Cp_1 = Banco & Moeda & Ds_Produto & Ds_Sistema & Nr_Agencia
			' The digit covers the first nine characters. The tenth character is placed after the
			' digit and counts toward the next field.
			DV_Cp_1 = DV_Linha_Digitavel(Mid(Cp_1, 1, 9))
			Cp_1 = Mid(Cp_1, 1, 9) & DV_Cp_1 & Mid(Cp_1, 10, 1)

			' Takes barcode positions 26 to 32, 33 to 40, 41 to 42 and 43 to 44 (7 + 8 + 2 + 2 = 19 characters).
			Cp_2 = Mid(Ds_CodBarras, 26, 7) & Mid(Ds_CodBarras, 33, 8) & Mid(Ds_CodBarras, 41, 2) & Mid(Ds_CodBarras, 43, 2)
			' The second digit covers the carried-over character plus the first nine characters of
			' Cp_2, so Cp_1 must be fully built before this line runs.
			DV_Cp_2 = DV_Linha_Digitavel(Mid(Cp_1, 11, 1) & Mid(Cp_2, 1, 9))
			' Using Len(Cp_2) as the length simply takes everything from position 10 onward. The
			' 19 characters become 20, with the digit placed after the ninth.
			Cp_2 = Mid(Cp_2, 1, 9) & DV_Cp_2 & Mid(Cp_2, 10, Len(Cp_2))

			Cp_5 = Mid(Ds_CodBarras, 5, 1)
			' Fator Vencimento
			Cp_5 = Cp_5 & Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento)
			' Valor
			Cp_5 = Cp_5 & Valor

			' This must run after Cp_2 has its digit inserted. Of its 20 characters, position 11
			' onward are the original characters 10 to 19, and their digit leads the last field.
			DV_Cp_3 = DV_Linha_Digitavel(Mid(Cp_2, 11, Len(Cp_2)))
			' Prefixing puts the third digit directly after Cp_2, ahead of the position-5 digit,
			' the factor and the value.
			Cp_5 = DV_Cp_3 & Cp_5

			' With one-character digits this is 11 + 20 characters followed by the final group.
			' The field boundaries come from the mask, not from these string pieces.
			Stg_Temp = Cp_1 & Cp_2 & Cp_5

			Fmt_Linha_Digitavel = New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
			Dim mte3 As Boolean = Fmt_Linha_Digitavel.Set(Stg_Temp)

			Stg_Temp = Fmt_Linha_Digitavel.ToString
			Return Stg_Temp
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function
	' ----------------------------------------------------------------------------------------------------
	Public Function Codigo_Barras_Itau(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Carteira As String, ByVal Nr_Nosso_Numero As String, ByVal Nr_Agencia As String, ByVal Nr_Conta_Corrente As String) As String
		Try
			Dim Ds_CodBarras As String
			Dim DV_Codigo_Barras As String
			Dim CB_Organizado As String

			Ds_CodBarras = ""
			DV_Codigo_Barras = ""
			' Carteira, Nr_Nosso_Numero, Nr_Agencia and Nr_Conta_Corrente together form the free
			' field, so their lengths must add up to what Linha_Digitavel_Itau cuts from positions
			' 20 to 44.
			Ds_CodBarras = Banco & Moeda & Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento) & Valor & Carteira & Nr_Nosso_Numero & Nr_Agencia & Nr_Conta_Corrente

			DV_Codigo_Barras = CN_DV(Ds_CodBarras, Cb_Itau, True, 9)

			CB_Organizado = Mid(Ds_CodBarras, 1, 4) & Trim(DV_Codigo_Barras) & Mid(Ds_CodBarras, 5, 43)
			Return CB_Organizado
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
		' ----------------------------------------------------------------------------------------------------
	End Function

	Public Function Linha_Digitavel_Itau(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String
		Try
			Dim Cp_1 As String
			Dim Cp_2 As String
			Dim Cp_3 As String
			Dim DV_Cp_1 As String
			Dim DV_Cp_2 As String
			Dim DV_Cp_3 As String
			Dim Cp_5 As String
			Dim FatorVencto As String
			Dim Stg_Temp As String
			Dim Fmt_Linha_Digitavel As System.ComponentModel.MaskedTextProvider

			' Compo Livre 1
			Cp_1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 3) & Mid(Ds_CodBarras, 23, 2)
			DV_Cp_1 = DV_Linha_Digitavel(Cp_1)
			Cp_1 = Cp_1 & DV_Cp_1

			' Compo Livre 2
			Cp_2 = Mid(Ds_CodBarras, 25, 6) & Mid(Ds_CodBarras, 31, 1) & Mid(Ds_CodBarras, 32, 3)
			DV_Cp_2 = DV_Linha_Digitavel(Cp_2)
			Cp_2 = Cp_2 & DV_Cp_2

			' Compo Livre 3
			Cp_3 = Mid(Ds_CodBarras, 35, 10)
			DV_Cp_3 = DV_Linha_Digitavel(Cp_3)
			Cp_3 = Cp_3 & DV_Cp_3

			Cp_5 = Mid(Ds_CodBarras, 5, 1)
			Cp_5 = Cp_5

			' Fator Vencimento
			FatorVencto = Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento)

			' Valor
			FatorVencto = FatorVencto + Valor
			Stg_Temp = Cp_1 & Cp_2 & Cp_3 & Cp_5 & FatorVencto

			Fmt_Linha_Digitavel = New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
			Dim mte4 As Boolean = Fmt_Linha_Digitavel.Set(Stg_Temp)

			Stg_Temp = Fmt_Linha_Digitavel.ToString
			Return Stg_Temp
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try
	End Function
	' ---------------------------------------------------------------------------------------------------------------------------------------------------

	Public Function Codigo_Barras_Sicredi(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Campo_Livre As String) As String
		Try
			Dim Ds_CodBarras As String
			Dim DV_Codigo_Barras As String
			Dim CB_Organizado As String
			Dim DV_Campo_Livre As String

			Ds_CodBarras = ""
			DV_Codigo_Barras = ""
			DV_Campo_Livre = ""
			' The free-field digit is computed first because it becomes part of the string the
			' general digit is computed over.
			DV_Campo_Livre = CN_DV(Campo_Livre, Cb_Sicredi, False, 9)
			Ds_CodBarras = Banco & Moeda & Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento) & Valor & Campo_Livre & DV_Campo_Livre

			DV_Codigo_Barras = CN_DV(Ds_CodBarras, Cb_Sicredi, True, 9)

			CB_Organizado = Mid(Ds_CodBarras, 1, 4) & Trim(DV_Codigo_Barras) & Mid(Ds_CodBarras, 5, 43)
			Return CB_Organizado
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try


	End Function
	' ---------------------------------------------------------------------------------------------------------------------------------------------------

	Public Function Linha_Digitavel_Sicredi(ByVal Banco As String, ByVal Moeda As String, ByVal Fator_Vencimento As String, ByVal Valor As String, ByVal Ds_CodBarras As String) As String
		Try
			Dim Cp_1 As String
			Dim Cp_2 As String
			Dim Cp_3 As String
			Dim DV_Cp_1 As String
			Dim DV_Cp_2 As String
			Dim DV_Cp_3 As String
			Dim Cp_5 As String
			Dim FatorVencto As String
			Dim Stg_Temp As String
			Dim Fmt_Linha_Digitavel As System.ComponentModel.MaskedTextProvider

			' Compo Livre 1
			Cp_1 = Banco & Moeda & Mid(Ds_CodBarras, 20, 5)
			DV_Cp_1 = DV_Linha_Digitavel(Cp_1)
			Cp_1 = Cp_1 & DV_Cp_1

			' Compo Livre 2
			Cp_2 = Mid(Ds_CodBarras, 25, 10)
			DV_Cp_2 = DV_Linha_Digitavel(Cp_2)
			Cp_2 = Cp_2 & DV_Cp_2

			' Compo Livre 3
			Cp_3 = Mid(Ds_CodBarras, 35, 10)
			DV_Cp_3 = DV_Linha_Digitavel(Cp_3)
			Cp_3 = Cp_3 & DV_Cp_3

			Cp_5 = Mid(Ds_CodBarras, 5, 1)
			Cp_5 = Cp_5

			' Fator Vencimento
			FatorVencto = Format(Dias_Fator_Vencimento(Fator_Vencimento), Nome_Campo_Fator_Vencimento)

			' Valor
			FatorVencto = FatorVencto + Valor
			Stg_Temp = Cp_1 & Cp_2 & Cp_3 & Cp_5 & FatorVencto

			Fmt_Linha_Digitavel = New System.ComponentModel.MaskedTextProvider(Alfa_Linha_Digitavel_BB)
			Dim mte5 As Boolean = Fmt_Linha_Digitavel.Set(Stg_Temp)

			Stg_Temp = Fmt_Linha_Digitavel.ToString
			Return Stg_Temp
		Catch Ex As Exception
			Trata_Erros(Ex.Message & Mensagem_e_Funcao & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
			Return ""
		End Try

	End Function

	' ----------------------------------------------------------------------------------------------------
End Class
