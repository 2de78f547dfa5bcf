' Reads and updates billing-note data through the shared ADODB connection. One routine returns a
' note's stored status code. Another builds a redispatch carrier text from the entity record,
' writes it into the note's observation field, and then calls GravarMD5 for that row. A third
' looks up the active series for the current branch and company and sets the NFSE/NFE flags from
' it. Each routine opens a client-side recordset through Abrir_RecordSet and sends exceptions to
' Trata_Erros.
Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

#Region "Funções e Procedimentos"

	''' <summary>
	''' A non-numeric code or any error returns the Byte default 0, so callers can't tell those
	''' cases from a stored status of 0.
	''' </summary>
	Private Function Documento_Status(ByVal Cod_Lancamento_NF As String) As Byte

            Dim RsTitulos As ADODB.Recordset = Nothing
            Dim SQL As String

		Try

			' Only numeric text is concatenated into the query; anything else leaves before a
			' recordset is created.
			If IsNumeric(Cod_Lancamento_NF) = False Then Exit Function

			RsTitulos = New ADODB.Recordset
			With RsTitulos
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
			End With

			SQL = "SELECT CD_STATUS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")"

			Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTitulos, SQL)

			SQL = String.Empty

			With RsTitulos

				' Reads the first row; when no note matches, reading the field raises an error,
				' which the Catch reports before returning 0.
				Documento_Status = CByte(.Fields("CD_STATUS").Value)

			End With

		Catch Ex As Exception
			Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
			Exit Function
		Finally
			' Close runs only when the State bitmask includes adStateOpen, so a recordset that
			' never opened is just released.
			If RsTitulos IsNot Nothing AndAlso (RsTitulos.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then RsTitulos.Close()
			RsTitulos = Nothing
		End Try

	End Function

	''' <summary>
	''' Builds text such as "Transportador Redespacho - NAME,STREET, 12, CITY/UF, IE, CPFCNPJ" from
	''' the carrier's entity row and skips each null field.
	''' </summary>
	Private Sub Atualiza_Observacoes_Transportador_Redespacho(ByVal Cod_Transportador_Redespacho As String, ByVal Ds_Observacao As String, ByVal Cod_Lancamento_NF As String)

            Dim RsTitulos As ADODB.Recordset
            Dim SQL As String = ""
            Dim Observacao_Redespacho As String = ""

		Try

			If IsNumeric(Cod_Transportador_Redespacho) = False Then Exit Sub

			' The string is compared numerically, so a code of 0 or below means no carrier and
			' nothing is written.
			If Cod_Transportador_Redespacho <= 0 Then Exit Sub

			RsTitulos = New ADODB.Recordset
			With RsTitulos
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
			End With

			SQL = "SELECT * FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = " & Cod_Transportador_Redespacho & ")"

			Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTitulos, SQL)

			SQL = String.Empty

			With RsTitulos

				If .RecordCount > 0 Then

					If IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & "Transportador Redespacho - " & .Fields("DS_ENTIDADE").Value & ","

					End If

					If IsDBNull(.Fields("DS_ENDERECO").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & .Fields("DS_ENDERECO").Value & ", "

					End If

					If IsDBNull(.Fields("NR_NUMERO").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & .Fields("NR_NUMERO").Value & ", "

					End If

					If IsDBNull(.Fields("DS_CIDADE").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & .Fields("DS_CIDADE").Value & "/"

					End If

					If IsDBNull(.Fields("DS_UF").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & .Fields("DS_UF").Value & ", "

					End If

					If IsDBNull(.Fields("NR_IE").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & .Fields("NR_IE").Value & ", "

					End If

					If IsDBNull(.Fields("NR_CPFCNPJ").Value) = False Then

						Observacao_Redespacho = Observacao_Redespacho & .Fields("NR_CPFCNPJ").Value

					End If

					' A blank observation means DS_OBS is overwritten; otherwise the text is
					' appended after a space, with ISNULL turning a stored null into an empty
					' string. Doubling single quotes keeps names that contain apostrophes inside
					' the SQL literal.
					If Trim(Ds_Observacao) = "" Then

						ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '" & Replace(Observacao_Redespacho, "'", "''") & "' WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

					Else

						ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(Observacao_Redespacho, "'", "''") & "' WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

					End If

				End If

				' Closed here because this routine has no Finally block to do it.
				.Close()

			End With

			RsTitulos = Nothing

               ' Runs even when no entity row was found, keyed by the note's CD_LANCAMENTO filter.
               Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento_NF), "TBL_NOTAS_FATURAMENTO", "")

           Catch Ex As Exception
               Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
               Exit Sub
           End Try


    End Sub

    ''' <summary>
    ''' Sets X_Serie_NFSE, X_Serie_NFE and especieSerieNfe from the series typed in txt_SerieNF.
    ''' </summary>
    Private Sub Verifica_Serie_NF()
		Dim RsTitulos As ADODB.Recordset
		Dim SQL As String = ""

		Try

			' A non-numeric series falls back to NFE and leaves especieSerieNfe as it was.
			If IsNumeric(txt_SerieNF.Text) = False Then
				Me.X_Serie_NFSE = False
				Me.X_Serie_NFE = True
				Exit Sub
			End If

			especieSerieNfe = False

			If IsNumeric(txt_SerieNF.Text) = False Then Exit Sub

			RsTitulos = New ADODB.Recordset
			With RsTitulos
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
			End With

			' Only active series rows for the current Codigo_Filial and Codigo_Empresa count.
			SQL = "SELECT DS_ESPECIE_NF FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

			Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTitulos, SQL)

			SQL = String.Empty

			With RsTitulos

				' "NFSE" sets only X_Serie_NFSE; "NFE" sets X_Serie_NFE and especieSerieNfe; any
				' other or null value clears both flags.
				If .RecordCount > 0 Then

					If IsDBNull(.Fields("DS_ESPECIE_NF").Value) = False Then
						If .Fields("DS_ESPECIE_NF").Value = "NFSE" Then
							X_Serie_NFSE = True
						Else
							X_Serie_NFSE = False
						End If
					Else
						X_Serie_NFSE = False
					End If

					If IsDBNull(.Fields("DS_ESPECIE_NF").Value) = False Then
						If .Fields("DS_ESPECIE_NF").Value = "NFE" Then
							X_Serie_NFE = True
							especieSerieNfe = True
						Else
							X_Serie_NFE = False
						End If
					Else
						X_Serie_NFE = False
					End If

				Else
					' When no active series matches, the form treats the note as NFE.
					Me.X_Serie_NFSE = False
					Me.X_Serie_NFE = True
					especieSerieNfe = True
				End If

				.Close()

			End With

			RsTitulos = Nothing

		Catch Ex As Exception
			' On error, flags set before the failure keep their values, and especieSerieNfe stays
			' False from the earlier reset.
			Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try

	End Sub

#End Region

End Class
