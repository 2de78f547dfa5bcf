' Turns a field chosen in cmb_Campos into a TBL_MATERIAIS column name and sets up the new-value
' box for it. The choice maps a display label to a column, shows the date panel only for H020, and
' disables txt_Para for labels whose value is not typed in. It then reads the column's type from
' INFORMATION_SCHEMA into Tipo_Dados to cap the input length. The other handlers add focus hints
' and key filters for the date, NCM, product name and supplier boxes, check the date, and resolve
' the supplier from a code or CNPJ, falling back to a search form for other text.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Type

Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every index change, so the textbox, the date panel, the length cap and Tipo_Dados
    ''' are all reset for the new field before any value is typed.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged

        ' Clears the value typed for the previous field so it is not carried over to a column that
        ' may have a different type.
        txt_Para.Text = ""
        ' Starts from the label itself, so a label with no Case below, such as "DETALHAMENTO
        ' CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS", goes to the type lookup unchanged.
        Dim Campo As String = cmb_Campos.Text

        Select Case cmb_Campos.Text

            Case "NCM"
                Campo = "CD_NCM"
            Case "GÊNERO"
                Campo = "CD_GENERO"
            Case "ORIGEM"
                Campo = "CD_ORIGEM"
            Case "MARCA"
                Campo = "CD_MARCA"
            Case "ATIVO [ S / N]"
                Campo = "X_ATIVO"
            Case "OBSERVAÇÕES"
                Campo = "DS_OBS"
            Case "SITUAÇÃO TRIBUTÁRIA PDV"
                Campo = "NR_SITTRIBUTARIA_ECF"
            Case "ALÍQUOTA ICMS"
                Campo = "AL_ICMS_DENTRO_UF"
            Case "MARGEM ST - MVA"
                Campo = "NR_MARGEM_SITUACAO_TRIBUTARIA"
            ' The "%", "R$" and "REAJUSTAR" sale labels all give VL_VENDA, so Campo alone no
            ' longer tells them apart; only cmb_Campos.Text keeps that difference.
            Case "VALOR DE VENDA EM %"
                Campo = "VL_VENDA"
            Case "VALOR DE VENDA EM R$"
                Campo = "VL_VENDA"
            Case "REAJUSTAR VALOR R$"
                Campo = "VL_VENDA"
            Case "VALOR CUSTO FINAL EM %"
                Campo = "VL_CUSTO_FINAL"
            Case "VALOR CUSTO FINAL EM R$"
                Campo = "VL_CUSTO_FINAL"
            Case "SUBGRUPO"
                Campo = "CD_SUBGRUPO"
            Case "UNIDADE"
                Campo = "CD_UNIDADE"
            Case "VALOR DE VENDA DOIS EM %"
                Campo = "VL_VENDA_DOIS"
            Case "VALOR DE VENDA DOIS EM R$"
                Campo = "VL_VENDA_DOIS"
            Case "VALOR MINIMO DE VENDA EM %"
                Campo = "VL_MINIMO_VENDA"
            Case "VALOR MINIMO DE VENDA EM R$"
                Campo = "VL_MINIMO_VENDA"
            Case "VALOR DO CUSTO GERENCIAL"
                Campo = "VL_CUSTO_GERENCIAL"
            Case "% CUSTO ALOCADO MARKUP"
                Campo = "PR_CUSTO_ALOCADO_MARKUP"
            Case "% DESPESA ALOCADA MARKUP"
                Campo = "PR_DESPESA_ALOCADA_MARKUP"
            ' Inserida sanção para conciliar o campo de valor de custo gerencial com o de venda e 
            ' venda dois e realizar unica alteração dos preços sem necessidade de realizar uma por uma
            Case "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]"
                ' The combined label takes VL_VENDA only so that the type lookup below has a real
                ' column to read.
                Campo = "VL_VENDA"
            Case "NATUREZA ESTOQUE FORA UF"
                Campo = "CD_CME_FUF"
            Case "NATUREZA ESTOQUE DENTRO UF"
                Campo = "CD_CME_DUF"
            Case "OBSERVAÇÕES NOTA FISCAL"
                Campo = "DS_OBSNF"
            Case "ALÍQUOTA IPI"
                Campo = "AL_IPI"
            Case "% LUCRO ESTIMADO"
                Campo = "NR_LUCRO_ESTIMADO"
            Case "% LUCRO MÍNIMO ESTIMADO"
                Campo = "NR_LUCRO_MINIMO_ESTIMADO"
            Case "VALOR LUCRO MÍNIMO ESTIMADO"
                Campo = "NR_LUCRO_MINIMO_ESTIMADO"
            Case "% RED. ICMS"
                Campo = "NR_PERCENTUAL_RED_ICMS"
            Case "% COMISSÃO PRODUTO"
                Campo = "NR_PERCENTUAL_COMISSAO"
            Case "TIPO ITEM"
                Campo = "CD_TIPO_ITEM"
            Case "ALÍQUOTA PIS DACON - ENTRADA"
                Campo = "AL_PIS_DACON_ENTRADA"
            Case "ALÍQUOTA COFINS DACON - ENTRADA"
                Campo = "AL_COFINS_DACON_ENTRADA"
            Case "ALÍQUOTA PIS DACON - SAÍDA"
                Campo = "AL_PIS_DACON"
            Case "ALÍQUOTA COFINS DACON - SAÍDA"
                Campo = "AL_COFINS_DACON"
            Case "GRADE TRIBUTÁRIA"
                Campo = "CD_GRADE_TRIBUTARIA"
            Case "REGRA CUSTO FINAL"
                Campo = "DS_REGRA_CUSTO_FINAL"
            Case "INTEGRAÇÃO PEDIDOS WEB [ S / N]"
                Campo = "X_INTEGRACAO_PEDIDO_WEB"

            Case "ISENTO PIS [ S / N]"
                Campo = "X_ISENTO_PIS"
            Case "ISENTO COFINS  [ S / N]"
                Campo = "X_ISENTO_COFINS"
            Case "PIS SAÍDAS NF VENDA"
                Campo = "CD_SITTRIBUTARIA_PIS_MATERIAL"
            Case "COFINS SAÍDAS NF VENDA"
                Campo = "CD_SITTRIBUTARIA_COFINS_MATERIAL"
            Case "CONTA CONTÁBIL DESPESA EFD CONT."
                Campo = "CD_PLANO_CONTA_DESPESA_EFD"
            Case "CONTA CONTÁBIL RECEITA EFD CONT."
                Campo = "CD_PLANO_CONTA_RECEITA_EFD"
            Case "CONTA CONTÁBIL DÉBITO NF ENTRADA"
                Campo = "CD_CONTA_CONTABIL_DESPESA"
            Case "SIT. TRIBUTÁRIA H020"
                ' This value has the shape of a label rather than a column name, and the check
                ' just below compares against it to show the date panel.
                Campo = "SIT. TRIBUTARIA H020"
            Case "LOCALIZAÇÃO LIVRE ESTOQUE"
                Campo = "DS_LOCALIZACAO_ESTOQUE"
            Case "CÓDIGO LOCALIZAÇÃO DE ESTOQUE"
                Campo = "CD_LOCALIZACAO_ESTOQUE_CADASTRO"

            Case "ORIGEM MERCADORIA TALROLIX"
                Campo = "NR_ORIGEM_MERCADORIA_TALROLIX"
            Case "TIPO PRODUTO TALROLIX"
                Campo = "NR_TIPO_PRODUTO_TALROLIX"

            Case "% ALÍQUOTA IMPOSTO SELETIVO"
                Campo = "NR_PERCENTUAL_IMPOSTO_SELETIVO"

            Case "ESTOQUE MÍNIMO"
                Campo = "NR_ESTOQUE_MINIMO"
            Case "ESTOQUE MÁXIMO"
                Campo = "NR_ESTOQUE_MAXIMO"

                'REFORMA TRIBUTÁRIA - IBS/CBS
            Case "UTILIZA TRIBUTAÇÃO IBS/CBS DO PRODUTO [S/N]"
                Campo = "X_UTILIZA_TRIBUTACAO_IBS_CBS_PRODUTO"

        End Select

        ' The date panel is visible only for the H020 choice; every other field hides it, so a
        ' date left from an earlier choice stays hidden.
        If Campo = "SIT. TRIBUTARIA H020" Then
            pnlDataAlteracao.Visible = True
        Else
            pnlDataAlteracao.Visible = False
        End If


        ' Labels whose value is not entered in txt_Para. The match is exact, so "VALOR DE VENDA EM
        ' R$" keeps the box enabled, while the combined VENDA / VENDA DOIS / CUSTO GERENCIAL label
        ' disables it.
        Dim lCamposPreco As String() = New String() {
            "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]",
            "DETALHAMENTO CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS"
        }

        ' Vefificar se o campo selecionado está presente na array de campos de preços
        ' para bloquear a alteração manual do preço
        txt_Para.Enabled = Not lCamposPreco.Contains(cmb_Campos.Text)


        ' Doubling single quotes keeps the column name inside its SQL string literal, so O'X is
        ' sent as 'O''X'.
        Tipo_Dados = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS",
                            "TABLE_NAME = 'TBL_MATERIAIS' " &
                            "AND COLUMN_NAME = '" & Replace(Campo, "'", "''") & "'", "", "")

        ' A bit column, such as X_ATIVO, accepts a single S or N character. Any other type, or no
        ' type found, falls back to 32767, the TextBox default.
        Select Case Tipo_Dados
            Case "bit"
                txt_Para.MaxLength = 1
            Case Else
                txt_Para.MaxLength = 32767
        End Select


    End Sub

    ''' <summary>
    ''' Shows the date hint when the box gains focus; SemFocus in the LostFocus handler below pairs
    ''' with it.
    ''' </summary>
    Private Sub txtDataAlteracao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtDataAlteracao.GotFocus

        ComFocus(Me, txtDataAlteracao, "Data de Alteração.", 0)

    End Sub

    Private Sub txtDataAlteracao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtDataAlteracao.LostFocus

        SemFocus(Me, txtDataAlteracao, 1)

    End Sub

    Private Sub txtDataAlteracao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataAlteracao.KeyPress

        ' The filter works on the character code: the key goes to Numeros as an Int32 and whatever
        ' code comes back replaces the typed key.
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))


    End Sub

    ''' <summary>
    ''' A blank date passes without any check. Otherwise a failed Format_Data sets e.Cancel, which
    ''' keeps focus in the box, and a good date clears its error icon.
    ''' </summary>
    Private Sub txtDataAlteracao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataAlteracao.Validating

        Try

            If Trim(txtDataAlteracao.Text) <> "" Then

                If Not Format_Data(txtDataAlteracao, txtDataAlteracao.Text) Then
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txtDataAlteracao, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            ' Reports the error with the event name and form name instead of letting it end
            ' validation with an unhandled exception.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user commits a choice, not when code sets the
    ''' index, so the TAB that moves focus on is sent only after a real pick.
    ''' </summary>
    Private Sub cmb_Campos_SelectedCommited(sender As System.Object, e As System.EventArgs) Handles cmb_Campos.SelectionChangeCommitted

        SendKeys.Send("{TAB}")

    End Sub

    ''' <summary>
    ''' Shows the NCM hint on focus; the LostFocus handler below ends it with SemFocus.
    ''' </summary>
    Private Sub txt_NCM_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NCM.GotFocus

        ComFocus(Me, txt_NCM, "Código NCM - Nomeclatura Comum do Mercosul.", 0)


    End Sub

    Private Sub txt_NCM_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NCM.KeyPress

        ' Same Letras filter as the product name box, with False as its second argument, while the
        ' supplier box passes True.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NCM_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NCM.LostFocus

        SemFocus(Me, txt_NCM, 1)

    End Sub

    ''' <summary>
    ''' Focus hint for the product name; paired with SemFocus on LostFocus.
    ''' </summary>
    Private Sub txt_Nome_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Nome_Produto.GotFocus

        ComFocus(Me, txt_Nome_Produto, "Nome do Produto.", 0)

    End Sub

    Private Sub txt_Nome_Produto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Nome_Produto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Nome_Produto.LostFocus

        SemFocus(Me, txt_Nome_Produto, 1)

    End Sub
  

#Region "Txt_Fornecedor"

    ''' <summary>
    ''' The supplier hint passes 1 as the last argument where the other boxes in this form pass 0.
    ''' </summary>
    Private Sub txt_Fornecedor_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub


    Private Sub txt_Fornecedor_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        SemFocus(Me, txt_Fornecedor, 1)
    End Sub


    Private Sub txt_Fornecedor_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub


    ''' <summary>
    ''' The search key held in Cd_Campo_Pesq opens the supplier search by calling the button handler
    ''' directly, passing on the key event arguments.
    ''' </summary>
    Private Sub txt_Fornecedor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Fornecedor_Click(sender, e)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub


    ''' <summary>
    ''' Three paths: numeric text is looked up by code or CNPJ, other non-empty text opens the
    ''' search form, and empty text only clears the label and error.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating

        Try

            Dim VarSmt As String
            Dim Rst_Fornecedor As ADODB.Recordset

            ' Text equal to Variaveis.txt_DescCampo skips every check, and the label and error
            ' icon are left as they were.
            If txt_Fornecedor.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Fornecedor.Text) Then

                    ' DoEvents lets the status text repaint before the query blocks the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                    Application.DoEvents()

                    Rst_Fornecedor = New ADODB.Recordset
                    With Rst_Fornecedor
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO fill RecordCount, which the zero-row test
                        ' below depends on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' The typed text is matched against either the entity code or the cleaned
                    ' CNPJ, and only rows with X_FORNECEDOR = 1 that pass the branch filter from
                    ' Get_Filtro_Entidade_Filial are returned.
                    VarSmt = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_FORNECEDORES " &
                                                            "WHERE (CD_ENTIDADE = " & txt_Fornecedor.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Fornecedor, VarSmt)

                    VarSmt = String.Empty

                    ' No match shows the error icon and cancels, so focus cannot leave an unknown
                    ' supplier.
                    If Rst_Fornecedor.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Puts the canonical code in the box, so a typed CNPJ is replaced by its
                        ' CD_ENTIDADE and later validations match on the code.
                        txt_Fornecedor.Text = Rst_Fornecedor.Fields("CD_ENTIDADE").Value
                        lbl_Fornecedor.Text = Rst_Fornecedor.Fields("DS_ENTIDADE").Value & "  " & "CNPJ: " & Rst_Fornecedor.Fields("NR_CPFCNPJ").Value & "  " & "INSC. ESTADUAL: " & Rst_Fornecedor.Fields("NR_IE").Value & "  -  " & Rst_Fornecedor.Fields("DS_CIDADE").Value & "/" & Rst_Fornecedor.Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    With Rst_Fornecedor
                        ' The recordset is closed on both the found and not-found paths before the
                        ' reference is dropped.
                        .Close()
                    End With

                    Rst_Fornecedor = Nothing

                Else
                    If txt_Fornecedor.Text <> "" Then

                        ' frm_nome is set to this form's name plus "_Fornecedor" before the search
                        ' form opens.
                        frm_nome = Name & "_Fornecedor"

                        Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                        ' If the search leaves non-numeric text in the box, the box and label are
                        ' cleared and the error removed, so the box never keeps an unresolved
                        ' name.
                        If IsNumeric(txt_Fornecedor.Text) = False Then
                            txt_Fornecedor.Text = ""
                            lbl_Fornecedor.Text = ""
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Else

                        ' Empty text is allowed: the supplier description and any earlier error
                        ' are cleared.
                        lbl_Fornecedor.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)

                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region


End Class
