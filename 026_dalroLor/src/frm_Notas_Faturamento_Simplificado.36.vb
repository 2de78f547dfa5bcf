' Works out the ICMS rate and ST margin for the product typed on a billing note, and handles the
' quantity and lot fields and the validations run before an item is saved. The rate lookup checks
' the client's state registration and the CME flags, then reads material, branch or client-state
' values through Busca_Campo_Tabela into the shared fields aliquotaIcms and margemSt, and calls
' Formata_Campos last. Pressing Enter on quantity formats the fields, moves focus and saves
' through GravarItens only when focus lands on the detail grid. The other functions check sale
' rules between subgroups, reset the note's freight, other and discount values for apportioning,
' and check seller and per-user discount limits.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Build
Imports System.Globalization.CultureInfo

Partial Public Class frm_Notas_Faturamento_Simplificado
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Exits without changes unless the product text is numeric and a CME is set. The client counts
	''' as a contributor unless its NR_IE is "ISENTO" or no entity row is found.
	''' </summary>
	Private Sub Get_Aliquota_ICMS()
		Try
			Dim X_Icms_Dentro_UF As Long
			Dim RFiscal As String, Consulta_SQL As String
			Dim CD_TRIBUTACAO As Long
			Dim X_ICMS_CME As Boolean
			If IsNumeric(txt_Produto.Text) = False Then Exit Sub
			If cme = 0 Then Exit Sub
			Bloqueia_Aliquota_ICMS()
			X_Icms_Dentro_UF = 0
			Application.DoEvents()
			RFiscal = ""
			Consulta_SQL = ""
			Dim TbCliente As New Recordset
			Dim CmdCliente As New Command

			Application.DoEvents()
			With CmdCliente
				.ActiveConnection = ConexaoBd.CnBanco
				.CommandType = CommandTypeEnum.adCmdText
				.CommandText = "SELECT NR_IE, CD_TRIBUTACAO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?"
				' ADO needs a variable-length parameter size of at least 1, so an empty client
				' code still gets size 1.
				.Parameters.Append(.CreateParameter("CD_ENTIDADE", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, txt_Cliente.Text.Length), txt_Cliente.Text))
			End With
			With TbCliente
				.CursorLocation = CursorLocationEnum.adUseClient
				.Open(CmdCliente, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
				Consulta_SQL = String.Empty
				' When no entity row matches, the client is treated as "ISENTO" and CD_TRIBUTACAO
				' stays 0.
				If .RecordCount > 0 Then
					RFiscal = .Fields("NR_IE").Value
					CD_TRIBUTACAO = .Fields("CD_TRIBUTACAO").Value
				Else
					RFiscal = "ISENTO"
				End If
				.Close()
			End With
			TbCliente = Nothing
			If RFiscal = "ISENTO" Then
				X_Icms_Dentro_UF = 0
			Else
				X_Icms_Dentro_UF = 1
			End If

			X_ICMS_CME = False
			' Contributors are checked against X_ICMS_CONTRIBUINTE and non-contributors against
			' X_ICMS_NAO_CONTRIBUINTE. A false flag on the CME sets the rate to 0.
			If X_Icms_Dentro_UF = 1 Then
				X_ICMS_CME = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & cme, "", ""))
			Else
				X_ICMS_CME = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & cme, "", ""))
			End If
			If X_ICMS_CME = False Then
				aliquotaIcms = 0
			Else
				' The branch state is read again from the main form's status bar before each
				' comparison with the client state.
				Ds_UF_Filial = frm_Principal.st_UF.Text
				If Ds_UF_Entidade = Ds_UF_Filial Then
					Application.DoEvents()
                    ' Same state: the material's own rate is tried first, matched by CD_MATERIAL
                    ' on up to the first 8 characters or by CD_IDENTIFICACAO on the full text. For
                    ' "1234567890" the filter is CD_MATERIAL = '12345678' Or CD_IDENTIFICACAO =
                    ' '1234567890'. An empty result keeps the previous aliquotaIcms.
                    aliquotaIcms = If(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", String.Format("CD_MATERIAL = '{0}' Or CD_IDENTIFICACAO = '{1}'", If(IsNumeric(txt_Produto.Text), txt_Produto.Text.Substring(0, Math.Min(8, txt_Produto.Text.Length)), 0), txt_Produto.Text), "", "") <> "", Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", String.Format("CD_MATERIAL = '{0}' Or CD_IDENTIFICACAO = '{1}'", If(IsNumeric(txt_Produto.Text), txt_Produto.Text.Substring(0, Math.Min(8, txt_Produto.Text.Length)), 0), txt_Produto.Text), "", ""), aliquotaIcms)
                    ' A material rate that is not numeric or is 0 or less falls back to the
                    ' AL_ICMS_DENTRO value in the branch-state view for this note's lbl_Cod.
                    If IsNumeric(aliquotaIcms) = False OrElse Convert.ToDouble(aliquotaIcms) <= 0 Then
						If Ds_UF_Entidade = Ds_UF_Filial Then
							Application.DoEvents()
							aliquotaIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
						Else
							Application.DoEvents()
							If X_Icms_Dentro_UF = 1 Then
								aliquotaIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
							Else
								aliquotaIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
							End If
						End If
					End If

                Else
                    If Ds_UF_Entidade = Ds_UF_Filial Then
                        Application.DoEvents()
                        aliquotaIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
                    Else
                        Application.DoEvents()
                        ' Across states, contributors get the client state's AL_ICMS_FORA and
                        ' non-contributors its AL_ICMS_DENTRO.
                        If X_Icms_Dentro_UF = 1 Then
                            aliquotaIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
                        Else
                            aliquotaIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If

                ' For the same state, a numeric result from the company-branch detail lookup
                ' overrides every rate chosen above.
                If Ds_UF_Entidade = Ds_UF_Filial Then
                    Dim aliquotasDetalhamento As String = Funcoes.Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)
                    If IsNumeric(aliquotasDetalhamento) Then
                        aliquotaIcms = aliquotasDetalhamento
                    End If
                End If
            End If
            Application.DoEvents()
            ' ST margin is 0 unless the CME has X_SITTRIBUTARIA set.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & cme, "", "") = False Then
                margemSt = 0
            Else
                ' Method 1 reads the margin from the material itself, using the SIMPLES column
                ' only for CD_TRIBUTACAO 4 inside the same state. Any other method reads the
                ' per-state margin for the client's state.
                If Nr_Metodo_Calculo_ST = 1 Then
                    If Nr_Metodo_Calculo_ST_Base = 1 Then
                        If CD_TRIBUTACAO = 4 Then
                            If Ds_UF_Entidade = Ds_UF_Filial Then
                                margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            Else
                                margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            End If
                        Else
                            margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        End If
                    Else
                        If CD_TRIBUTACAO = 4 Then
                            If Ds_UF_Entidade = Ds_UF_Filial Then
                                margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            Else
                                margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                            End If
                        Else
                            margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        End If
                    End If
                Else
                    margemSt = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "SEL_MATERIAIS_MARGEM_ST_ESTADOS", "CD_MATERIAL = " & txt_Produto.Text & " AND DS_UF = '" & Ds_UF_Entidade & "'", "", "")
                End If
            End If
            ' Runs after both values are set so the screen shows the new rate and margin.
            Formata_Campos()

        Catch Ex As Exception
            ' On an error, whatever was already assigned to aliquotaIcms or margemSt stays in
            ' place.
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

	Private Sub txt_NrQuantidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
		Call Procedures.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
	End Sub

	Private Sub txt_NrQuantidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
		Call Procedures.SemFocus(Me, txt_NrQuantidade, 1)
	End Sub

	Private Sub txt_Lote_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
		Call Procedures.ComFocus(Me, txt_Lote, "Informa a Quantidade.", 0)
	End Sub

	Private Sub txt_Lote_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
		Call Procedures.SemFocus(Me, txt_Lote, 1)
	End Sub
	''' <summary>
	''' F5 records this form as the caller and opens the lot stock lookup.
	''' </summary>
	Private Sub txt_NrQuantidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown
		If e.KeyCode = Keys.F5 Then
			Variaveis.frm_Chamou = Me.Name
			Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
		End If

		' Shift+Enter also has KeyCode Enter, so after moving focus back it also runs the Enter
		' block below.
		If e.Shift AndAlso e.KeyCode = Keys.Enter Then
			Me.SelectNextControl(sender, False, True, True, True)
		End If

		If e.KeyCode = Keys.Enter Then
			Formata_Campos()
			' Saving is attempted only when moving forward puts focus on the detail grid.
			If ValidarUltimoCampoDetalhamentoItem() = True Then
				' A new item has no numeric lbl_Cod. If it is still not numeric after GravarItens,
				' the save did not produce a code and the handler stops.
				If IsNumeric(lbl_Cod.Text) = False Then
					Call GravarItens()
					If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
				Else
					' An existing item is saved again only with alter permission, a note code, an
					' enabled product field and a Yes from the user.
					If TbPermissoes.Fields("X_ALTERAR").Value = True Then
						If txt_Codigo.Text <> "" Then
							If txt_Produto.Enabled = True Then
								If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
									Call GravarItens()
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Always moves focus forward one control, even when it returns False. It returns True only
	''' when the control reached is dgv_Detalhamento.
	''' </summary>
	Private Function ValidarUltimoCampoDetalhamentoItem() As Boolean
		Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
		If Me.ActiveControl.Name = "dgv_Detalhamento" Then
			Me.ActiveControl.Focus()
			ValidarUltimoCampoDetalhamentoItem = True
		Else
			ValidarUltimoCampoDetalhamentoItem = False
		End If
	End Function

	''' <summary>
	''' Units that allow fractions filter keys with NumerosD, which also gets the current text.
	''' Whole units use Numeros.
	''' </summary>
	Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
		If X_Unidade_Inteira = False Then
			e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), txt_NrQuantidade.Text))
		Else
			e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
		End If
	End Sub

	Private Sub ValidarQuantidade()
		Try
			' Stops when the quantity still shows the field's prompt text or no product is
			' entered. No lot also stops it, after formatting.
			If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Or txt_Produto.Text = "" Then Exit Sub
			Formata_Campos()
			If txt_Lote.Text = "" Then Exit Sub
			If Variaveis.X_Utiliza_Desconto_Quantidade Then
				If X_Produto_Promocao = False Then
					' The quantity discount is applied only when the setting is on and the product
					' is not on promotion.
					Call Funcoes.Get_Desconto_Quantidade(txt_Produto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_VlDesconto, txt_PrDesconto, X_Desconto_Quantidade)
				End If
			End If
			' Item discount value is total times percent divided by 100. A total of 200 at 5%
			' gives 10. A zero total or percent resets both fields to 0.
			If CDbl(txt_PrDesconto.Text) > 0 Then
				If CDbl(ed_VlTotal_Item.Text) > 0 Then
					txt_VlDesconto_Item.Text = CDbl(ed_VlTotal_Item.Text) * (CDbl(txt_PrDesconto.Text) / 100)
				Else
					txt_VlDesconto_Item.Text = 0
					txt_PrDesconto.Text = 0
				End If
			Else
				txt_VlDesconto_Item.Text = 0
				txt_PrDesconto.Text = 0
			End If

			' A positive quantity clears the error mark on the quantity field. Non-numeric text
			' throws in CDbl and goes to the error handler.
			If CDbl(txt_NrQuantidade.Text) > 0 Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
			End If
			Formata_Campos()
		Catch Ex As Exception
			Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Returns True, meaning the sale is allowed, when the product is not numeric, the grid is
	''' empty or the CME does not use subgroup sale rules.
	''' </summary>
	Private Function Verifica_Regra_Venda(ByVal Cod_Material As Integer, ByVal Cod_CME As Integer) As Boolean
		Try
			If IsNumeric(txt_Produto.Text) = False Then
				Return True
			End If

			If IsNumeric(cme) = False Then
				Return True
			End If

			If dgv_Detalhamento.RowCount = 0 Then
				Return True
			End If

			Application.DoEvents()
			If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_REGRA_VENDA_SUBGRUPO", "TBL_CME", "CD_CME = " & Cod_CME, "", "") = True Then
				Application.DoEvents()
				Dim TbCliente As New Recordset
				Dim Consulta_SQL As String

				With TbCliente
					.ActiveConnection = ConexaoBd.CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient
					Dim RFiscal As String = ""
					Application.DoEvents()
					' The new material's subgroup is compared with the subgroup of each material
					' already in the grid.
					Dim SUBGRUPO As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Material, "", "")
					For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
						Application.DoEvents()
						RFiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value, "", "")
						Application.DoEvents()
						' SQL evaluates AND before OR, so a rule matches in either direction. For
						' subgroups 10 and 20, a rule row with ITEM 10 and SUB 20, or with ITEM 20
						' and SUB 10, blocks the sale.
						Consulta_SQL = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE CD_SUBGRUPO_ITEM = " & CodigoOuNulo(SUBGRUPO) & " AND CD_SUBGRUPO = " & CodigoOuNulo(RFiscal) & " OR " & "CD_SUBGRUPO_ITEM = " & CodigoOuNulo(RFiscal) & " AND CD_SUBGRUPO = " & CodigoOuNulo(SUBGRUPO)
						Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCliente, Consulta_SQL)
						Consulta_SQL = String.Empty
						' The first matching rule shows the message and returns False without
						' checking the remaining rows.
						If .RecordCount > 0 Then
							Call MsgBox("O Material Atual não pode ser Vendido/Transportado de Acordo com a Regra de Venda do SubGrupo do Material.", MsgBoxStyle.Critical, My.Application.Info.Title)
							.Close()
							TbCliente = Nothing
							Return False
						End If
						.Close()
					Next i
				End With
				TbCliente = Nothing
			End If
			Return True
		Catch Ex As Exception
			Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Function

	''' <summary>
	''' True when other expenses, freight or discount is above zero. Non-numeric text goes to the
	''' error handler, and the result stays False.
	''' </summary>
	Private Function Verifica_Frete() As Boolean
		Try
			Verifica_Frete = False
			If CDbl(txt_VlOutras.Text) > 0 Then
				Verifica_Frete = True
			ElseIf CDbl(txt_VlFrete_NF.Text) > 0 Then
				Verifica_Frete = True
			ElseIf CDbl(txt_VlDesconto.Text) > 0 Then
				Verifica_Frete = True
			End If
		Catch Ex As Exception
			Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Function

	''' <summary>
	''' Returns True when there was nothing to reset or the reset was done. Returns False when the
	''' user declines or an error occurs.
	''' </summary>
	Private Function Zerar_Valores_Rateio(ByVal X_Mensagem As Boolean) As Boolean
		Zerar_Valores_Rateio = True
		Try
			If Verifica_Frete() = True Then
				' With X_Mensagem False, the values are reset without asking.
				If X_Mensagem Then
					If MsgBox("Os Valores de Frete, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & Chr(13) & "Confirma Operação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
						Zerar_Valores_Rateio = False
					End If
				End If
				If Zerar_Valores_Rateio = True Then
					Dim CmdZerar As New Command
					With CmdZerar
						.ActiveConnection = ConexaoBd.CnBanco
						.CommandType = CommandTypeEnum.adCmdText
						' Zeros freight, insurance, other and discount on the note row for
						' txt_Codigo. The row's MD5 is then recorded again and the screen fields
						' are reset in comma-decimal format.
						.CommandText = "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = 0, VL_SEGURO = 0, VL_OUTRAS = 0, VL_DESCONTO = 0 WHERE CD_LANCAMENTO = ?"
						.Parameters.Append(.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, txt_Codigo.Text.Length), txt_Codigo.Text))
						.Execute()
					End With
					Call Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", txt_Codigo.Text), "TBL_NOTAS_FATURAMENTO", "")
					txt_VlFrete_NF.Text = "0,00"
					txt_VlOutras.Text = "0,00"
					txt_VlDesconto.Text = "0,00"
				End If
			End If
		Catch Ex As Exception
			Zerar_Valores_Rateio = False
			Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Function

	Public Function Validar_Desconto_Vendedor() As Boolean
		' On a failed seller check, both the discount percent and the discount value are zeroed
		' and reformatted.
		If Funcoes.Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto, 0) = False Then
			txt_PrDesconto.Text = 0
			txt_VlDesconto.Text = 0
			Formata_Campos()
			Return False
		End If
		Return True
	End Function

	Public Function Validar_Desconto_Maximo_Saidas_Usuario() As Boolean
		Variaveis.frm_Chamou = Me.Name

		' A user maximum of 0 or less means no per-user limit applies.
		If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then
			If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
				If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
					' This form is recorded as the caller, and the authorization result is read
					' from Variaveis.X_Autorizou_Credito after this call. Without authorization,
					' the error mark stays on the percent field.
					Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
					If Variaveis.X_Autorizou_Credito = False Then
						Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
						Return False
					Else
						Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
						Return True
					End If
				Else
					Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
					Return False
				End If
			End If
		End If
		Return True
	End Function
End Class
