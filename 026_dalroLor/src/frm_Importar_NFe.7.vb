' Imports one staged electronic invoice (NF-e), identified by its access key, into the "other
' notes" tables. It reads the header rows in TMP_NFE_IMPORTAR for the current user. For each
' header it writes the note, stores the XML in the document library, then copies the items, import
' declarations, additions, export links and installments, and runs stock, tax and total
' procedures. Every child row depends on the identity read right after the header insert. The
' method also reads and updates shared form state: _importarParcelasParaTodas, _importacaoSucesso,
' Nota and _listaCodigosOrdensCompra. It ends by generating financials, updating purchase order
' status and validating accounting.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports ADODB
Imports Newtonsoft.Json
Imports jalneMex.Contabilizacao
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Importar_NFe
	Inherits Form

#Region "Rotinas de Gravação Outras Notas"
	''' <summary>
	''' Imports the staged note whose key is Nr_Chave. contador is the note's position in the batch,
	''' and only the note at position 0 is offered the "apply to every note" installment question. A
	''' blank or whitespace key returns before any check or write.
	''' </summary>
	Private Sub Importar_Nota_Outras(Nr_Chave As String, contador As Integer)
		If Trim(Nr_Chave) = "" Then Return
		' When purchase orders are linked, the note's products must pass ValidarProdutosVinculados
		' first. A False result returns before any database write.
		If _listaCodigosOrdensCompra IsNot Nothing AndAlso _listaCodigosOrdensCompra.Count > 0 Then
			If Not ValidarProdutosVinculados(Nr_Chave, "Outras Notas") Then
				Return
			End If
		End If
		' Every recordset shares the form connection and uses a client-side cursor, so RecordCount
		' is known right after opening. The Finally block closes any that are still open.
		Dim rs_notas As New Recordset
		Dim rs_nota_itens As New Recordset
		Dim rs_deducoes As New Recordset
		Dim rs_x As New Recordset
		Dim rs_nota_itens_mva As New Recordset
		Try
			Dim codImportado As Long = 0

			frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
			Application.DoEvents()

			' Each non-numeric field registers an error on the shared ErrorProvider. These four
			' values are later concatenated directly into the INSERT statements as numbers, so the
			' check at 50 stops the import before anything is written.
			If Not IsNumeric(txt_TipoDoc.Text) Then
				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If
			If Not IsNumeric(txt_SerieNF.Text) Then
				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If
			If Not IsNumeric(txt_Carteira.Text) Then
				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If
			If Not IsNumeric(txt_FrPagto.Text) Then
				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If
			If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
				MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
				Exit Sub
			End If

			Dim cde_cme As String = "" : Dim ds_cme As String = ""

			Dim DsGrade As New DataSet

			Dim cd_Status_Filial As Integer = 0

			' When the CME field is not numeric, the query compares against NULL, finds no row and
			' returns the default False. This flag chooses between keeping the XML tax values and
			' recalculating them with stored procedures (see 477, 507, 529 and 620).
			Dim importarImpostosXML As Boolean = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_IMPORTAR_IMPOSTOS_XML_NFE FROM TBL_CME WHERE CD_CME = " & If(IsNumeric(txt_CME.Text), txt_CME.Text, "NULL"), False, False)

			frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial."
			Application.DoEvents()
			' Filled per note inside the loop. It is used as the fallback vendor code on each item
			' when txtVendedor is not numeric.
			Dim cod_entidade_filial As String = ""
			frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Grade Tributária."
			Application.DoEvents()
			' The returned text is tested directly as a Boolean at 299 through implicit
			' conversion. It is looked up once because the document type is the same for every
			' note and item.
			Dim sp_grade As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_UTILIZA_GRADE_TRIBUTARIA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text, "", "")

			rs_notas.ActiveConnection = ConexaoBd.CnBanco : rs_notas.CursorLocation = CursorLocationEnum.adUseClient
			rs_nota_itens.ActiveConnection = ConexaoBd.CnBanco : rs_nota_itens.CursorLocation = CursorLocationEnum.adUseClient
			rs_deducoes.ActiveConnection = ConexaoBd.CnBanco : rs_deducoes.CursorLocation = CursorLocationEnum.adUseClient
			rs_x.ActiveConnection = ConexaoBd.CnBanco : rs_x.CursorLocation = CursorLocationEnum.adUseClient
			rs_nota_itens_mva.ActiveConnection = ConexaoBd.CnBanco : rs_nota_itens_mva.CursorLocation = CursorLocationEnum.adUseClient

			' When this value is 1, the counterpart code is read from CD_FORNECEDOR of the staged
			' row; any other value, including the default 0, reads CD_CLIENTE.
			Dim codigoFormaEmissao = Funcoes.retornarValorConsulta(Of Integer)("SELECT NR_FORMA_EMISSAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc.Text, 0, False)

			Dim sp As String
			With rs_notas
				' Filtering by key and current user keeps other users' staged rows out of the
				' import. Ordering by CD_ID fixes the sequence that indiceNota counts.
				sp = "SELECT * " & "FROM DBO.TMP_NFE_IMPORTAR WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
				Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_notas, sp)
				sp = String.Empty
				If rs_notas.RecordCount > 0 Then
					Cursor.Current = Cursors.WaitCursor
					Dim Cd_nota_item As Long = 0
					Dim Cd_parcela As Long = 0
					Dim cd_produto As String = ""
					Dim desc_prod As String = ""
					Dim cd_Cliente_Fornecedor As String = ""
					Dim DS_CCF As String = ""
					Dim cod_pasta As String = ""
					Dim Produto_Nao_Encontrado As Boolean = False
					Dim notaJaImportada As String = ""

					' Selects the in-memory parsed notes with the same key. The XML of the first
					' match is what gets stored in the document library at 234.
					Dim xNFe = Nota.Where(Function(s) s.nChave = Nr_Chave)
					Dim indiceNota As Integer = 0

					Do While Not .EOF
						' indiceNota advances once per staged header at 613, so each header row
						' gets its own launch date and time.
						Dim dataHoraLancamento = ObterDataHoraLancamento(indiceNota)
						frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Fornecedor"
						Application.DoEvents()
						If (codigoFormaEmissao = 1) Then
							cd_Cliente_Fornecedor = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORNECEDOR", "TMP_NFE_IMPORTAR", "CD_ID = " & rs_notas.Fields("CD_ID").Value, "", "")
						Else
							cd_Cliente_Fornecedor = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CLIENTE", "TMP_NFE_IMPORTAR", "CD_ID = " & rs_notas.Fields("CD_ID").Value, "", "")
						End If
						frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Entidade Filial"
						Application.DoEvents()

						' The branch is resolved from the staged CD_CLIENTE and the document type.
						' Its company comes from the view; when no row matches, the default is 0.
						cd_Status_Filial = ValidarFilial(.Fields("CD_CLIENTE").Value, txt_TipoDoc.Text)
						Dim cd_empresa = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_EMPRESA FROM SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL =  {cd_Status_Filial}", 0, False)

						' A closed accounting period leaves the method entirely, so later headers
						' for the same key are not processed either. Because this happens before
						' the header insert, nothing is written for the current row.
						If (PeriodoContabilFechadoNota(cd_empresa, cd_Status_Filial, rs_notas.Fields("DT_EMISSAO").Value, ObterDataEntradaEfetiva(rs_notas.Fields("DT_ENTRADA").Value), rs_notas.Fields("NR_DOCUMENTO").Value)) Then
							Exit Sub
						End If

						cod_entidade_filial = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & cd_Status_Filial & " AND CD_EMPRESA = " & cd_empresa, "", "")

						' DS_CCF reads the same entity column as cod_entidade_filial. It is
						' compared with the counterpart at 266 to detect a note whose counterpart
						' is the branch's own entity.
						DS_CCF = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & cd_Status_Filial & " AND CD_EMPRESA = " & cd_empresa, "", "")

						codImportado = 0

						' Duplicate guard by key. When no row exists, the default Nothing compares
						' equal to "" in Visual Basic string comparison, so the import continues.
						' Any existing note shows its code and stops the method.
						notaJaImportada = Funcoes.retornarValorConsulta(Of String)("SELECT CD_NOTA FROM TBL_NOTAS_EMITIDAS WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "'", Nothing, False)

						If notaJaImportada <> "" Then
							MsgBox($"A NFe {rs_notas.Fields("NR_DOCUMENTO").Value} já foi importada no sistema, NFe Código: {notaJaImportada}", vbInformation, My.Application.Info.Title)
							Exit Sub
						End If

						frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho NF-e : " & rs_notas.Fields("NR_DOCUMENTO").Value
						Application.DoEvents()
						' Val("") is 0, so a counterpart that is missing or non-numeric stops the
						' method before the header insert.
						If Val(cd_Cliente_Fornecedor) = 0 Then
							MsgBox("Fornecedor não cadastrado.", vbInformation, My.Application.Info.Title)
							Exit Sub
						End If

						' The first character of the combo chooses the DT_SAIDA expression: "0"
						' keeps the staged DT_ENTRADA, "1" uses the server date, and "2" uses the
						' typed date. For "2" the typed date is also written back to the staged
						' row.
						Dim data_entrada = cmbDataEntrada.Text.Substring(0, 1)
						Dim ds_data_entrada As String

						'data de entrada
						If data_entrada = "0" Then
							ds_data_entrada = "DT_ENTRADA"
						ElseIf data_entrada = "1" Then
							ds_data_entrada = "CAST(GETDATE() AS DATE)"
						ElseIf data_entrada = "2" Then
							ds_data_entrada = "CAST('" & Replace(txt_Data_Entrada.Text, "'", "''") & "' AS DATE)"
							MaterialRepositorio.ExecutarComando($"UPDATE TMP_NFE_IMPORTAR SET DT_ENTRADA={ds_data_entrada} WHERE CD_ID={rs_notas.Fields("CD_ID").Value}")
						End If

						' The header is built as INSERT ... SELECT from the single staged row.
						' Form values are spliced in as literals and everything else comes from
						' staged columns. DS_OBS prefixes the number and key to the staged remark.
						' The one staged VL_BASE_IBS_CBS value fills the CBS, municipal IBS and
						' state IBS base columns.
						ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (CD_FILIAL, " &
							"            CD_EMPRESA, " &
							"            CD_STATUS, " &
							"            DT_HORA_LCTO, " &
							"            CD_ENTIDADE, " &
							"            CD_VEICULO, " &
							"            CD_TRANSPORTADOR, " &
							"            CD_CARTEIRA, " &
							"            CD_FORMA_PAGAMENTO, " &
							"            CD_TIPODOCUMENTO, " &
							"            CD_SERIE_NF, " &
							"            CD_FRETE, " &
							"            CD_ORIGEM_DADOS, " &
							"            CD_SINTEGRA, " &
							"            CD_USUARIO, " &
							"            CD_USUARIOAT, " &
							"            CD_MENSAGEM, " &
							"            DT_EMISSAO, " &
							"            DT_LANCAMENTO, " &
							"            NR_DOCUMENTO, " &
							"            NR_CHAVE_NFE, " &
							"            DT_SAIDA, " &
							"            DT_CADASTRO, " &
							"            DT_ATUALIZACAO, " &
							"            DS_ESPECIE, " &
							"            DS_OBS, " &
							"            CD_TABELA_CONTABIL, " &
							"            HR_SAIDA , " &
							"            DS_STATUS_RETORNO_NFE, " &
							"            CD_STATUS_NFE_RETORNO, " &
							"            NR_PROTOCOLO_NFE, " &
							"            NR_ORDEM_COMPRA, " &
							"            VL_CBS, " &
							"            VL_BASE_CBS    , " &
							"            VL_BASE_IBS_MUNICIPAL, " &
							"            VL_IBS_MUNICIPAL, " &
							"            VL_BASE_IBS_ESTADUAL, " &
							"            VL_IBS_ESTADUAL, " &
							"            VL_BASE_IMPOSTO_SELETIVO, " &
							"            VL_IMPOSTO_SELETIVO, " &
							"            CD_VENDEDOR)" &
							"SELECT " &
							"                            " & cd_Status_Filial & ",         " & cd_empresa & ",  2,          CONVERT(datetime, '" & dataHoraLancamento.ToString("yyyy-MM-dd HH:mm:ss") & "', 102), " & cd_Cliente_Fornecedor & ", CD_VEICULO, CD_TRANSPORTADOR, " & txt_Carteira.Text & "," & txt_FrPagto.Text & ", " & txt_TipoDoc.Text & ", " & txt_SerieNF.Text & ", CD_FRETE, " & ValidaFormaEmissao(txt_TipoDoc.Text) & ", 55," & "         " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & IIf(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL") & ", DT_EMISSAO, DT_EMISSAO,    NR_DOCUMENTO, NR_CHAVE_NFE, " & ds_data_entrada & ", GETDATE(),   GETDATE(),      'NFE',     'IMPORTADO XML NFE, NOTA FISCAL NR. ' + CONVERT(VARCHAR, NR_DOCUMENTO) + ' CHAVE NFE NR. ' + CONVERT(VARCHAR, NR_CHAVE_NFE) + ' ' + DS_OBS, " & IIf(IsNumeric(txtTabelaContabil.Text), txtTabelaContabil.Text, "NULL") & ", GETDATE(),        DS_STATUS_RETORNO_NFE,     CD_STATUS_NFE_RETORNO,     NR_PROTOCOLO_NFE, CD_ORDEM_COMPRA, VL_CBS, VL_BASE_IBS_CBS      , VL_BASE_IBS_CBS      , VL_IBS_MUNICIPAL, VL_BASE_IBS_CBS     , VL_IBS_ESTADUAL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, " & If(IsNumeric(txtVendedor.Text), txtVendedor.Text, "NULL") & " FROM DBO.TMP_NFE_IMPORTAR WHERE CD_ID = " & rs_notas.Fields("CD_ID").Value)
						' The identity is read right after the insert and becomes the parent key
						' of every child row below. A value of 0 skips the whole child block
						' guarded at 212.
						codImportado = Funcoes.Busca_Identity("TBL_NOTAS_EMITIDAS")

						' The fingerprint is written for the new header now and again at 541,
						' after the updates at 519–538 have changed the row.
						GravarMD5($"CD_NOTA = {codImportado}", "TBL_NOTAS_EMITIDAS", "")

						If codImportado > 0 Then
							frm_Principal.st_Status.Text = "Aguarde... Buscando Pasta Documentos XML NFE OUTRAS."
							Application.DoEvents()
							' Finds or creates the library folder "XML NFE OUTRAS". Both branches
							' then read its code by name, so cod_pasta is set whether or not the
							' folder already existed.
							If Funcoes.Busca_Count("TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE OUTRAS'") <= 0 Then
								frm_Principal.st_Status.Text = "Aguarde... Criando Pasta Documentos XML NFE OUTRAS."
								Application.DoEvents()
								ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_BIBLIOTECA_DOCUMENTOS_PASTAS(DS_PASTA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES ('XML NFE OUTRAS', " & Variaveis.Codigo_Usuario & "," & Variaveis.Codigo_Usuario & ", GETDATE(), GETDATE())")
								cod_pasta = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE OUTRAS'", "", "")
							Else
								cod_pasta = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PASTA", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "DS_PASTA = 'XML NFE OUTRAS'", "", "")
							End If
						End If

						' Item numbering restarts at 1 for each header. It advances only after a
						' product is written (492), so the written items stay contiguous: 1, 2, 3…
						Cd_nota_item = 1
						If codImportado > 0 Then

							' This block has its own Try. If storing the XML fails, a message
							' names the key and the import continues with the items.
							If xNFe.Count > 0 Then
								Try
									frm_Principal.st_Status.Text = "Aguarde... Gravando NF-e na Biblioteca de Documentos."
									Application.DoEvents()
									Dim rs_Biblioteca_Documentos As Recordset = New ADODB.Recordset
									rs_Biblioteca_Documentos.ActiveConnection = ConexaoBd.CnBanco
									rs_Biblioteca_Documentos.CursorLocation = CursorLocationEnum.adUseClient

									' BUSCA ARQUIVOS
									sp = "SELECT * FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE (CD_ARQUIVO = 0)"
									' The filter CD_ARQUIVO = 0 opens a keyset used only to AddNew
									' a single row. The dynamic cursor with pessimistic locking
									' lets Update write that row straight back.
									rs_Biblioteca_Documentos.Open(sp, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
									sp = String.Empty
									rs_Biblioteca_Documentos.AddNew()
									rs_Biblioteca_Documentos.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
									rs_Biblioteca_Documentos.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
									rs_Biblioteca_Documentos.Fields("DS_ARQUIVO").Value = "NFe - Arquivo XML"
									rs_Biblioteca_Documentos.Fields("DS_FORM").Value = "frm_Outras_Notas"
									rs_Biblioteca_Documentos.Fields("CD_REFERENCIA").Value = codImportado
									If IsNumeric(cod_pasta) Then rs_Biblioteca_Documentos.Fields("CD_PASTA").Value = cod_pasta
									rs_Biblioteca_Documentos.Fields("DS_EXTENSAO_ARQUIVO").Value = ".xml"
									' The XML text is encoded as UTF-8 and copied through a
									' MemoryStream into a byte array of the same length before it
									' goes into the binary IM_ARQUIVO column.
									Dim wbbytes() As Byte = System.Text.Encoding.UTF8.GetBytes(xNFe.ElementAtOrDefault(0).xmlNFe.ToString)
									Dim wbstream As New MemoryStream(wbbytes)
									Dim xObjImage() As Byte = New Byte(wbstream.Length - 1) {}
									wbstream.Read(xObjImage, 0, xObjImage.Length)
									wbstream.Close()
									rs_Biblioteca_Documentos.Fields("IM_ARQUIVO").Value = xObjImage
									rs_Biblioteca_Documentos.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
									rs_Biblioteca_Documentos.Update()
									rs_Biblioteca_Documentos.Close()
									rs_Biblioteca_Documentos = Nothing
								Catch ex As Exception
									MsgBox("PROBLEMAS AO SALVAR XML NA BIBLIOTECA DE ARQUIVOS!" & vbCrLf & "Chave NF-e: " & Nr_Chave, vbCritical, My.Application.Info.Title)
								End Try
							End If

							' These totals collect the XML item tax values. They are written to
							' the header only in XML-tax mode, at 532–536.
							Dim _VBC_ICMS As Decimal = 0
							Dim _VLR_ICMS As Decimal = 0
							Dim _VLR_IPI As Decimal = 0
							Dim _VBC_IPI As Decimal = 0
							Dim _VLR_COFINS As Decimal = 0
							Dim _VLR_II As Decimal = 0

							With rs_nota_itens
								' Items use the same key and user filter. Their CD_ID order sets
								' the order in which Cd_nota_item numbers are assigned.
								sp = "SELECT * " & "FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
								Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_nota_itens, sp)
								sp = String.Empty
								Dim TEM_II As Boolean

								If rs_nota_itens.RecordCount > 0 Then
									Do While Not .EOF
										' The CME starts from the form value for every item. A
										' numeric CME from the tax grade (305) replaces it, and a
										' positive staged item CME (337) replaces both, so the
										' item CME takes precedence.
										cde_cme = If(IsNumeric(txt_CME.Text), txt_CME.Text, "")
										ds_cme = lbl_CME.Text
										' Product resolution has three cases. When the counterpart
										' is not the branch entity, a numeric linked material is
										' used, otherwise the supplier-code mapping. When it is
										' the branch entity and internal codes are off, the
										' mapping is tried first with the linked material as
										' fallback. With internal codes on, the staged code, then
										' the linked code, then -1. For example, supplier code
										' "A10" mapped to 1500 gives "1500".
										If cd_Cliente_Fornecedor <> DS_CCF Then
											If IsNumeric(rs_nota_itens.Fields("CD_MATERIAL_VINCULADO").Value) Then
												cd_produto = rs_nota_itens.Fields("CD_MATERIAL_VINCULADO").Value
											Else
												frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Produto no Sistema: " & .Fields("CD_MATERIAL").Value & " NFe: " & rs_notas.Fields("NR_DOCUMENTO").Value
												Application.DoEvents()
												cd_produto = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(rs_nota_itens.Fields("CD_MATERIAL").Value & "", "'", "''") & "' AND CD_FORNECEDOR = " & cd_Cliente_Fornecedor, "", "")
											End If
										ElseIf Not utilizarCodigoInternoImportacaoXML Then
											cd_produto = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(.Fields("CD_MATERIAL").Value & "", "'", "''") & "' AND CD_FORNECEDOR = " & cd_Cliente_Fornecedor, "", "")
											If cd_produto = "" AndAlso IsNumeric(rs_nota_itens.Fields("CD_MATERIAL_VINCULADO").Value) Then

												cd_produto = rs_nota_itens.Fields("CD_MATERIAL_VINCULADO").Value

											End If
										ElseIf IsNumeric(rs_nota_itens.Fields("CD_MATERIAL").Value) Then
											cd_produto = rs_nota_itens.Fields("CD_MATERIAL").Value
										ElseIf IsNumeric(rs_nota_itens.Fields("CD_MATERIAL_VINCULADO").Value) Then
											cd_produto = rs_nota_itens.Fields("CD_MATERIAL_VINCULADO").Value
										Else
											cd_produto = -1
										End If

										frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto " & .Fields("CD_MATERIAL").Value & " existe."
										Application.DoEvents()

										' When the product is not found (including "-1"), the item
										' is skipped without advancing Cd_nota_item, and the flag
										' stops the method after the item loop (498). The header
										' and items already written for this note stay in place.
										If Funcoes.Busca_Count("TBL_MATERIAIS", $"CD_MATERIAL = '{cd_produto}'") <= 0 Then
											MsgBox("Produto [" & .Fields("CD_MATERIAL").Value & "] não foi Localizado no Sistema!", vbExclamation, My.Application.Info.Title)
											cd_produto = ""
											desc_prod = ""
											Produto_Nao_Encontrado = True
										Else
											Dim materialfornecedor As MaterialFornecedor
											If sp_grade Then
												DsGrade = Funcoes.Get_Grade_Tributaria(Me, "", cd_Cliente_Fornecedor, cd_produto, Ds_UF_Entidade, True, txt_TipoDoc.Text, 0)
											End If

											If DsGrade.Tables.Count > 0 Then
												If DsGrade.Tables(0).Rows.Count > 0 Then
													If IsNumeric(DsGrade.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString) Then
														cde_cme = DsGrade.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString
														ds_cme = DsGrade.Tables(0).Rows(0)("DS_CME_ENTRADA").ToString

													End If

												End If
											End If

											' The conversion factor is looked up only for document
											' types whose CD_OPERACAO is 0, through the
											' supplier–material link and its unit. A factor that
											' is missing, non-numeric or not positive becomes "0".
											Dim cdUnidadeConversao = "0"

											frm_Principal.st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
											Application.DoEvents()

											If (_repositorioBase.BuscarPorQuery(Of Integer)($"SELECT CD_OPERACAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {txt_TipoDoc.Text}") = 0) Then
												materialfornecedor = _contexto.BuscarTodosRegistros(Of MaterialFornecedor)(Function(x) x.CodigoMaterial = cd_produto AndAlso x.CodigoFornecedor = cd_Cliente_Fornecedor).FirstOrDefault
												If materialfornecedor IsNot Nothing AndAlso (IsNumeric(materialfornecedor.CodigoUnidadeConversao)) Then
													Dim unidade = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialUnidade)(Function(x) x.Codigo = materialfornecedor.CodigoUnidadeConversao).FirstOrDefault
													cdUnidadeConversao = If((Not unidade Is Nothing AndAlso IsNumeric(unidade.FatorConversao)), unidade.FatorConversao, "0")

													If (CDbl(cdUnidadeConversao)) <= 0 Then
														cdUnidadeConversao = "0"
													End If
												End If
											End If

											If Not IsNumeric(cdUnidadeConversao) Then
												cdUnidadeConversao = "0"
											End If

											' cdUnidadeConversao is a String, so the Double
											' converts back to text using the current culture.
											' That is why commas are replaced with dots when it is
											' inserted. For example, factor 12 with quantity 2 and
											' unit price 60 gives converted quantity 24 and
											' converted price 5.
											cdUnidadeConversao = CDbl(cdUnidadeConversao)

											If (IsNumeric(rs_nota_itens.Fields("CD_CME").Value)) AndAlso (rs_nota_itens.Fields("CD_CME").Value > 0) Then
												cde_cme = rs_nota_itens.Fields("CD_CME").Value
												If (String.IsNullOrEmpty(rs_nota_itens.Fields("DS_CME").Value)) Then
													ds_cme = (New Mivorio.Empresarial.Servico.Cme(GetConnectionString)).BuscarDescricaoCME(cde_cme)
												Else
													ds_cme = rs_nota_itens.Fields("DS_CME").Value
												End If
											End If

											' TEM_II is True only when the chosen CME has X_II
											' set. Otherwise the II base and II value columns are
											' written as 0 instead of the staged values.
											TEM_II = False
											If Not IsDBNull(cde_cme) AndAlso IsNumeric(cde_cme) Then
												TEM_II = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_II", "TBL_CME", "CD_CME = " & cde_cme, "", "")
											End If

											frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Produto."
											Application.DoEvents()
											' The product is reactivated before use, and its
											' fingerprint is refreshed because the row changed.
											ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET X_ATIVO = 1 WHERE CD_MATERIAL = " & cd_produto)
											GravarMD5($"CD_MATERIAL = {cd_produto}", "TBL_MATERIAIS", "")

											frm_Principal.st_Status.Text = "Aguarde... Buscando Descrição do Produto."
											Application.DoEvents()

											desc_prod = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & cd_produto, "", "")

											Dim _codigoCst As Object = Nothing
											Dim _codigoClassificacao As Object = Nothing

											' The IBS/CBS CST and classification come from the
											' chosen CME. When no classification is found, both
											' stay Nothing and String.Format writes them as empty
											' quoted strings.
											Dim classificacao As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(cde_cme)

											If (Not classificacao Is Nothing) Then
												_codigoCst = classificacao.CodigoCstIbsCbs
												_codigoClassificacao = classificacao.CodigoClassificacaoTributaria
											End If
											' The item is inserted with INSERT ... SELECT from its
											' staged row. The description has its quotes removed
											' and the margin comes from
											' NR_MARGEM_SITUACAO_TRIBUTARIA. AL_IMPOSTO_SELETIVO
											' is fixed at 0. When the factor is 0, the converted
											' quantity becomes 0 and the converted unit price is
											' 0, which avoids dividing by zero.
											frm_Principal.st_Status.Text = "Aguarde... Gravando Produto: " & cd_produto
											Application.DoEvents()
											'Grava Produtos
											ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, " &
												"CD_ITEM, " &
												"CD_MATERIAL, " &
												"CD_LOTE, " &
												"CD_ALMOXARIFADO, " &
												"CD_CME, " &
												"DS_CME, " &
												"CD_VENDEDOR, " &
												"CD_USUARIO, " &
												"CD_USUARIOAT, " &
												"DS_MATERIAL, " &
												"DS_UNIDADE, " &
												"DS_CFOP, " &
												"DS_SITTRIBUTARIA, " &
												"NR_QUANTIDADE, " &
												"VL_UNITARIO, " &
												"VL_TOTAL, " &
												"AL_ICMS, " &
												"AL_ICMS_SUBST, " &
												"AL_MARGEM_SUBST, " &
												"AL_IPI, " &
												"AL_PIS, " &
												"VL_PIS, " &
												"VL_BASE_PIS, " &
												"AL_COFINS, " &
												"VL_COFINS, " &
												"VL_BASE_COFINS, " &
												"PR_REDUCAO, " &
												"PR_REDUCAO_ST, " &
												"PR_DESCONTO, " &
												"VL_DESCONTO_ITEM, " &
												"VL_ICMS, " &
												"VL_ICMS_SUBST, " &
												"DS_INFO_ADICIONAL_NFE, " &
												"DT_CADASTRO, " &
												"DT_ATUALIZACAO, " &
												"VL_ADUANEIRO_IMPORTADO_NFE, " &
												"VL_BASE_II_IMPORTADO_NFE                , " &
												"VL_II_IMPORTADO_NFE                               , " &
												"VL_IOF_IMPORTADO_NFE, " &
												"VL_IPI, " &
												"CD_UNIDADE_CONVERSAO                 , " &
												"NR_QUANTIDADE_CONVERTIDA             , " &
												"VL_UNITARIO_CONVERTIDO               , " &
												"AL_CBS, " &
												"AL_IBS_ESTADUAL, " &
												"AL_IBS_MUNICIPAL, " &
												"AL_IMPOSTO_SELETIVO, " &
												"AL_REDUCAO_IBS_ESTADUAL, " &
												"AL_REDUCAO_IBS_MUNICIPAL, " &
												"AL_REDUCAO_CBS, " &
												"VL_BASE_CBS    , " &
												"VL_BASE_IBS_ESTADUAL   , " &
												"VL_BASE_IBS_MUNICIPAL, " &
												"VL_BASE_IMPOSTO_SELETIVO, " &
												"VL_CBS, " &
												"VL_IBS_ESTADUAL, " &
												"VL_IBS_MUNICIPAL, " &
												"VL_IMPOSTO_SELETIVO, " &
												"AL_EFETIVA_CBS, " &
												"AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
												"SELECT                                " & codImportado & ", " & Cd_nota_item & ", " & cd_produto & ", " & IIf(IsNumeric(txt_Lote.Text), txt_Lote.Text, "NULL") & ", " & IIf(IsNumeric(txt_Almoxarifado.Text), txt_Almoxarifado.Text, "NULL") & ", " & cde_cme & ", '" & Replace(ds_cme, "'", "''") & "', " & If(IsNumeric(txtVendedor.Text), txtVendedor.Text, cod_entidade_filial) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", '" & Replace(desc_prod, "'", "") & "', DS_UNIDADE, DS_CFOP, DS_SITTRIBUTARIA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, AL_PIS, VL_PIS, VL_BASE_PIS, AL_COFINS, VL_COFINS, VL_BASE_COFINS, PR_REDUCAO, PR_REDUCAO_ST, PR_DESCONTO, VL_DESCONTO,      VL_ICMS, VL_ICMS_SUBST, DS_OBS_PRODUTO,        GETDATE(),   GETDATE(),      VL_ADUANEIRO,              " & IIf(TEM_II, "VL_BASE_II", 0) & ",               " & IIf(TEM_II, "VL_II", 0) & ",               VL_IOF, VL_IPI, " & If(materialfornecedor IsNot Nothing AndAlso IsNumeric(materialfornecedor.CodigoUnidadeConversao), materialfornecedor.CodigoUnidadeConversao, "NULL") & ", (NR_QUANTIDADE * " & Replace(cdUnidadeConversao, ",", ".") & "), " & If(cdUnidadeConversao > 0, "(VL_UNITARIO / " & Replace(cdUnidadeConversao, ",", ".") & ")", "0") & String.Format(", AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, 0                  , AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_IBS_CBS, VL_BASE_IBS_CBS     , VL_BASE_IBS_CBS      , VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, '{0}', '{1}' FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE CD_ID = ", _codigoCst, _codigoClassificacao) & .Fields("CD_ID").Value)
											GravarMD5($"CD_NOTA = {codImportado} AND CD_ITEM = {Cd_nota_item}", "TBL_NOTAS_EMITIDAS_ITENS", "")
											' The highest CD_ID among this note's items is taken
											' as the item just inserted, and it is passed to the
											' stock procedure.
											Dim cmeId As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT MAX(CD_ID) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {codImportado}", 0, False)

											' The operation code of the note's document type
											' chooses the movement argument: 1 sends "2" and
											' anything else sends "43". The emission date goes in
											' yyMMdd form.
											Dim codigoOperacao = _outrasNotasRepositorio.BuscarTipoDocumento(_outrasNotasRepositorio.ObterNotas(codImportado).CodigoTipoDocumento).CodigoOperacao
											RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"EXEC PROCEDURE_CALCULA_ESTOQUE {cd_empresa}, {If(codigoOperacao = 1, "2", "43")},{codImportado}, {cmeId},'{Format(rs_notas.Fields("DT_EMISSAO").Value, "yyMMdd")}', {cd_Status_Filial}, {cd_produto}")

											frm_Principal.st_Status.Text = "Aguarde... Gravando Declaração Importação."
											Application.DoEvents()
											' Import declaration rows are copied from staging by
											' item number and user. Cd_nota_item must therefore
											' line up with the staged CD_ITEM_NF numbering.
											ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO(CD_NOTA, " &
												"	 CD_ITEM_NF, " &
												"	 CD_ITEM, " &
												"	 CD_USUARIO, " &
												"	 CD_USUARIOAT, " &
												"	 DT_CADASTRO, " &
												"	 DT_ATUALIZACAO, " &
												"	 NR_DOCUMENTO_DI, " &
												"	 DT_REGISTRO_DI, " &
												"	 DS_LOCAL_DESEMBARACO, " &
												"	 DS_UF_DESEMBARACO, " &
												"	 DT_DESEMBARACO, " &
												"	 CD_EXPORTADOR, " &
												"	 NR_VIA_TRANSPORTE_INTERNACIONAL, " &
												"	 NR_FORMA_IMPORTACAO)" &
												"SELECT                                                     " & codImportado & ", CD_ITEM_NF, CD_ITEM, " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(),   GETDATE(),      NR_DOCUMENTO_DI, DT_REGISTRO_DI, DS_LOCAL_DESEMBARACO, DS_UF_DESEMBARACO, DT_DESEMBARACO, CD_EXPORTADOR, NR_TIPO_TRANSPORTE_INTERNACIONAL, NR_TIPO_INTERMEDIO FROM DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO WHERE CD_ITEM_NF = " & Cd_nota_item & " AND CD_USUARIO = " & Codigo_Usuario)

											frm_Principal.st_Status.Text = "Aguarde... Gravando Adições Importação."
											Application.DoEvents()
											' Additions are copied with the same item number and
											' user match as the declarations above.
											ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_NOTA, " &
												"	 CD_ITEM_NF, " &
												"	 CD_ITEM, " &
												"	 CD_USUARIO, " &
												"	 CD_USUARIOAT, " &
												"	 DT_CADASTRO, " &
												"	 DT_ATUALIZACAO, " &
												"	 NR_ADICAO, " &
												"	 NR_ADICAO_SEQUENCIAL, " &
												"	 CD_FABRICANTE)" &
												"SELECT                                                              " & codImportado & ", CD_ITEM_NF, CD_ITEM, " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(),   GETDATE(),      NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE FROM DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE CD_ITEM_NF = " & Cd_nota_item & " AND CD_USUARIO = " & Codigo_Usuario)

											frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
											Application.DoEvents()

											' In recalculation mode, the per-item tax procedure
											' runs with the note, item, CME and product.
											If Not importarImpostosXML Then
												ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & codImportado & "," & Cd_nota_item & "," & cde_cme & "," & "" & cd_produto & "")
											End If

											' Only positive staged values are added to the header
											' totals. Zero or negative values leave the totals
											' unchanged.
											If rs_nota_itens.Fields("VL_BASE_ICMS").Value > 0 Then _VBC_ICMS += CDec(rs_nota_itens.Fields("VL_BASE_ICMS").Value)
											If rs_nota_itens.Fields("VL_ICMS").Value > 0 Then _VLR_ICMS += CDec(rs_nota_itens.Fields("VL_ICMS").Value)
											If rs_nota_itens.Fields("VL_IPI").Value > 0 Then _VLR_IPI += CDec(rs_nota_itens.Fields("VL_IPI").Value)
											If rs_nota_itens.Fields("VL_BASE_IPI").Value > 0 Then _VBC_IPI += CDec(rs_nota_itens.Fields("VL_BASE_IPI").Value)
											If rs_nota_itens.Fields("VL_COFINS").Value > 0 Then _VLR_COFINS += CDec(rs_nota_itens.Fields("VL_COFINS").Value)
											If rs_nota_itens.Fields("VL_II").Value > 0 Then _VLR_II += CDec(rs_nota_itens.Fields("VL_II").Value)

											' A staged export key adds one export link for this
											' item, always with CodigoItem 1 and the staged export
											' quantity.
											If Not IsDBNull(rs_nota_itens.Fields("NR_CHAVE_EXPORTACAO_ITEM").Value) Then
												_contexto.Inserir(New OutrasNotasItemExportacao() With {.CodigoItemNf = Cd_nota_item, .CodigoItem = 1, .CodigoNota = codImportado, .CodigoUsuario = Variaveis.Codigo_Usuario, .CodigoUsuarioAt = Variaveis.Codigo_Usuario, .DataAtualizacao = Date.Now, .DataCadastro = Date.Now, .NumeroChNfe = rs_nota_itens.Fields("NR_CHAVE_EXPORTACAO_ITEM").Value, .NumeroQuantidadeExportacao = Convert.ToDecimal(rs_nota_itens.Fields("NR_QUANTIDADE_EXPORTACAO").Value)})
											End If

											Cd_nota_item = Cd_nota_item + 1
											cd_produto = ""
										End If

										.MoveNext()
									Loop
									' Any product that was not found ends the method here. Totals,
									' installments, financials, accounting and the success counter
									' are all skipped.
									If Produto_Nao_Encontrado Then Exit Sub
								End If

								.Close()
							End With

							frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
							Application.DoEvents()

							' In recalculation mode, the header totals are rebuilt from the items
							' just written.
							If Not importarImpostosXML Then
								ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & codImportado)
							End If

							'Outros Valores da Nota XML
							If CDbl(rs_notas.Fields("VL_FRETENF").Value) > 0 OrElse
							   CDbl(rs_notas.Fields("VL_SEGURO").Value) > 0 OrElse
							   CDbl(rs_notas.Fields("VL_OUTRAS").Value) > 0 Then

								frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores NF-e : " & rs_notas.Fields("NR_DOCUMENTO").Value
								Application.DoEvents()

								ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = " & Replace(CDbl(rs_notas.Fields("VL_FRETENF").Value), ",", ".") & ", VL_SEGURO = " & Replace(CDbl(rs_notas.Fields("VL_SEGURO").Value), ",", ".") & ", VL_OUTRAS = " & Replace(CDbl(rs_notas.Fields("VL_OUTRAS").Value), ",", ".") & " WHERE CD_NOTA = " & codImportado)
							End If

							'Desconto Notas
							If CDbl(rs_notas.Fields("VL_DESCONTO").Value) > 0 Then
								frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Descontos"
								Application.DoEvents()
								ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = " & Replace(CDbl(rs_notas.Fields("VL_DESCONTO").Value), ",", ".") & " WHERE CD_NOTA = " & codImportado)
							End If

							' In XML-tax mode, the positive item sums overwrite the header tax
							' fields. The total is recalculated by the service using the CME of
							' the last processed item.
							If (importarImpostosXML) Then
								frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores de acordo com o XML"
								Application.DoEvents()
								If _VBC_ICMS > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_BASE_ICMS = " & Replace(Convert.ToDouble(_VBC_ICMS), ",", ".") & " WHERE CD_NOTA = " & codImportado)
								If _VLR_IPI > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_IPI = " & Replace(Convert.ToDouble(_VLR_IPI), ",", ".") & " WHERE CD_NOTA = " & codImportado)
								If _VBC_IPI > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_BASE_IPI = " & Replace(Convert.ToDouble(_VBC_IPI), ",", ".") & " WHERE CD_NOTA = " & codImportado)
								If _VLR_COFINS > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_COFINS = " & Replace(Convert.ToDouble(_VLR_COFINS), ",", ".") & " WHERE CD_NOTA = " & codImportado)
								If _VLR_II > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_II = " & Replace(Convert.ToDouble(_VLR_II), ",", ".") & " WHERE CD_NOTA = " & codImportado)
								If CDbl(rs_notas.Fields("VL_TOTAL").Value) > 0 Then
									_outrasNotasServico.GravarValorTotalOutrasNotasImportacao(codImportado, cde_cme)
								End If
							End If
							GravarMD5($"CD_NOTA = {codImportado}", "TBL_NOTAS_EMITIDAS", "")

							Dim emiteIntervalosCobranca As Boolean = False
							frm_Principal.st_Status.Text = "Aguarde... Verificando Intervalos Fr. Pagamento."
							Application.DoEvents()
							' When the payment form has day intervals, the staged installments are
							' imported without asking.
							If Funcoes.Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
								emiteIntervalosCobranca = True
							End If

							With rs_deducoes
								sp = "SELECT * " & "FROM DBO.TMP_NFE_IMPORTAR_PARCELAS WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave, "'", "''") & "' ORDER BY CD_ID"
								Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_deducoes, sp)
								sp = String.Empty
								If .RecordCount > 0 Then
									If Not emiteIntervalosCobranca Then
										' Only the first note (contador = 0) asks whether to apply
										' the choice to every note. Yes sets the shared
										' _importarParcelasParaTodas, which also skips the
										' per-note question at 564 for this and later notes. No
										' falls through to that question.
										If Not _importarParcelasParaTodas Then
											If contador = 0 Then
												If MsgBox("Forma de Pagamento sem Intervalos Financeiros!" & vbCrLf & "Confirma Importar Financeiro em todas NF-e?" & vbCrLf & "Sim - Aplicará sua definição para todos os documentos selecionados!" & vbCrLf & "Não - Solicitará definição para cada documento selecionado!", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
													emiteIntervalosCobranca = True
													_importarParcelasParaTodas = True
												End If
											End If
										End If
										If Not _importarParcelasParaTodas Then
											If MsgBox("Forma de Pagamento sem Intervalos Financeiros!" & vbCrLf & "Confirma Importar Financeiro da NF-e?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
												emiteIntervalosCobranca = True
											End If
										End If
									End If
									If emiteIntervalosCobranca Then
										Cd_parcela = 1
										Dim xSQL = New Text.StringBuilder
										' A single payment row holds the sum of every staged
										' installment for the key. Each installment is then linked
										' to the latest identity of that table, read again for
										' every installment.
										xSQL.AppendLine("INSERT INTO TBL_NOTAS_EMITIDAS_FORMAS_PAGAMENTO(        CD_CARTEIRA,CD_FORMA_PAGAMENTO, CD_LANCAMENTO,      CD_USUARIO,    CD_USUARIOAT,       VL_VALOR,VL_VALOR_MOEDA,DT_ATUALIZACAO, DT_CADASTRO,NR_TIPO_PAGAMENTO)")
										xSQL.AppendLine($"                                       SELECT  {txt_Carteira.Text},{txt_FrPagto.Text},    {codImportado},{Variaveis.Codigo_Usuario},{Variaveis.Codigo_Usuario},SUM(VL_PARCELA),          0.00,     GETDATE(),   GETDATE(),                1 FROM DBO.TMP_NFE_IMPORTAR_PARCELAS WHERE NR_CHAVE_NFE = '{ .Fields("NR_CHAVE_NFE").Value}'")
										ConexaoBd.CnBanco.Execute(xSQL.ToString)
										Do While Not .EOF
											frm_Principal.st_Status.Text = "Aguarde... Gravando Parcelas NF-e : " & rs_notas.Fields("NR_DOCUMENTO").Value
											Application.DoEvents()
											ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_PARCELAS (CD_NOTA, " &
												"             NR_PARCELA, " &
												"             CD_USUARIO, " &
												"             CD_USUARIOAT, " &
												"             DT_VENCIMENTO, " &
												"             VL_PARCELA, " &
												"             DT_CADASTRO, " &
												"             DT_ATUALIZACAO, " &
												"             CD_CARTEIRA, " &
												"             CD_PAGAMENTO)" &
												" SELECT                                   " & codImportado & ", " & Cd_parcela & ", " & Codigo_Usuario & "," & Codigo_Usuario & ", DT_VENCIMENTO, VL_PARCELA, GETDATE(),  GETDATE(), " & txt_Carteira.Text & "," & Funcoes.Busca_Identity("TBL_NOTAS_EMITIDAS_FORMAS_PAGAMENTO") & " FROM DBO.TMP_NFE_IMPORTAR_PARCELAS WHERE CD_ID = " & .Fields("CD_ID").Value)
											' Installment numbers run from 1 in staged CD_ID
											' order.
											Cd_parcela = Cd_parcela + 1
											.MoveNext()
										Loop
									End If
								End If
								.Close()
							End With

							' The automatic cost-center split runs only when the panel is shown
							' and a numeric cost center is given. Missing account or project codes
							' are passed as 0.
							If pnl_CentrodeCusto.Visible AndAlso IsNumeric(txt_Centro_Custo.Text) Then
								Procedures.Gera_Desdobramento_Custos_Automatico(1, codImportado, If(IsNumeric(txt_Conta_Gerencial.Text), CInt(txt_Conta_Gerencial.Text), 0), If(IsNumeric(txt_Centro_Custo.Text), CInt(txt_Centro_Custo.Text), 0), If(IsNumeric(txtObra.Text), CInt(txtObra.Text), 0))
							End If

							' The success message appears only when a single note is imported, not
							' during a select-all or import-all batch.
							If Not TodosSelecionados AndAlso Not _importarTodos Then
								MsgBox("NOTAS FISCAIS IMPORTADAS COM SUCESSO!", vbInformation, My.Application.Info.Title)
							End If
						End If

						' Financials are generated for the Entrada and Saída import types. This
						' call sits outside the codImportado > 0 check.
						If {"Entrada", "Saída"}.Contains(tipoImportacao) Then
							GerarFinanceiroImportacaoOutrasNotas(codImportado)
						End If
						.MoveNext()

						' The cursor moves first, and then the purchase orders tied to the note
						' just imported are updated.
						AtualizarStatusOrdensCompraFaturamentoNota(codImportado, "Outras Notas")
						indiceNota += 1
					Loop
				End If
			End With

			' After the loop, codImportado holds the last note inserted. When there were no staged
			' headers it stays 0, and these calls receive 0.
			frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
			Application.DoEvents()
			If Not importarImpostosXML Then
				ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & codImportado)
				Funcoes.Verifica_Regra_Impostos(Me, codImportado, 2)
			End If

			If rs_notas.State = 1 Then rs_notas.Close()
			rs_notas = Nothing

			If rs_nota_itens.State = 1 Then rs_nota_itens.Close()
			rs_nota_itens = Nothing

			If rs_deducoes.State = 1 Then rs_deducoes.Close()
			rs_deducoes = Nothing

			' The accounting origin depends on the note's document-type operation: 1 is treated as
			' receipt and any other value as payment.
			Dim cd_Tipo_Documento = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPODOCUMENTO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & codImportado, "", "")
			If Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_OPERACAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & cd_Tipo_Documento, "", "") = 1 Then
				ValidaContabilizacaoLancamento(codImportado, OrigemContabilizacao.RecebimentoOutrasNotas)
			Else
				ValidaContabilizacaoLancamento(codImportado, OrigemContabilizacao.PagamentoOutrasNotas)
			End If
			' The success counter counts only imports that reach this point. Every early Exit Sub
			' and every exception skip it.
			_importacaoSucesso += 1
			Cursor.Current = Cursors.Default
		Catch ex As Exception
			' The exception message and method name go to the shared error handler. The method
			' then returns normally, so the batch caller goes on to the next key.
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento:   " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
		Finally
			' State 1 is the ADO open state. Recordsets already closed and set to Nothing at
			' 625–632 are skipped by the IsNot Nothing check.
			If rs_notas IsNot Nothing AndAlso rs_notas.State = 1 Then rs_notas.Close()
			If rs_nota_itens IsNot Nothing AndAlso rs_nota_itens.State = 1 Then rs_nota_itens.Close()
			If rs_deducoes IsNot Nothing AndAlso rs_deducoes.State = 1 Then rs_deducoes.Close()
		End Try
	End Sub
#End Region

End Class
