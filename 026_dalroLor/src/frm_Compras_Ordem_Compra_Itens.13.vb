' Handles the item-entry fields of the purchase order item form: unit of conversion, discount
' percentage and value, stock nature code, delivery date and service order, plus the lookup, cost,
' delete and recent-purchases actions. Most code fields follow one pattern: GotFocus and LostFocus
' call ComFocus and SemFocus, KeyPress filters keys, the configured lookup key forwards to the
' matching button, and Validating queries the database and then fills a description label or shows
' an error and cancels. Before a lookup or detail form opens, the code writes Variaveis.frm_Nome
' or Variaveis.frm_Chamou. The two discount fields recompute each other from ed_VlTotal.
' Exceptions go to Trata_Erros together with the current method name.
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    'Variáveis da Tela

    Private Sub btn_Conta_Gerencial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial.Click

        ' Any failure while opening the lookup is reported through Trata_Erros instead of escaping
        ' the click handler.
        Try
            Variaveis.frm_Nome = Me.Name


            ' No follow-up recalculation runs after this lookup, unlike the unit and stock nature
            ' buttons.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_TabelaPreco_Click(sender As System.Object, e As System.EventArgs) Handles btn_TabelaPreco.Click

        ' The price table lookup only opens once a numeric product code is present. This handler
        ' has no Try block, so an exception raised by the lookup or the revalidation is not caught
        ' here.
        If IsNumeric(txt_Produto.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)
            ' The unit price validation is run directly with a new CancelEventArgs, so the price
            ' picked in the lookup is rechecked at once. Any Cancel it sets is ignored here.
            Dim e_ As New System.ComponentModel.CancelEventArgs()
            ' The validation runs before Formata_Campos, so the fields are formatted after the
            ' price has been rechecked.
            txt_VlUnitario_Validating(Me, e_)
            Formata_Campos()
        End If

    End Sub

    Private Sub txt_Unidade_Conversao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Unidade_Conversao.GotFocus

        ComFocus(Me, txt_Unidade_Conversao, "Código da Unidade.", 0)

    End Sub

    Private Sub txt_Unidade_Conversao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Unidade_Conversao.LostFocus

        SemFocus(Me, txt_Unidade_Conversao, 1)

    End Sub

    Private Sub txt_Unidade_Conversao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Unidade_Conversao.KeyDown

        Try

            ' Pressing the configured lookup key opens the same lookup as the button. The
            ' KeyEventArgs can be passed on because it derives from EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Unidade_Conversao_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Unidade_Conversao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade_Conversao.KeyPress

        ' The typed character's code goes through Numeros, and the key is replaced by whatever
        ' character code comes back.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Unidade_Conversao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_Conversao.Validating

        Try

            ' An empty unit is accepted and not cancelled: the error icon is cleared and the
            ' conversion is recomputed without a unit.
            If Trim(txt_Unidade_Conversao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Conversao_Unidade()
                Exit Sub
            ElseIf txt_Unidade_Conversao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Unidade_Conversao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."

                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query runs.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset

                With Rst


                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero check below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Comando As String

                    Comando = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & txt_Unidade_Conversao.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)

                    Comando = String.Empty

                    ' No matching unit code shows the error icon, and e.Cancel keeps focus in the
                    ' field until it is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else


                        ' The unit description goes into the label before Conversao_Unidade runs
                        ' on the accepted code.
                        lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        Conversao_Unidade()


                    End If

                    ' The recordset is closed before its reference is dropped, on both the found
                    ' and the not-found paths.
                    .Close()
                    Rst = Nothing

                End With

            Else
                ' Non-numeric text resets the conversion factor and both converted labels to zero
                ' and clears the unit description, leaving nothing converted.
                Nr_Fator_Conversao = 0
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_Unidade_Conversao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Unidade_Conversao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Unidade_Conversao.Click

        Try
            Variaveis.frm_Nome = Me.Name & "_Unidade"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
            Call Conversao_Unidade()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto.GotFocus

        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)

    End Sub

    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_PrDesconto.KeyDown

        ' Only the Enter key triggers the check here; leaving the field by other means is covered
        ' by the Validating handler.
        If e.KeyCode = Keys.Enter Then
            Call Formata_Campos()

            ' The text is compared with 100 as a number, so 150 resets both discount fields to 0
            ' and keeps focus in the percentage field.
            If txt_PrDesconto.Text > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total",
                                     MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Call Formata_Campos()
            End If
        End If

    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        ' NumerosD also receives the active control's current text, so the filter can take into
        ' account what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto.LostFocus

        SemFocus(Me, txt_PrDesconto, 1)

    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        ' Text equal to Variaveis.txt_DescCampo is left alone, with no recalculation.
        If Not txt_PrDesconto.Text = Variaveis.txt_DescCampo Then
            Call Formata_Campos()
            ' A percentage above 100 is reset to 0 but does not cancel validation, so the value
            ' field below becomes 0.
            If txt_PrDesconto.Text > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total",
                                     MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
            End If
            ' The discount value is derived from the total: for a total of 200 and 10 percent, the
            ' value becomes 200 * (10 / 100) = 20.
            txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)
            Call Formata_Campos()
        End If

    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.GotFocus

        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)

    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.LostFocus

        SemFocus(Me, txt_VlDesconto, 1)

    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating

        If Not txt_VlDesconto.Text = Variaveis.txt_DescCampo Then
            Call Formata_Campos()
            ' Both texts are converted with CDbl so the comparison is numeric. A discount larger
            ' than the total resets both discount fields to 0 and returns focus to the value
            ' field.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total",
                                MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Call Formata_Campos()
                Exit Sub
            Else
                ' The percentage is derived back from the value: a discount of 25 on a total of
                ' 200 gives 25 / 200 * 100 = 12.5. A zero total gives 0.0 and avoids dividing by
                ' zero.
                txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, txt_VlDesconto.Text / ed_VlTotal.Text * 100)
            End If
            Call Formata_Campos()
        End If

    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME.GotFocus

        ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)

    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus

        SemFocus(Me, txt_CME, 1)

    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown

        Try

            ' The lookup key opens the stock nature search, the same as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating

        Try


            ' Unlike the unit field, an empty code is not handled separately here. It fails
            ' IsNumeric and falls into the branch that clears the label.
            If txt_CME.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."

                Application.DoEvents()

                Dim Rst As New ADODB.Recordset

                With Rst


                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Comando As String

                    ' Variaveis.Codigo_Usuario is tested as a Boolean, so any non-zero user code
                    ' enables the access-controlled queries below. A zero code uses the plain
                    ' query.
                    If Variaveis.Codigo_Usuario Then
                        ' When Usa_Controle_Natureza_Estoque is 0, no access table is joined and
                        ' any active stock nature of the company with CD_TRANSACAO = 1 is
                        ' accepted.
                        If Usa_Controle_Natureza_Estoque = 0 Then
                            Comando = "SELECT DS_CME, DS_SITTRIBUTARIA, X_INFORMAR_CONTA_CTB_ENTRADAS FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' A numeric group code restricts the lookup to natures granted to the
                            ' user's group. Otherwise the grants for the individual user are used.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                Comando = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.DS_SITTRIBUTARIA, " &
                                      "dbo.TBL_CME.X_INFORMAR_CONTA_CTB_ENTRADAS, dbo.TBL_CME.X_II " &
                                      "FROM dbo.TBL_CME INNER JOIN " &
                                      "dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_CME.X_ATIVO  = 1) AND " &
                                      "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND " &
                                      "(CD_TRANSACAO = 1) AND " &
                                      "(dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                Comando = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.DS_SITTRIBUTARIA, " &
                                      "dbo.TBL_CME.X_INFORMAR_CONTA_CTB_ENTRADAS, dbo.TBL_CME.X_II " &
                                      "FROM dbo.TBL_CME INNER JOIN " &
                                      "dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_CME.X_ATIVO  = 1) AND " &
                                      "(dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND " &
                                      "(CD_TRANSACAO = 1) AND " &
                                      "(dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"

                            End If
                        End If
                    Else
                        ' Every query variant filters on X_ATIVO = 1, CD_TRANSACAO = 1 and the
                        ' current company, so a code outside those rules is reported as not found.
                        Comando = "SELECT DS_CME, DS_SITTRIBUTARIA, X_INFORMAR_CONTA_CTB_ENTRADAS FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)

                    Comando = String.Empty

                    ' When access control is active, a code the user or group has no grant for
                    ' also returns zero rows, so it gets the same not-found error and cancel.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value
                        ' A null tax situation column is shown as "CST: ---" instead of
                        ' concatenating a DBNull.
                        If Not IsDBNull(.Fields("DS_SITTRIBUTARIA").Value) Then
                            lbl_CST.Text = "CST: " & .Fields("DS_SITTRIBUTARIA").Value
                        Else
                            lbl_CST.Text = ("CST: ---")
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Taxes are reloaded only after a stock nature code has been accepted.
                        Get_Impostos(True)
                    End If

                    .Close()
                    Rst = Nothing

                End With

            Else
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_CME_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME.Click

        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
            ' Taxes are reloaded after the lookup form returns, whatever was chosen in it.
            Call Get_Impostos(True)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEntrega.GotFocus

        ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)

    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEntrega.LostFocus

        SemFocus(Me, txt_DtEntrega, 1)

    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating

        Try
            ' An empty delivery date is allowed. Only non-blank text is checked by Format_Data,
            ' and a False result cancels so focus stays in the field.
            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Ordem_Servico.GotFocus

        ' This field passes 1 to ComFocus where the other fields here pass 0.
        ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)

    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Ordem_Servico.LostFocus

        SemFocus(Me, txt_Ordem_Servico, 1)

    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Servico.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Ordem_Servico_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Ordem_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Servico.Validating

        Try
            ' Text equal to Variaveis.txt_DescCampo skips the lookup.
            If txt_Ordem_Servico.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Ordem_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Comando As String

                    ' Only service orders with CD_STATUS = 1 are accepted. An order with any other
                    ' status is reported as not found.
                    Comando = "SELECT CD_CLIENTE, DS_CLIENTE, DT_EMISSAO FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & txt_Ordem_Servico.Text & " AND (CD_STATUS = 1) "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins the client name and the emission date with a space.
                        lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE").Value & " " & .Fields("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Ordem_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ordem_Servico_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ordem_Servico.Click

        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads up to 500 earlier purchase records of the given product from the supplier on the
    ''' purchase order form, newest first, into dgv_UltimaCompra.
    ''' </summary>
    Private Sub Carrega_Grid_Ultimas_Compras(ByVal Cod_Produto As String)

        Try

            ' Each guard returns quietly: no numeric product, a hidden details tab, or no numeric
            ' supplier on the parent form leaves the grid unchanged.
            If Not IsNumeric(Cod_Produto) Then Exit Sub

            If tab_Detalhes.Visible = False Then
                Exit Sub
            End If

            ' The supplier code is read from frm_Compras_Ordem_Compra, so that form must already
            ' hold a numeric supplier.
            If Not IsNumeric(frm_Compras_Ordem_Compra.txt_Fornecedor.Text) Then
                Exit Sub
            End If

            Dim Ds_Grid = New DataSet
            Dim Mst_Grid = New BindingSource
            Dim Comando As String

            Comando = "SELECT TOP 500 * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ULTIMAS_COMPRAS WHERE (CD_MATERIAL = " & Cod_Produto & ") AND " &
                "(CD_ENTIDADE = " & frm_Compras_Ordem_Compra.txt_Fornecedor.Text & ") ORDER BY DT_EMISSAO DESC"

            ' This status bar belongs to this form, not to frm_Principal as in the validation
            ' handlers.
            st_Status.Text = "Aguarde... Pesquisando Última Compra."

            Application.DoEvents()

            Set_Data_Pesquisa(Comando, Ds_Grid, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ULTIMAS_COMPRAS", 0)

            Mst_Grid.DataSource = Ds_Grid
            ' The table name passed to Set_Data_Pesquisa must match the one read here, or the
            ' Tables lookup returns nothing and the assignment fails into the Catch.
            Mst_Grid.DataMember = Ds_Grid.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_ULTIMAS_COMPRAS").TableName

            dgv_UltimaCompra.DataSource = Mst_Grid

            If dgv_UltimaCompra.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' With rows present, the first row is selected. Because of the descending date
                ' order, that is the most recent purchase.
                dgv_UltimaCompra.Rows(0).Selected = True
            End If

            Comando = String.Empty

            ' "Pronto." replaces the waiting message only when rows were found. Otherwise "Nenhum
            ' Registro Localizado." stays.
            If dgv_UltimaCompra.RowCount > 0 Then st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Custos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Custos.Click

        Try

            ' Cost breakdown only opens when lbl_ID holds a numeric item ID.
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub

            ' This sets Variaveis.frm_Chamou, not frm_Nome as the lookup buttons do, before the
            ' detail form opens.
            Variaveis.frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Item.Click

        Try
            ' Instead of deleting directly, the button sends the configured delete key, wrapped in
            ' braces as SendKeys expects, so the keyboard handling for that key performs the
            ' deletion.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
