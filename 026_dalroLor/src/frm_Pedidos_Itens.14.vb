' Part of the order-item form that reads and writes the database through the shared ADODB
' connection CnBanco. It checks subgroup sales rules between the current material and the
' materials already in the detail grid, and copies a material's technical information onto the
' order item. It also fills the CME field from the first of four sources that yields a numeric
' code, and checks a discount against the limits of the order's payment form. Queries are built as
' SQL text from form fields and opened as client-side Recordsets. Status text is set and
' Application.DoEvents is called before slow steps so the message is painted. Closing the form
' releases its form-level recordsets, and KeyDown maps the configured keys to the form's actions.
Imports ADODB

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the item may be added and False when a subgroup sales rule forbids pairing
    ''' the material Cod_Material with any material already listed in dgv_Detalhamento under CME
    ''' Cod_CME.
    ''' </summary>
    Private Function Verifica_Regra_Venda(ByVal Cod_Material As Integer, ByVal Cod_CME As Integer) As Boolean

        Try

            ' With no numeric product, no numeric CME or no grid rows there is nothing to compare,
            ' so the check is skipped and the item is allowed. These guards test the text boxes,
            ' not the parameters.
            If Not IsNumeric(txt_Produto.Text) Then
                Verifica_Regra_Venda = True
                Exit Function
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Verifica_Regra_Venda = True
                Exit Function
            End If

            If dgv_Detalhamento.RowCount = 0 Then
                Verifica_Regra_Venda = True
                Exit Function
            End If

            st_Status.Text = "Aguarde... Verificando se Natureza usa Regra de Venda."
            Application.DoEvents()

            '--VERIFICA SE A NATUREZA USA REGRA DE VENDA MESMO...
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_REGRA_VENDA_SUBGRUPO", "TBL_CME", "CD_CME = " & Cod_CME, "", "")) Then
                Dim TbMateriais_Subgrupo_Regras_Venda As Recordset

                st_Status.Text = "Aguarde... Pesquisando se Usa Regra de Venda no SubGrupo."
                Application.DoEvents()

                TbMateriais_Subgrupo_Regras_Venda = New Recordset
                With TbMateriais_Subgrupo_Regras_Venda
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql_Aux As String,
                        Cd_SubGrupo_Item As String,
                        Cd_SubGrupo_Mat As String = ""

                    st_Status.Text = "Aguarde... Pesquisando SubGrupo do Material Atual."
                    Application.DoEvents()

                    ' The subgroup of the material being added is read once, outside the loop, and
                    ' is compared with every grid row's subgroup.
                    Cd_SubGrupo_Item = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Material, "", "")

                    For Cont As Integer = 0 To (dgv_Detalhamento.RowCount - 1)

                        st_Status.Text = "Aguarde... Pesquisando SubGrupo dos Outros Materiais."
                        Application.DoEvents()

                        ' One lookup per grid row, so the number of queries grows with the number
                        ' of items already on the order.
                        Cd_SubGrupo_Mat = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.Rows(Cont).Cells("CD_MATERIAL").Value, "", "")

                        st_Status.Text = "Aguarde... Pesquisando Regras do SubGrupo."
                        Application.DoEvents()

                        ' AND binds tighter than OR, so a rule matches in either direction. For
                        ' example, with current subgroup 5 and row subgroup 9, a rule stored as
                        ' item 5 with subgroup 9 matches, and so does one stored as item 9 with
                        ' subgroup 5.
                        Sql_Aux = "SELECT * " &
                                  "FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA " &
                                  "WHERE CD_SUBGRUPO_ITEM = " & Cd_SubGrupo_Item &
                                  " AND CD_SUBGRUPO = " & Cd_SubGrupo_Mat &
                                  " OR CD_SUBGRUPO_ITEM = " & Cd_SubGrupo_Mat &
                                  " AND CD_SUBGRUPO = " & Cd_SubGrupo_Item

                        ' The same Recordset object is reopened on every pass, which is why it is
                        ' closed at the end of each iteration before the next Abrir_RecordSet.
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMateriais_Subgrupo_Regras_Venda, Sql_Aux)
                        Sql_Aux = String.Empty

                        ' Any matching rule row means the pair is forbidden. The message is shown
                        ' and False is returned at the first conflicting grid row, so later rows
                        ' are not checked.
                        If .RecordCount > 0 Then
                            MsgBox("O Material Atual não pode ser Vendido/Transportado de Acordo com a Regra de Venda do SubGrupo do Material.", vbCritical + vbOKOnly, My.Application.Info.Title)
                            .Close()
                            TbMateriais_Subgrupo_Regras_Venda = Nothing
                            Verifica_Regra_Venda = False
                            Exit Function
                        End If

                        .Close()

                    Next Cont

                    TbMateriais_Subgrupo_Regras_Venda = Nothing
                End With

            End If

            st_Status.Text = "Pronto."

            ' Reached when the CME does not use the subgroup rule or no grid row conflicted.
            Verifica_Regra_Venda = True

        Catch ex As Exception
            ' The function value is never assigned on this path, so an exception makes the
            ' function return False, the same result as a rule rejection.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Copies the material's rows from TBL_MATERIAIS_INFORMACOES_TECNICAS into
    ''' TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS for the current order and item, at most once per
    ''' item.
    ''' </summary>
    Private Sub Get_Informacoes_Tecnicas_Produto()

        Dim Sql_Aux As String

        Try

            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            ' The order and item numbers key the copied rows, so nothing is done until both are
            ' numeric.
            If Not IsNumeric(ed_Pedido.Text) OrElse Not IsNumeric(ed_Item.Text) Then Exit Sub

            st_Status.Text = "Aguarde... Verificando Informações Técnicas do Produto."
            Application.DoEvents()

            ' If the item already has technical information, it is left as it is, and no second
            ' copy is made.
            If Busca_Count("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "CD_PEDIDO = " & ed_Pedido.Text & " AND CD_ITEM = " & ed_Item.Text) > 0 Then
                Exit Sub
            End If

            Dim TbMateriais_Informacoes_Tecnicas As Recordset

            TbMateriais_Informacoes_Tecnicas = New Recordset

            With TbMateriais_Informacoes_Tecnicas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql_Aux = "SELECT * FROM DBO.TBL_MATERIAIS_INFORMACOES_TECNICAS " &
                          "WHERE (CD_MATERIAL = " & txt_Produto.Text & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMateriais_Informacoes_Tecnicas, Sql_Aux)
                Sql_Aux = String.Empty

                ' The Recordset only tests whether the material has any technical rows. The copy
                ' itself runs on the server as INSERT ... SELECT, so every matching material row
                ' is copied.
                If .RecordCount > 0 Then
                    st_Status.Text = "Aguarde... Gravando Informações Técnicas do Produto."
                    Application.DoEvents()

                    ' The INSERT and SELECT column lists must stay in the same order. Order, item
                    ' and the current user (stored twice, in CD_USUARIO and CD_USUARIOAT) come
                    ' first, then the DS_ fields. DT_CADASTRO, DT_ATUALIZACAO and OBS_FINAME are
                    ' taken unchanged from the material row, so the dates are the material's own.
                    CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS " &
                                    "(CD_PEDIDO,                 CD_ITEM,                 CD_USUARIO,             CD_USUARIOAT,       " &
                                    "DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME)" &
                                    "SELECT                                              " & ed_Pedido.Text & ", " &
                                    ed_Item.Text & ", " &
                                    Codigo_Usuario & ", " &
                                    Codigo_Usuario & ", " &
                                    "DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME " &
                                    "FROM DBO.TBL_MATERIAIS_INFORMACOES_TECNICAS " &
                                    "WHERE CD_MATERIAL = " & txt_Produto.Text)

                End If

                ' Closed on both paths, whether or not a copy was made.
                .Close()
                TbMateriais_Informacoes_Tecnicas = Nothing
            End With

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills txt_CME and lbl_CME from the first source with a numeric code: material per company,
    ''' then material, then the material's subgroup, then the branch. The first three sources also
    ''' move focus on with a TAB.
    ''' </summary>
    Private Sub Busca_Natureza()

        Dim Sql_Aux As String

        Dim Produto As String

        Try

            st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            Application.DoEvents()

            ' The Integer 0 is stored as the string "0". If the material row is not found, the
            ' subgroup query then looks for CD_SUBGRUPO = 0.
            Dim Cd_SubGrupo As String = 0

            Produto = txt_Produto.Text

            ' A non-numeric product skips every lookup, and the status still ends as "Pronto.".
            If IsNumeric(Produto) Then

                Dim TbMateriais_CME_Empresa As Recordset

                TbMateriais_CME_Empresa = New Recordset

                With TbMateriais_CME_Empresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Split As String()

                    ' Splitting on "." detects a dotted code. "1.234.567" gives three parts, so
                    ' all dots are removed to give 1234567. "12.5" gives two parts and is kept as
                    ' typed. The result feeds the company and material queries.
                    Split = Produto.Split(".")

                    If Split.Length > 2 Then
                        Produto = Produto.Replace(".", "")
                    End If

                    'VERIFICA SE EXISTE CME - 2 CASAS, 1 PARA DUF E OUTRA PARA FUF...
                    Sql_Aux = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                              "FROM DBO.SEL_MATERIAIS_CME_EMPRESA " &
                              "WHERE CD_MATERIAL = " & Produto &
                              " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMateriais_CME_Empresa, Sql_Aux)
                    Sql_Aux = String.Empty

                    If .RecordCount > 0 Then
                        ' Equal UF for the entity and the branch selects the DUF columns,
                        ' otherwise the FUF columns. The same choice is repeated for every source.
                        ' If the chosen column is not numeric, the next source is tried even when
                        ' the other column holds a code.
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value

                                ' The TAB moves focus past the CME field only when it is editable
                                ' and ValidaExisteItensAImportarArquivo returns False.
                                If txt_CME.Enabled = True AndAlso Not ValidaExisteItensAImportarArquivo() Then
                                    SendKeys.Send("{TAB}")
                                End If

                                ' Only this company-level source clears txt_DescCampo; the later
                                ' sources leave it unchanged.
                                txt_DescCampo = ""

                                .Close()
                                TbMateriais_CME_Empresa = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value

                                If txt_CME.Enabled = True AndAlso Not ValidaExisteItensAImportarArquivo() Then
                                    SendKeys.Send("{TAB}")
                                End If

                                txt_DescCampo = ""

                                .Close()
                                TbMateriais_CME_Empresa = Nothing

                                Exit Sub
                            End If

                        End If
                    End If
                    ' Reached when the company view has no row or no numeric code for the chosen
                    ' UF case, so the material's own defaults are tried next.
                    Fechar_Recordset(TbMateriais_CME_Empresa)
                    TbMateriais_CME_Empresa = Nothing
                End With

                Dim TbMateriais As Recordset

                TbMateriais = New Recordset

                With TbMateriais
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql_Aux = "SELECT CD_CME_DUF, " &
                              "CD_CME_FUF, " &
                              "DS_CME_DUF, " &
                              "DS_CME_FUF, " &
                              "CD_SUBGRUPO " &
                              "FROM DBO.SEL_MATERIAIS " &
                              "WHERE CD_MATERIAL = " & Produto

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMateriais, Sql_Aux)
                    Sql_Aux = String.Empty

                    If .RecordCount > 0 Then

                        ' Captured before the CME check so that the subgroup query below can use
                        ' it if the material has no usable code.
                        Cd_SubGrupo = .Fields("CD_SUBGRUPO").Value

                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value

                                If txt_CME.Enabled = True AndAlso Not ValidaExisteItensAImportarArquivo() Then
                                    SendKeys.Send("{TAB}")
                                End If

                                .Close()
                                TbMateriais = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value

                                If txt_CME.Enabled = True AndAlso Not ValidaExisteItensAImportarArquivo() Then
                                    SendKeys.Send("{TAB}")
                                End If

                                .Close()
                                TbMateriais = Nothing

                                Exit Sub
                            End If
                        End If
                    End If
                    ' The variable is reassigned a fresh Recordset for the subgroup query instead
                    ' of declaring another.
                    Fechar_Recordset(TbMateriais)
                End With

                TbMateriais = New Recordset

                With TbMateriais
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Third source: the defaults of the material's subgroup, using Cd_SubGrupo
                    ' from the material query.
                    Sql_Aux = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                              "FROM DBO.SEL_MATERIAIS_SUBGRUPO " &
                              "WHERE CD_SUBGRUPO = " & Cd_SubGrupo

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMateriais, Sql_Aux)
                    Sql_Aux = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value

                                If txt_CME.Enabled = True AndAlso Not ValidaExisteItensAImportarArquivo() Then
                                    SendKeys.Send("{TAB}")
                                End If

                                .Close()
                                TbMateriais = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value

                                If txt_CME.Enabled = True AndAlso Not ValidaExisteItensAImportarArquivo() Then
                                    SendKeys.Send("{TAB}")
                                End If

                                .Close()
                                TbMateriais = Nothing

                                Exit Sub
                            End If
                        End If
                    End If
                    Fechar_Recordset(TbMateriais)
                    TbMateriais = Nothing
                End With

                ' Last source: the defaults of the current branch, Codigo_Filial. This step never
                ' sends a TAB.
                Dim TbEMPRESAS_FILIAIS As Recordset

                TbEMPRESAS_FILIAIS = New Recordset

                With TbEMPRESAS_FILIAIS
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql_Aux = "SELECT CD_CME_DUF, " &
                              "CD_CME_FUF, " &
                              "DS_CME_DUF, " &
                              "DS_CME_FUF " &
                              "FROM DBO.SEL_EMPRESAS_FILIAIS " &
                              "WHERE CD_FILIAL = " & Codigo_Filial

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbEMPRESAS_FILIAIS, Sql_Aux)
                    Sql_Aux = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                lbl_CME.Text = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbEMPRESAS_FILIAIS = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                lbl_CME.Text = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbEMPRESAS_FILIAIS = Nothing

                                Exit Sub
                            End If
                        End If
                    End If
                    ' When none of the four sources yields a numeric code, txt_CME and lbl_CME
                    ' keep whatever they held before.
                    Fechar_Recordset(TbEMPRESAS_FILIAIS)
                    TbEMPRESAS_FILIAIS = Nothing
                End With

            End If

            st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the discount limits of the payment form typed on frm_Pedidos; only forms with
    ''' X_SOMENTE_VENDA = 1 are found. With neither flag set, it applies the maximum percentage as
    ''' the item discount. With a flag set, it checks the typed value or percentage against the
    ''' limit and asks for authorisation when the limit is exceeded.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False, Optional X_Verifica_Percentual As Boolean = False)

        Try

            If Not IsNumeric(frm_Pedidos.txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()

            Dim TbFrPagto As Recordset

            TbFrPagto = New Recordset

            Dim Sql_Aux As String = ""

            With TbFrPagto
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Sql_Aux = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO " &
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                          "WHERE CD_FORMA_PAGAMENTO = " & frm_Pedidos.txt_FrPagto.Text &
                          " AND (X_SOMENTE_VENDA = 1)"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFrPagto, Sql_Aux)
                Sql_Aux = String.Empty

                ' If the payment form is not found or is not sales-only, nothing is changed and
                ' Formata_Campos is not called.
                If .RecordCount > 0 Then

                    If Not X_Verifica_Valor And Not X_Verifica_Percentual Then

                        ' Example: PR_MAXIMO_DESCONTO 5 and ed_VlTotal 200 give txt_VlDesconto =
                        ' 200 * (5 / 100) = 10. A maximum of zero or less sets the value to 0.
                        txt_PrDesconto.Text = .Fields("PR_MAXIMO_DESCONTO").Value

                        If CType(txt_PrDesconto.Text, Double) > 0 Then
                            txt_VlDesconto.Text = CType(ed_VlTotal.Text, Double) * (CType(txt_PrDesconto.Text, Double) / 100)
                        Else
                            txt_VlDesconto.Text = 0
                        End If

                    End If

                    ' Once X_Autorizou_Credito is True, neither limit check runs.
                    If Not X_Autorizou_Credito Then
                        If X_Verifica_Valor Then
                            ' A configured maximum value of zero or less is not enforced.
                            If CType(.Fields("VL_MAXIMO_DESCONTO").Value, Double) > 0 Then
                                If CType(txt_VlDesconto.Text, Double) > CType(.Fields("VL_MAXIMO_DESCONTO").Value, Double) Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    ' frm_Chamou is set with the "_Desconto" suffix before the
                                    ' authorisation form opens. X_Autorizou_Credito is read again
                                    ' once it returns, to decide between refusing and accepting.
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        ' On refusal, an error icon is placed on the field, both
                                        ' discount fields are zeroed and focus returns to the
                                        ' value.
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        ' On authorisation, the error icon is cleared by passing
                                        ' an empty message.
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If

                        ' Both checks can run in one call. If the value check has already zeroed
                        ' the fields, the percentage check then compares 0 and does not fire.
                        If X_Verifica_Percentual Then
                            ' A configured maximum percentage of zero or less is not enforced.
                            If CType(.Fields("PR_MAXIMO_DESCONTO").Value, Double) > 0 Then
                                If CType(txt_PrDesconto.Text, Double) > CType(.Fields("PR_MAXIMO_DESCONTO").Value, Double) Then
                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_PrDesconto.Focus()
                                    Else
                                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Runs whenever the payment form row was found, whatever the flags and
                    ' outcome.
                    Call Formata_Campos()

                End If

                .Close()
                TbFrPagto = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Releases the three form-level recordsets, closing each only when it is open, and then calls
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbOrcamentosItens.State = ObjectStateEnum.adStateOpen Then TbOrcamentosItens.Close()
            TbOrcamentosItens = Nothing

            If TbOrcamentos_Total.State = ObjectStateEnum.adStateOpen Then TbOrcamentos_Total.Close()
            TbOrcamentos_Total = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each configured key pressed without Shift triggers one form action; with Shift held, none of
    ''' them fire. e.Handled is left False, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Novo runs first and focus moves to the product afterwards, while Cancelar below
                ' moves focus before it runs.
                Call Me.Novo(0)
                If txt_Produto.Enabled Then txt_Produto.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Me.GravarItens()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Me.Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Me.Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Call Me.Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table name and the view name for the information display.
                Call Informacao_Tabelas(Me, "TBL_PEDIDOS_ITENS", "SEL_PEDIDOS_ITENS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
