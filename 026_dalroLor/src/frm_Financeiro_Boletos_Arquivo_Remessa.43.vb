' Builds a 240-column CNAB remittance file with bank code 041 from the selected convênio and the
' current user's pending boletos, saving it where the user chooses. The convênio row is read
' first: it fills the file header and the lot header, and it supplies default interest, protest
' and discount values. Each row of the user's temporary remittance table then writes a P and a Q
' detail segment, and may add an R and a Y segment. Counters kept across the loop feed the lot and
' file trailers, so those trailers must come last. Afterwards the stored remittance counter is
' raised and Atualiza_Titulos_Gerados runs; on an exception, errors go to Procedures.Trata_Erros.
Imports System.IO
Imports ADODB
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports Microsoft.VisualBasic.Interaction
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.Tools
Imports jalneMex

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa

	''' <summary>
	''' Writes the whole file with a single StreamWriter in a fixed order: file header, lot header,
	''' details per boleto, lot trailer, file trailer. The later counts depend on that order.
	''' </summary>
	Private Sub Gera_Arquivo_Banrisul_240()

		' Rst_Convenio stays open through the loop because every detail segment reads agency,
		' account, carteira and defaults from it.
		Dim Rst_Convenio As New ADODB.Recordset
		Dim SQL As String
		Dim Rst_Boletos As New ADODB.Recordset
		Dim rst_excluir As New ADODB.Recordset
		Dim File As SaveFileDialog = New SaveFileDialog

		' TL_Registros starts at zero and is the running sequence number inside lot 0001. It is
		' set to 1 by the lot header and increases with each detail segment.
		Dim TL_Registros, TL_Titulos As Integer
		' Holds the sum of title amounts in cents for the lot trailer. For example, 150.75 and
		' 20.00 add up to 17075.
		Dim Tot_Valor_Titulos As Integer = 0
		Dim PR_Juros_Mensal As String = ""
		Dim DiasProtesto As String = ""
		Dim DiasDesconto As String = ""
		Dim DT_Auxiliar As String
		' SEQ_Arquivo counts boletos written, one per loop pass, and is printed as the title
		' quantity in the lot trailer.
		Dim SEQ_Lote, SEQ_Arquivo As Integer
		Dim Qt_Linha_Lote, QT_Linha_Total As Integer
		Dim FL As Boolean = False
		Dim ENTIDADE As String = ""
		Dim CEP As String = ""
		Dim CIDADE As String = ""
		Dim UF As String = ""
		Dim Bairro As String = ""
		Dim NR_INSCRICAO As String = ""
		Dim NR_CONVENIO_LIDER As Long

		' The conversion runs before the Try block below, so convênio text that is not numeric
		' throws here, outside the error handler.
		NR_CONVENIO_LIDER = CType(txt_Convenio.Text, Long)

		Dim TOTAL_DESCONTO As Double = 0

		'Verifica diretótio onde ficam gravados os arquivos, Caso Nao exista então o cria.
		If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
			' The default Remessas folder under the application directory is created before it
			' might be offered as the dialog's start folder.
			Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
		End If

		' "remessa.240" is only the name suggested in the dialog; the user may type any other
		' name.
		File.Title = "Arquivo Texto"
		File.FileName = "remessa.240"

		' Looks up the DS_CAMINHO_REMESSA column of the convênios table for Cd_Convenio, to use as
		' the starting folder of the save dialog.
		Dim path As String = Busca_Campo_Tabela(
											MethodBase.GetCurrentMethod().Name,
											Me.Name, "DS_CAMINHO_REMESSA",
											"TBL_FINANCEIRO_BOLETOS_CONVENIOS",
											"CD_CONVENIO = " & Cd_Convenio, "", "")

		' A configured path is created if it is missing. A blank or whitespace-only path falls
		' back to the Remessas folder.
		If Not Trim(path) = "" Then
			If Not Directory.Exists(path) Then
				Directory.CreateDirectory(path)
			End If
			File.InitialDirectory = path
		Else
			File.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
		End If

		' Nothing is generated, and no counter is updated, when the dialog is cancelled or the
		' file name is blank.
		If File.ShowDialog() = Windows.Forms.DialogResult.OK Then

			If Not Trim(File.FileName) = "" Then

				Dim SW As StreamWriter

				' The file is opened for overwrite (append False). ASCII encoding turns any
				' non-ASCII character into a question mark, which would shift no column widths but
				' would change the text.
				SW = New StreamWriter(File.FileName, False, Encoding.ASCII)

				Try

					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
					Application.DoEvents()

					' A client-side cursor is used so that RecordCount below holds the real row
					' count and not -1.
					Rst_Convenio.ActiveConnection = CnBanco
					Rst_Convenio.CursorLocation = CursorLocationEnum.adUseClient
					SQL = String.Format("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {0}", txt_Convenio.Text)

					Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Convenio, SQL)

					' With no convênio row, only the message is shown and no header, detail or
					' trailer is written.
					If Rst_Convenio.RecordCount = 0 Then
						MsgBox("Nenhum Boleto à Gerar.", vbExclamation, My.Application.Info.Title)
					Else

						frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
						Application.DoEvents()

						' regx strips every run of non-digits, so a postal code such as
						' "12.345-678" becomes "12345678".
						Dim regx As Regex = New Regex("[^0-9]+")
						' One server timestamp is taken once, so the file header and the lot
						' header carry the same generation date and time.
						Dim DT_DataHora_Servidor = Busca_DataHora_Servidor(4)

						' The branch's document number, with formatting removed, sets both the
						' inscription type and the inscription number in both headers.
						Dim nrcpfcnpj = UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rst_Convenio.Fields("NR_CPFCNPJ_FILIAL").Value.ToString())

						'Grava Header do Banco -  Tipo Registro - 0
						SW.Write("041") '+------ Código do Banco na compensação
						' The file header uses lot "0000" and record type "0". The lot header and
						' details use lot "0001".
						SW.Write(String.Empty.PadRight(4, "0"c)) '+--------- Lote de serviço
						SW.Write("0") '+------- Registro Header do Aquivo
						SW.Write(Space(9)) '+-------------- Exclusivo Febraban 
						' A 14-digit number is written as type "2" and anything else as "1". For
						' example, an 11-digit number gives "1" and is then zero-padded to 14
						' positions.
						SW.Write(If(Len(nrcpfcnpj) = 14, "2", "1")) '+----------------------- Tipo de Inscrição da Empresa 1-CPF 2-CNPJ
						SW.Write(nrcpfcnpj.PadLeft(14, "0"c)) '+-------------------------------- Número de Inscrição da Empresa
						Dim CONVENIO = Rst_Convenio.Fields("NR_CONVENIO").Value.ToString()
						' The convênio number is left-aligned in 20 positions and padded with
						' spaces; text longer than 20 is not cut.
						SW.Write(CONVENIO.PadRight(20, " "c)) '+------------------------------------------------------------------------ Número do Convênio
						SW.Write(Rst_Convenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c)) '+-------------------------------------- Agência Bancária do Cedente
						SW.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) '+ Dígito Verificador da Agência Bancária
						SW.Write(Rst_Convenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c)) '+---------------------------------------------------------------- Conta Corrente do Cedente
						SW.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) '+ Dígito Verificador da Conta Bancária
						SW.Write(" ") '+------------------------------------------------------------------------------------------------------------------------------------------------------ Dígito Verificador da Ag/Conta 

						Dim _nome = Rst_Convenio.Fields("DS_FILIAL").Value.ToString()
						' The branch name is cut to 30 characters and then space-padded to 30. A
						' 35-character name loses its last 5, and a 12-character name gains 18
						' spaces.
						SW.Write(_nome.Substring(0, Math.Min(30, _nome.Length)).PadRight(30, " "c).RemoveAcentos()) '+------------------------------------- Nome da Empresa

						SW.Write("BANRISUL".PadRight(30, " "c)) '+----------------------------------------------------------------------------------- Nome do Banco
						SW.Write(Space(10)) '+-------------------------------------------------------------------------------------------------------------------- Exclusivo Febraban
						SW.Write("1") '+--------------------------------------------------------------------------------------------------------------------------------------------- Código de Remessa
						SW.Write(DT_DataHora_Servidor.ToString("ddMMyyyy")) '+---------------------------------------------------------- Data da Geração do Arquivo
						SW.Write(DT_DataHora_Servidor.ToString("HHmmss")) '+-------------------------------------------------- Hora da Geração do Arquivo
						' The file sequence is the stored NR_REMESSA plus one, so a stored 41 is
						' written as "000042". The UPDATE after the file is written persists the
						' increment.
						SW.Write((Rst_Convenio.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(6, "0"c)) '+-------------------------------- Número Sequencial do Arquivo
						SW.Write("103") '+---------------------------------------------------------------------------------------------------- Versão do Layout
						SW.Write(String.Empty.PadRight(5, "0"c)) '+----------------------------------- Densidade de Gravação
						SW.Write(Space(20)) '+------------------------------------------------------------------------------------------------------------------------ Definição de Uso Reservado do Banco
						SW.Write(Space(20)) '+-------------------------------------------------------------------------------- Definição de Uso de uso Reservado da Empresa 
						SW.Write(Space(29) & vbNewLine) '+---------------------------------------------------------- Definição de Uso Exclusivo Febraban

						' QT_Linha_Total feeds the record count in the file trailer.
						QT_Linha_Total = QT_Linha_Total + 1
						'Fim Grava Header do Banco

						'Gravar Lote de Serviço
						SW.Write("041") '+---------------------------------Código do Banco na Compensação
						' Lot "0001" is the only lot; the file trailer later declares a lot count
						' of "000001".
						SW.Write("0001") '+------------------------------- Lote de Serviço
						SW.Write("1") '+----------------------------------- Tipo de Registro
						SW.Write("R") '+----------------------------------- Tipo de Operação
						SW.Write("01") '+---------------------------------- Tipo de Serviço
						SW.Write(Space(2)) '+----------------------------------- Definição de Uso Exclusivo Febraban
						SW.Write("060") '+-----------------------------------------------------------------Versão do Lote Serviço
						SW.Write(Space(1)) '+----------------------------------------------------------------------- Definição de Uso Exclusivo Febraban

						' After the lot header, TL_Registros is 1, so the first P segment receives
						' sequence 00002 only after the increment that follows it. The P segment
						' itself prints the value 00001.
						TL_Registros = TL_Registros + 1

						SW.Write(If(Len(nrcpfcnpj) = 14, "2", "1")) '+-------------------------------------------------------------- Tipo de Inscrição da Empresa 1-CPF 2-CNPJ
						' In the lot header, the inscription number takes 15 positions, against 14
						' in the file header.
						SW.Write(nrcpfcnpj.PadLeft(15, "0"c)) '+----------------------------------- Número de Inscrição da Empresa
						SW.Write(CONVENIO.PadRight(20, " "c)) '+------------------------------------- Número do Convênio com o Banco
						SW.Write(Rst_Convenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c)) '+-------------------------------- Agência Bancária do Cedente
						SW.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) '+ Dígito Verificador da Agência Bancária
						SW.Write(Rst_Convenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c)) '+------------------------------------------------- Número da Conta Bancária do Cedente
						SW.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) '+- Dígito Verificador da Conta Bancária
						SW.Write(String.Empty.PadRight(1, " "c)) '+-------------------------------------------------------------------------------------- Dígito Verificador da Ag/Conta 
						SW.Write(_nome.Substring(0, Math.Min(30, _nome.Length)).PadRight(30, " "c).RemoveAcentos()) '+---------------------------------------------------------- Nome da Empresa
						SW.Write(Space(40)) '+------------------------------------------------------------------------------------------------------------------ Finalidade do Lote de Serviço
						SW.Write(Space(40)) '+--------------------------------------------------------------------------------------------------------------------------------------------- Histórico de Lote a ser creditado
						' The same remittance number as the file header, here padded to 8 digits.
						' A stored 41 gives "00000042".
						SW.Write((Rst_Convenio.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(8, "0"c)) '+---------------------------- Número Sequencial da Remessa (Não zere)
						SW.Write(DT_DataHora_Servidor.ToString("ddMMyyyy")) '+---------------------------------------------------------- Data da Geração do Arquivo
						SW.Write(String.Empty.PadRight(8, " "c)) '+------------------------------------------------------------ Data Vencimento do Lote
						SW.Write(Space(33) & vbNewLine) '+-------------------------------------------------------------------------- Definição de Uso Exclusivo Febraban

						' The details that follow come from the temporary remittance table, which
						' is filled per user elsewhere.
						QT_Linha_Total = QT_Linha_Total + 1

						'Alimentar baseado no recordset configurado para cada banco
						Rst_Boletos.ActiveConnection = CnBanco
						Rst_Boletos.CursorLocation = CursorLocationEnum.adUseClient
						' Only the rows of the logged-in user (Codigo_Usuario) are exported.
						SQL = String.Format("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {0}", Codigo_Usuario)

						Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Boletos, SQL)
						Dim CPF_CNPJ As String = ""

						' When the user has no rows, the loop is skipped and the trailers are
						' written with zero titles and a zero total.
						If Rst_Boletos.RecordCount > 0 Then
							'Grava Detalhe Segmento P

							Dim TL_Qt As String = 0
							Dim NossoNumeroBoleto As String = ""
							Dim VinculoCedente As String = ""

							' Each pass writes the segments of one boleto and then advances with
							' MoveNext at the end of the loop.
							Do While Not Rst_Boletos.EOF

								Format(If(CDbl(Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0,
											Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value,
											Rst_Convenio.Fields("PR_MULTA_BOLETO").Value
											), "Standard")

								' The entity-level value wins when it is greater than zero;
								' otherwise the convênio default is used. For example, entity
								' interest 0 with convênio interest 2 gives "2".
								PR_Juros_Mensal = If(CType(Rst_Boletos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value, Double) > 0,
															Rst_Boletos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value,
															Rst_Convenio.Fields("PR_JUROS_BOLETO").Value)

								' Protest days follow the same rule: the entity value if positive,
								' otherwise the convênio's. Negativation can override the result
								' just below.
								DiasProtesto = If(CType(Rst_Boletos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value, Double) > 0,
															Rst_Boletos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value,
															Rst_Convenio.Fields("NR_DIAS_PROTESTO").Value)

								' Discount days follow the same rule. The result is used to move
								' the discount date back from the due date.
								DiasDesconto = If(CType(Rst_Boletos.Fields("NR_DIAS_DESCONTO_BOLETO").Value, Double) > 0,
													Rst_Boletos.Fields("NR_DIAS_DESCONTO_BOLETO").Value,
													Rst_Convenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value)

								' Para carteira 3 do Banrisul enviar o número do contrato; para as demais carteiras, zeros
								VinculoCedente = If(Rst_Convenio.Fields("NR_CARTEIRA").Value = "3",
													Rst_Convenio.Fields("NR_CONTRATO_CAUCAO").Value.ToString().Substring(0, Math.Min(10, (Rst_Convenio.Fields("NR_CONTRATO_CAUCAO").Value.ToString().Length))).PadLeft(10, "0"c),
													String.Empty.PadLeft(10, "0"c))

								' For a boleto flagged as negativado with a positive
								' NR_DIAS_NEGATIVAR, those days replace the protest days. For
								' example, 30 negativation days give a protest term of "30".
								If Not IsDBNull(Rst_Boletos.Fields("X_NEGATIVADO").Value) AndAlso
									Rst_Boletos.Fields("X_NEGATIVADO").Value AndAlso
									Not IsDBNull(Rst_Boletos.Fields("NR_DIAS_NEGATIVAR").Value) AndAlso
									CInt(Rst_Boletos.Fields("NR_DIAS_NEGATIVAR").Value) > 0 Then
									DiasProtesto = Rst_Boletos.Fields("NR_DIAS_NEGATIVAR").Value
								End If

								' The status bar shows the document number, formatted to 8 digits,
								' for the boleto being written.
								frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(Rst_Boletos.Fields("NR_DOCUMENTO").Value), "00000000") & "."

								' Segment P of the boleto: bank, lot, record type 3, sequence in
								' the lot, then segment letter P.
								SW.Write("041") '+---------------------------Código de Compensação
								SW.Write("0001") '+------------------------ Lote de Serviço
								SW.Write("3") '+---------------------------- Registro Detalhe
								' The sequence is the current TL_Registros padded to 5 digits; for
								' example, 7 becomes "00007".
								SW.Write(TL_Registros.ToString.PadLeft(5, "0"c)) '+ Número Sequencial do Registro no Lote
								SW.Write("P") '+---------------------------- Código do Segmento do Registro Detalhe
								SW.Write(Space(1)) '+---------------------- Uso Exclusivo FEBRABAN/CNAB

								' The movement code comes from CD_COMANDO_BAIXA when the baixa
								' flag is "1", then from CD_COMANDO_ALTERACAO_VENCIMENTO, and
								' otherwise from CD_COMANDO. Each is padded to 2 digits, so 1
								' becomes "01".
								If Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
									SW.Write(Rst_Boletos.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0"c)) '+ Código de Movimento a ser seguido na Remessa
								ElseIf _
									Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Or
									Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True Then
									SW.Write(Rst_Boletos.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0"c)) '+ Código de Movimento a ser seguido na Remessa
								Else
									SW.Write(Rst_Boletos.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c)) '+ Código de Movimento a ser seguido na Remessa
								End If

								' Agency and account are taken from the convênio, never from the
								' boleto row.
								SW.Write(Rst_Convenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c)) '+---------- Agencia da Empresa
								SW.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) '+ Dígito Verificador da Agência Bancária
								SW.Write(Rst_Convenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c)) '+ Conta Corrente da Empresa
								SW.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) '+ Dígito Verificador da Conta Bancária
								SW.Write(Space(1)) '+---------------------- Dígito Verificador da Ag/Conta
								' value holds the amount reused by the multa calculations later in
								' this pass.
								Dim value As Decimal
								' A new Conexao and Boleto are created for every boleto, so the
								' check-digit work below runs once per row.
								Dim oConexao As Conexao = conexaoBoleto()
								Dim oBoleto As New Boleto(oConexao)
								' The nosso número is formatted to 8 digits, so 1234 becomes
								' "00001234". Boleto.Modulo_10 yields the first appended digit.
								Dim modulo As String = Boleto.Modulo_10(Format(CDbl(Rst_Boletos.Fields("NR_NOSSO_NUMERO").Value), "00000000"))
								Dim cn_dv As String = oBoleto.CN_DV(Format(CDbl(Rst_Boletos.Fields("NR_NOSSO_NUMERO").Value), "00000000") & modulo, "041", False, 7)
								' When CN_DV returns 10, the first digit is raised by one,
								' wrapping 9 to "0", and CN_DV is computed again on the new
								' string.
								If CDbl(cn_dv) = 10 Then

									modulo = CDbl(modulo) + 1

									If modulo = "10" Then
										modulo = "0"
									End If

									cn_dv = oBoleto.CN_DV(Format(CDbl(Rst_Boletos.Fields("NR_NOSSO_NUMERO").Value), "00000000") & modulo, "041", False, 7)
								End If

								' The two computed digits follow the 8-digit number. For example,
								' "00001234" with "5" and "7" gives "0000123457".
								NossoNumeroBoleto = modulo & cn_dv
								TL_Qt = Format(CDbl(Rst_Boletos.Fields("NR_NOSSO_NUMERO").Value), "00000000") & NossoNumeroBoleto

								' The 10-character value is left-aligned in a 20-position field
								' with spaces on the right.
								SW.Write(TL_Qt.ToString.PadLeft(10, "0"c).PadRight(20, " "c)) '+- Nosso Número
								' Only the first character of NR_CARTEIRA is written.
								SW.Write(Rst_Convenio.Fields("NR_CARTEIRA").Value.ToString.Substring(0, 1)) '+-------------- Código da Carteira
								SW.Write("1") '+------------------------------ Forma de Cadastramento do Título no Banco
								SW.Write("1") '+------------------------------ Tipo de Documento

								' The convênio is queried again for every boleto: "1" when
								' X_BANCO_EMITE_BOLETO is true, otherwise "2", which is also the
								' result when the query returns its default of False.
								If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_BANCO_EMITE_BOLETO FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {0}", txt_Convenio.Text), False, False) Then
									SW.Write("1") '+-------------------------------------- Identificação da Emissão do Bloqueto
								Else
									SW.Write("2") '+-------------------------------------- Identificação da Emissão do Bloqueto
								End If

								' The distribution field is always "2".
								SW.Write("2") '+------------------------------ Identificação da Distribuição do Bloqueto (2 Empresa/1 Banco)
								'CD_COMANDO 01 é entrada de título (envio para o banco)
								'CD_COMANDO 02 é de pedido de baixa
								'CD_COMANDO 06 é de alteração de dados

								If (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" _
									Or Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1") Then

									' In the baixa or due-date-change branch, the document number
									' field is 13 zeros plus 2 spaces. That keeps the same 15
									' positions as the document number plus parcel written in the
									' other branch.
									SW.Write("".PadLeft(13, "0"c))

									SW.Write("".PadRight(2, " "c)) ' move campo dígito verificador

									' A real due date is sent only for a due-date change without
									' baixa; every other case here writes zeros.
									If Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso
										Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
										SW.Write(CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date).ToString("ddMMyyyy")) '+------------ Data de Vencimento
									Else
										SW.Write("00000000") '+----------------------------------------- Data de Vencimento
									End If

									' A baixa uses the full parcel amount (VL_PARCELA); a due-date
									' change uses the open balance (VL_SALDO). The amount is in
									' cents: 150.75 is written as "000000000015075".
									If (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1") Then
										SW.Write((Int(Rst_Boletos.Fields("VL_PARCELA").Value * 100).ToString.PadLeft(15, "0"c))) '+------------- Valor Bloqueto
										value = CType(Rst_Boletos.Fields("VL_PARCELA").Value, Decimal)
									Else
										SW.Write((Int(Rst_Boletos.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"c))) '+------------- Valor Bloqueto
										value = CType(Rst_Boletos.Fields("VL_SALDO").Value, Decimal)
									End If

									' The same cents are added to the lot total, truncated by Int.
									' For example, 99.999 adds 9999.
									Tot_Valor_Titulos = Tot_Valor_Titulos + Int(value * 100)
									SW.Write("00000") '+------------------------------------- Agência Cobradora
									SW.Write(Space(1)) '+---------------------------------- Uso Exclusivo FEBRABAN /CNAB
									SW.Write("00") '+--------------------------------- Espécie do Título
									' The aceite comes from the boleto's DS_ACEITE only when one
									' of the two flags is True; otherwise it is a space. The
									' emission date on the next line follows the same rule.
									SW.Write(If((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True), Rst_Boletos.Fields("DS_ACEITE").Value, Space(1))) '+- Aceite do Título
									SW.Write(If(Not ((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True)), "00000000", CType(Rst_Boletos.Fields("DT_EMISSAO").Value, Date).ToString("ddMMyyyy"))) '+ Data da Emissão do Bloqueto
									' Multa code "1" when X_MOSTRAR_VALOR_MULTA is false, and "2"
									' when it is true.
									SW.Write(If(Not Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value, "1", "2")) '+--------------- Código Multa a ser Aplicada
									' The multa date is the due date plus
									' NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO days, written only when
									' the interest is positive.
									If (CDbl(PR_Juros_Mensal) > 0) Then
										SW.Write(CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date).AddDays(Rst_Boletos.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value).ToString("ddMMyyyy")) '+----------------- Data da Multa
									Else
										SW.Write("00000000") '+------------------------------------ Data da Multa
									End If
									' With the value hidden, the interest number itself is
									' written. Under a comma-decimal culture, 2.5 prints as "2,5",
									' becomes "25" once the comma is removed, and is zero-padded
									' to 15.
									If (Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False) Then
										SW.Write((CDbl(PR_Juros_Mensal).ToString.Replace(",", "").PadLeft(15, "0"c))) '+------------------ Valor da Multa
									Else
										' Otherwise the product of amount and interest is written,
										' rounded to a 15-digit integer by the format.
										SW.Write(Format((CDbl(value) * CDbl(PR_Juros_Mensal)), "000000000000000"))
									End If
									' A discount applies when either the boleto percentage or the
									' account percentage is positive. The boleto percentage is
									' preferred when both are set.
									If Funcoes.FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString()) > 0 Or Funcoes.FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString()) > 0 Then
										SW.Write("2") '+----- Código do Desconto
										' The discount date is the due date minus DiasDesconto
										' days. A non-numeric value converts to 0, so the date
										' stays on the due date.
										DT_Auxiliar = CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date)
										DT_Auxiliar = CType(DT_Auxiliar, Date).AddDays((Funcoes.ToInteger(DiasDesconto, 0) * -1))
										SW.Write(Format(CType(DT_Auxiliar, Date), "ddMMyyyy")) '+---------------------------------- Data do Desconto
										' The percentage is padded to 16 and then has its dot
										' removed, so a value with one dot ends at 15 positions.
										If (Funcoes.FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString()) > 0) Then
											SW.Write((Funcoes.FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString()).PadLeft(16, "0"c)).Replace(".", "")) '+------------------------ Percentual do Desconto
										Else
											SW.Write((Funcoes.FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString()).PadLeft(16, "0"c)).Replace(".", "")) '+ Percentual do Desconto
										End If
									Else
										SW.Write("0") '+------------------------------------ Código do Desconto
										SW.Write("".PadLeft(8, "0"c)) '+----------------------------------- Data do Desconto
										SW.Write("".PadLeft(15, "0"c)) '+------------------------------------------ Valor do Desconto
									End If
									' The IOF and abatement fields are always zero.
									SW.Write("".PadLeft(15, "0"c)) '+Valor do IOF a ser recolhido
									SW.Write("".PadLeft(15, "0"c)) '+Valor do Abatimento
									' The company-use field is two spaces, twelve zeros and eleven
									' spaces, 25 positions in all.
									SW.Write("  ".PadRight(14, "0"c) & Space(11)) '+------ Uso da Empresa
									' When either flag is set, protest code "8" goes to
									' negativados, "1" when DS_PROTESTAR is "S", and "3"
									' otherwise. Without flags the code is "0".
									SW.Write(If((CBool(Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value) Or CBool(Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value)), If((Not IsDBNull(Rst_Boletos.Fields("X_NEGATIVADO").Value) AndAlso Rst_Boletos.Fields("X_NEGATIVADO").Value), "8", If(Rst_Boletos.Fields("DS_PROTESTAR").Value = "S", "1", "3")), "0")) ' Código para Protesto - E_Fin
									' The protest term has two digits, so 5 becomes "05".
									SW.Write(Format(CDbl(DiasProtesto), "00")) '+---------------------------------- Prazo para Protesto
									SW.Write("0") '+------------------------------------ Código para Baixa/Devolução
									SW.Write(Space(3))
									' "09" is written only when one of the two flags is True;
									' otherwise two spaces take its place.
									SW.Write(If((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True), "09", Space(2)))
									SW.Write(VinculoCedente)
									SW.Write(Space(1) & vbNewLine)

									QT_Linha_Total = QT_Linha_Total + 1
								Else
									' Regular entry: an 11-digit document number, a 2-digit parcel
									' and 2 spaces. For example, document 4567, parcel 3 gives
									' "0000000456703" followed by two spaces.
									SW.Write(Rst_Boletos.Fields("NR_DOCUMENTO").Value.ToString.PadLeft(11, "0"c) & Rst_Boletos.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"c).PadRight(4, " "c))
									SW.Write(CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date).ToString("ddMMyyyy"))
									' The balance in cents is both written and added to the lot
									' total.
									SW.Write((Int(Rst_Boletos.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"c)))
									Tot_Valor_Titulos = Tot_Valor_Titulos + Int(Rst_Boletos.Fields("VL_SALDO").Value * 100)
									SW.Write("00000")
									SW.Write(" ")
									SW.Write("02")
									SW.Write(Rst_Convenio.Fields("DS_ACEITE").Value)
									SW.Write(CType(Rst_Boletos.Fields("DT_EMISSAO").Value, Date).ToString("ddMMyyyy"))
									' Multa code "1" when interest is positive, otherwise "3".
									SW.Write(If(CDbl(PR_Juros_Mensal) > 0, "1", "3"))
									' DT_Multa is kept as text so it can also bound the discount
									' date further down.
									Dim DT_Multa = CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date).AddDays(Rst_Boletos.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value).ToString("ddMMyyyy")
									If (CDbl(PR_Juros_Mensal) > 0) Then
										SW.Write(DT_Multa)
									Else
										SW.Write("00000000")
									End If
									' With zero interest, the zero itself is written as 15 zeros.
									' Otherwise the multa is the balance times the percentage,
									' rounded to cents.
									If Not (CDbl(PR_Juros_Mensal) > 0) Then
										SW.Write(CDbl(PR_Juros_Mensal).ToString.Replace(",", "").PadLeft(15, "0"c))
									Else
										' For example, a balance of 200.50 at 2% gives 4.01, which
										' is written as "000000000000401" after the separator is
										' removed.
										Dim VL_CALC_MULTA As Decimal = Math.Round(CDbl(Rst_Boletos.Fields("VL_SALDO").Value) * (CDbl(PR_Juros_Mensal) / 100), 2)
										SW.Write(VL_CALC_MULTA.ToString.Replace(".", "").Replace(",", "").PadLeft(15, "0"c))
									End If

									' Both percentages are read straight from the row, without a
									' fallback to the convênio.
									Dim DescontoBoleto As Decimal = CDbl(Rst_Boletos.Fields("PR_DESC_BOLETO").Value)
									Dim DescontoContaCorrente As Decimal = CDbl(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value)
									' When a discount applies, its date is the due date minus
									' DiasDesconto and is then held inside the window from
									' emission date to multa date.
									If DescontoBoleto > 0 OrElse DescontoContaCorrente > 0 Then
										DT_Auxiliar = CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date)
										DT_Auxiliar = CType(DT_Auxiliar, Date).AddDays((Funcoes.ToInteger(DiasDesconto, 0) * -1))
										SW.Write("1")
										' A discount date earlier than emission is moved forward
										' to the emission date.
										If CDate(DT_Auxiliar) < CDate(Rst_Boletos.Fields("DT_EMISSAO").Value) Then
											DT_Auxiliar = CDate(Rst_Boletos.Fields("DT_EMISSAO").Value)
										End If
										' A discount date later than the multa date is moved back
										' to the multa date.
										Dim DT_Limite As Date = Date.ParseExact(DT_Multa, "ddMMyyyy", Globalization.CultureInfo.InvariantCulture)
										If CDate(DT_Auxiliar) > DT_Limite Then
											DT_Auxiliar = DT_Limite
										End If
										SW.Write(CDate(DT_Auxiliar).ToString("ddMMyyyy"))
										' The discount amount is taken from VL_PARCELA, not the
										' balance. For example, 300.00 at 5% gives 15.00.
										TOTAL_DESCONTO = Math.Round(Rst_Boletos.Fields("VL_PARCELA").Value * ((If(DescontoBoleto > 0, DescontoBoleto, DescontoContaCorrente)) / 100), 2)
										SW.Write((Funcoes.FormatDecimalValue(TOTAL_DESCONTO.ToString()).Replace(".", "").PadLeft(15, "0"c)))
									Else
										SW.Write("0")
										SW.Write("".PadLeft(8, "0"c))
										SW.Write("".PadLeft(15, "0"c))
									End If
									SW.Write("".PadLeft(15, "0"c))
									SW.Write("".PadLeft(15, "0"c))
									' The company-use field is "CR", a 6-digit launch code, a
									' 6-digit parcel and 11 spaces. For example, codes 123 and 2
									' give "CR000123000002" followed by the spaces.
									SW.Write($"CR{Rst_Boletos.Fields("CD_LANCAMENTO").Value.ToString().PadLeft(6, "0"c)}{Rst_Boletos.Fields("NR_PARCELA").Value.ToString().PadLeft(6, "0"c)}{Space(11)}")
									' The protest code is filled only when protest days are
									' positive, with the same "8", "1" or "3" choice as the other
									' branch; otherwise it is "0".
									If CDbl(DiasProtesto) > 0 Then
										SW.Write(If((Not IsDBNull(Rst_Boletos.Fields("X_NEGATIVADO").Value) AndAlso Rst_Boletos.Fields("X_NEGATIVADO").Value), "8", If(Rst_Boletos.Fields("DS_PROTESTAR").Value = "S", "1", "3"))) '+--------------------------------------------------- Código Para Protesto
									Else
										SW.Write("0") '+----------------------------------------------- Código Para Protesto
									End If
									SW.Write(Format(CDbl(DiasProtesto), "00")) '+----------------------------------------------------- Prazo Para Protesto
									SW.Write("0")
									SW.Write(Space(3))
									SW.Write("09")
									' Carteira "1" writes a fixed ten-digit value in this field;
									' every other carteira writes VinculoCedente.
									If Rst_Convenio.Fields("NR_CARTEIRA").Value.ToString() = "1" Then
										SW.Write("0000805076")
									Else
										SW.Write(VinculoCedente)
									End If

									' The last column is "1" without partial payment and "2" with
									' it. The same flag decides whether a Y segment follows.
									If autorizaPagamentoParcial = False Then
										SW.Write("1" & vbNewLine)
									Else
										SW.Write("2" & vbNewLine)
									End If
								End If

								' One title and one record are counted for the P segment just
								' written.
								SEQ_Arquivo = SEQ_Arquivo + 1
								TL_Registros = TL_Registros + 1
								QT_Linha_Total = QT_Linha_Total + 1
								'Grava Detalhe Segmento Q

								SW.Write("041")
								SW.Write("0001")
								SW.Write("3")
								SW.Write(TL_Registros.ToString.PadLeft(5, "0"c))
								SW.Write("Q")
								SW.Write(Space(1))
								' Segment Q always carries the convênio's CD_COMANDO, not the
								' movement code chosen for segment P.
								SW.Write(Rst_Convenio.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c))
								' The payer's document is typed by length in the same way as the
								' company's: 14 digits gives "2".
								CPF_CNPJ = UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rst_Boletos.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString())
								SW.Write(If(Len(CPF_CNPJ) = 14, "2", "1"))
								SW.Write(CPF_CNPJ.PadLeft(15, "0"c))

								' The payer name is cut and padded to 40 columns.
								Dim _entidade = Rst_Boletos.Fields("DS_ENTIDADE").Value.ToString()
								SW.Write(_entidade.Substring(0, Math.Min(40, _entidade.Length)).PadRight(40, " "c).RemoveAcentos())
								' The billing address is used when DS_ENDERECO_COBRANCA is
								' present. Its non-null parts are joined with single spaces, and
								' null parts are skipped.
								If (Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value)) Then
									If (Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value)) Then
										ENTIDADE = Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("NR_NUMERO_COBRANCA").Value)) Then
										ENTIDADE = ENTIDADE & " " & Rst_Boletos.Fields("NR_NUMERO_COBRANCA").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("DS_LETRA_COBRANCA").Value)) Then
										ENTIDADE = ENTIDADE & " " & Rst_Boletos.Fields("DS_LETRA_COBRANCA").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("DS_COMPLEMENTO_COBRANCA").Value)) Then
										ENTIDADE = ENTIDADE & " " & Rst_Boletos.Fields("DS_COMPLEMENTO_COBRANCA").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("DS_BAIRRO_COBRANCA").Value)) Then
										Bairro = Rst_Boletos.Fields("DS_BAIRRO_COBRANCA").Value
									End If
								Else
									' Without a billing street, the same pieces come from the
									' regular address columns.
									If (Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO").Value)) Then
										ENTIDADE = Rst_Boletos.Fields("DS_ENDERECO").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("NR_NUMERO").Value)) Then
										ENTIDADE = ENTIDADE & " " & Rst_Boletos.Fields("NR_NUMERO").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("DS_LETRA").Value)) Then
										ENTIDADE = ENTIDADE & " " & Rst_Boletos.Fields("DS_LETRA").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("DS_COMPLEMENTO").Value)) Then
										ENTIDADE = ENTIDADE & " " & Rst_Boletos.Fields("DS_COMPLEMENTO").Value
									End If

									If (Not IsDBNull(Rst_Boletos.Fields("DS_BAIRRO").Value)) Then
										Bairro = Rst_Boletos.Fields("DS_BAIRRO").Value
									End If
								End If

								' The address is cut to 40 and the neighborhood to 15 before
								' padding, so each keeps its fixed width.
								SW.Write(ENTIDADE.Substring(0, Math.Min(40, ENTIDADE.Length)).RemoveAcentos().PadRight(40, " "c))
								SW.Write(Bairro.Substring(0, Math.Min(15, Bairro.Length)).RemoveAcentos().PadRight(15, " "c))

								' The billing city, postal code and state are used only when both
								' the billing city and billing postal code are non-null; otherwise
								' all three come from the regular columns.
								If (Not IsDBNull(Rst_Boletos.Fields("DS_CIDADE_COBRANCA").Value)) AndAlso (Not IsDBNull(Rst_Boletos.Fields("NR_CEP_COBRANCA").Value)) Then
									CEP = regx.Replace(Rst_Boletos.Fields("NR_CEP_COBRANCA").Value.ToString.Trim(), "")
									CIDADE = Rst_Boletos.Fields("DS_CIDADE_COBRANCA").Value.ToString.RemoveAcentos().Trim()
									UF = Rst_Boletos.Fields("DS_UF_COBRANCA").Value.ToString
								Else
									CEP = regx.Replace(Rst_Boletos.Fields("NR_CEP").Value.ToString.Trim(), "")
									CIDADE = Rst_Boletos.Fields("DS_CIDADE").Value.ToString.Trim()
									UF = Rst_Boletos.Fields("DS_UF").Value.ToString
								End If

								' The postal code, reduced to digits, is zero-padded to 8.
								SW.Write(CEP.PadLeft(8, "0"c))
								SW.Write(CIDADE.Substring(0, Math.Min(15, CIDADE.Length)).RemoveAcentos().PadRight(15, " "c))
								SW.Write(UF.PadRight(2, " "c))
								' A numeric CD_AVALISTA adds the guarantor's document and name.
								' Otherwise type "0", 15 zeros and 40 spaces are written.
								If (IsNumeric(Rst_Boletos.Fields("CD_AVALISTA").Value)) Then
									Dim CPF_CNPJ_AVALISTA = UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rst_Boletos.Fields("NR_CPFCNPJ_AVALISTA").Value.ToString())
									SW.Write(If(Len(CPF_CNPJ_AVALISTA) = 14, "2", "1"))
									SW.Write(CPF_CNPJ_AVALISTA.PadLeft(15, "0"c))
									Dim _avalista = Rst_Boletos.Fields("DS_AVALISTA").Value.ToString().RemoveAcentos()
									SW.Write(_avalista.Substring(0, Math.Min(40, _avalista.Length)).RemoveAcentos().PadRight(40, " "c))
								Else
									SW.Write("0")
									SW.Write(String.Empty.PadRight(15, "0"c))
									SW.Write(Space(40))
								End If
								' The correspondent-bank fields are always empty.
								SW.Write(String.Empty.PadRight(3, "0"c)) '+------------------------------- Cód Id. Banco Correspondente
								SW.Write(Space(20)) '+----------------------------- Nosso Num. no Banco Correspondente
								SW.Write(Space(8) & vbNewLine) '------------------------------   Uso Exclusivo FEBRABAN/CNAB
								' Segment Q takes one sequence number.
								TL_Registros = TL_Registros + 1
								QT_Linha_Total = QT_Linha_Total + 1
								'Fim Gravar Detalhe Segmento Q

								'Grava Detalhe Segmento R Multas, Descontos e Protestos
								If (Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 OrElse (Rst_Boletos.Fields("PR_MULTA_BOLETO").Value)) Then
									' Segment R, when its condition holds, leaves both discount
									' blocks empty and carries only the multa code, date and
									' amount.
									SW.Write("041")
									SW.Write("0001")
									SW.Write("3")
									SW.Write(String.Format("{0}", TL_Registros.ToString.PadLeft(5, "0"c)))
									SW.Write("R")
									SW.Write(" ")
									SW.Write(Rst_Convenio.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c))
									SW.Write("0")
									SW.Write("".PadLeft(8, "0"c))
									SW.Write("".PadLeft(15, "0"c))

									SW.Write("0")
									SW.Write("".PadLeft(8, "0"c))
									SW.Write("".PadLeft(15, "0"c))

									' The same flag decides both the code and whether a percentage
									' or an amount is sent.
									Dim mostrarValorMulta As Boolean = Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value

									' Here "1" is written when the multa value is shown, and "2"
									' when it is not.
									SW.Write(If(mostrarValorMulta, "1", "2"))
									' The multa date is the due date plus
									' NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO days.
									Dim DT_Multa As Date = CType(Rst_Boletos.Fields("DT_VENCIMENTO").Value, Date)
									DT_Multa = DT_Multa.AddDays(Rst_Boletos.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)
									SW.Write(Format(DT_Multa, "ddMMyyyy"))

									' The entity multa percentage is preferred when positive;
									' otherwise the convênio's is used, with DoubleValue
									' defaulting to 0.
									Dim PR_MULTA = 0.00
									If (DoubleValue(Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0) > 0) Then
										PR_MULTA = DoubleValue(Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0)
									Else
										PR_MULTA = DoubleValue(Rst_Convenio.Fields("PR_MULTA_BOLETO"), 0)
									End If

									' The amount is recomputed here: VL_PARCELA for baixa,
									' VL_SALDO otherwise.
									If (mostrarValorMulta) Then
										If (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1") Then
											value = CType(Rst_Boletos.Fields("VL_PARCELA").Value, Decimal)
										Else
											value = CType(Rst_Boletos.Fields("VL_SALDO").Value, Decimal)
										End If

										' For example, 250.00 at 2% gives 5; under a comma-decimal
										' culture that formats as "0000000000005,00" and becomes
										' "000000000000500".
										SW.Write(Replace(Format(((value) * PR_MULTA) / 100, "0000000000000.00"), ",", ""))
									Else
										' Otherwise the percentage goes out in the same
										' 15-position form; 2 becomes "000000000000200".
										SW.Write(Replace(Format(PR_MULTA, "0000000000000.00"), ",", ""))
									End If

									SW.Write(Space(10))
									SW.Write(Space(40))
									SW.Write(Space(40))
									SW.Write(Space(20))
									' The no-receive date is the due date plus NR_DIAS_NAO_RECEBER
									' days; a null gives zeros.
									If (Not IsDBNull(Rst_Boletos.Fields("NR_DIAS_NAO_RECEBER").Value)) Then
										Dim DT_NAO_RECEBER As Date = Rst_Boletos.Fields("DT_VENCIMENTO").Value
										SW.Write(DT_NAO_RECEBER.AddDays(Rst_Boletos.Fields("NR_DIAS_NAO_RECEBER").Value).ToString("ddMMyyyy"))
									Else
										SW.Write("".PadLeft(8, "0"c))
									End If

									SW.Write("".PadLeft(3, "0"c))
									SW.Write("".PadLeft(5, "0"c))

									SW.Write(Space(1))
									SW.Write("".PadLeft(12, "0"c))
									SW.Write(Space(1))
									SW.Write(Space(1))
									SW.Write("0")
									SW.Write(Space(9))
									' Segment R takes one sequence number, which the next segment
									' uses.
									TL_Registros = TL_Registros + 1
									SW.Write(vbNewLine)
									QT_Linha_Total = QT_Linha_Total + 1
								End If

								' When partial payment is allowed, a Y segment follows, using the
								' next sequence number.
								If (autorizaPagamentoParcial = True) Then
									SW.Write("041")
									SW.Write("0001")
									SW.Write("3")
									SW.Write(String.Format("{0}", TL_Registros.ToString.PadLeft(5, "0"c)))
									SW.Write("Y")
									SW.Write(" ")
									SW.Write(Rst_Convenio.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c))
									SW.Write("53")
									SW.Write("00")
									SW.Write("00")
									SW.Write("0")
									SW.Write("0")
									SW.Write("0")
									SW.Write("0")
									' The line is closed with padding spaces and a line break.
									SW.Write(Space(185))
									TL_Registros = TL_Registros + 1
									SW.Write(vbNewLine)
									QT_Linha_Total = QT_Linha_Total + 1
								End If

								' Advancing at the end keeps every segment of one boleto in the
								' same pass.
								Rst_Boletos.MoveNext()

							Loop

							' The boleto recordset is closed only when it had rows.
							Rst_Boletos.Close()
							Rst_Boletos = Nothing

						End If

						' The lot-trailer counts are taken before the lot trailer is written.
						QT_Linha_Total = QT_Linha_Total + 1

						' One more is added, so the lot trailer counts itself. With only the lot
						' header and two boletos of P and Q, this gives "000006".
						TL_Registros = TL_Registros + 1

						SW.Write("041") '+----------- Código do Banco na Compensação
						SW.Write("0001") '+------------ Lote de Serviço
						SW.Write("5") '+------ Tipo de Registro
						SW.Write(Space(9)) '+----- Uso Exclusivo FEBRABAN/CNAB
						' The records-in-lot value is the final TL_Registros padded to 6.
						SW.Write(TL_Registros.ToString.PadLeft(6, "0"c)) '+ Quantidade de Registros do Lote
						' The title count is SEQ_Arquivo, one per boleto.
						SW.Write(SEQ_Arquivo.ToString.PadLeft(6, "0"c)) '+ Quantidade de Títulos do Lote
						' The total is in cents; for example, 17075 becomes "00000000000017075".
						SW.Write(Tot_Valor_Titulos.ToString.PadLeft(17, "0"c)) '+ Valor Total dos Títulos
						SW.Write(String.Empty.PadRight(6, "0"c)) '+--------------- Quantidade Total Moeda Variável
						SW.Write("".PadLeft(17, "0"c)) '+-------------- Somatório Valores da Moeda Variável
						SW.Write(String.Empty.PadRight(6, "0"c)) '+--------- Número Aviso Débito
						SW.Write(String.Empty.PadLeft(17, "0"c)) '+-------------- Valor Total Avisos Débito
						SW.Write(String.Empty.PadRight(6, "0"c)) '+--------------- Número Aviso Crédito
						SW.Write(String.Empty.PadLeft(17, "0"c)) '+-------------- Valor Total Avisos Crédito
						SW.Write(Space(8)) '+--------- Uso Exclusivo FEBRABAN/CNAB
						SW.Write(Space(117) & vbNewLine) '+- Uso Exclusivo FEBRABAN/CNAB
						' The file trailer follows the lot trailer.
						QT_Linha_Total = QT_Linha_Total + 1

						'Grava Trailler Do Arquivo
						SW.Write("041")
						' The file trailer uses lot "9999" and type "9", and declares a single lot
						' ("000001").
						SW.Write("9999")
						SW.Write("9")
						SW.Write(Space(9))
						SW.Write("000001")
						' QT_Linha_Total is written as the file's record count.
						SW.Write(QT_Linha_Total.ToString.PadLeft(6, "0"c))
						SW.Write(String.Empty.PadRight(6, "0"c))
						' Trailing spaces fill the rest of the line.
						SW.Write(Space(205) & vbNewLine)
						'Fim Grava Trailler Do Arquivo


						SW.Close()

					End If

					' After generation the convênio recordset is released and the status bar
					' reset.
					Rst_Convenio.Close()
					Rst_Convenio = Nothing
					frm_Principal.st_Status.Text = "Pronto."
					Application.DoEvents()

					' Raises the stored remittance counter by one, so the next file's sequence is
					' one higher.
					CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS Set NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = {0}", Cd_Convenio))

					' Called only after the file is closed and the counter updated.
					Atualiza_Titulos_Gerados()

					MsgBox("Arquivo Gerado com Sucesso!", vbInformation, My.Application.Info.Title)

					frm_Principal.st_Status.Text = "Pronto."

				Catch Ex As Exception
					' On any exception the file is closed before the error is reported. The
					' counter update and Atualiza_Titulos_Gerados are skipped if the exception
					' happens before them.
					If Not SW Is Nothing Then
						SW.Close()
					End If
					' The report includes the exception message and the current method's name.
					Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza Do Evento:   " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
				End Try

			End If
		End If

	End Sub

End Class
