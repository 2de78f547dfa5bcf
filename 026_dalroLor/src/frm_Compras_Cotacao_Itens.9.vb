' Event handlers for the item panel of a purchase quotation form, a partial class, covering
' currency conversion of the unit price, lookups of management account, cost centre and service
' order codes, item deletion, and spreadsheet import. Each code field follows the same path: the
' numeric-only KeyPress filter, a search key or button that opens a lookup form, and a Validating
' handler that queries a database view through the shared ConexaoBd.CnBanco connection and fills a
' description label. Lookup and registration forms talk back through globals in Variaveis
' (frm_Nome, frm_Chamou, Codigo_Pesquisado, txt_Provider), so those must be set before the other
' form opens.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Servico.ImportacaoCotacaoCompras
Imports System.IO

Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts a unit price typed in a foreign currency into the local unit price field, using the
    ''' form's Vl_Ultima_Cotacao rate.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, the handler returns without converting
            ' or formatting. The same guard opens every Validating handler in this file.
            If txt_VlUnitario_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                ' The text is converted to a number implicitly before multiplying, and the product
                ' is written back as text. For example, 2 with a rate of 5.25 gives 10.5.
                txt_VlUnitario.Text = txt_VlUnitario_Moeda.Text * Vl_Ultima_Cotacao
                ' Only a numeric entry clears the error icon. Non-numeric text leaves any existing
                ' error in place, and the local price is left unchanged.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs for numeric and non-numeric input alike, so the fields are reformatted after
            ' every validation that passes the guard.
            Formata_Campos()

        Catch ex As Exception
            ' Errors are passed to the shared handler with the current method name added, so the
            ' report shows which event failed. Every Try block here does the same.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_ST_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_ST.GotFocus
        Procedures.ComFocus(Me, txt_AliquotaICMS_ST, "Aliquota de ICMS ST.", 0)
    End Sub

    Private Sub txt_AliquotaICMS_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaICMS_ST.KeyPress
        ' The pressed key is swapped for the character returned by Funcoes.NumerosD. The active
        ' control's current text is passed as well, so the filter can depend on what is already
        ' typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_ST_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_ST.LostFocus
        Call Procedures.SemFocus(Me, txt_AliquotaICMS_ST, 1)
    End Sub

    ''' <summary>
    ''' Does no lookup. It only reformats the fields after an ICMS ST rate is entered.
    ''' </summary>
    Private Sub txt_AliquotaICMS_ST_Validating(sender As Object, e As CancelEventArgs) Handles txt_AliquotaICMS_ST.Validating

        Try

            If txt_AliquotaICMS_ST.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Procedures.ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call Procedures.SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown

        Try

            ' Pressing the key configured in Variaveis.Cd_Campo_Pesq opens the same search as the
            ' button next to the field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Gerencial_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Although named for another field, this handler is attached to txt_Conta_Gerencial.KeyPress
    ''' and filters its keys through Funcoes.Numeros.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed management account for the current company and shows its description. It
    ''' can also pre-fill the cost centre linked to that account.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating

        Try

            If txt_Conta_Gerencial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                ' Lets the status bar message paint before the synchronous query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim Sql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CLng with the invariant culture turns the text into a plain integer literal
                    ' before it is concatenated. Only active accounts (X_ATIVO = 1) of
                    ' Variaveis.Codigo_Empresa match.
                    Sql = "SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL " &
                          "WHERE CD_CONTA_GERENCIAL = " & CLng(txt_Conta_Gerencial.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"

                    ' A client-side cursor was set above, so RecordCount below holds the real row
                    ' count rather than -1.
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the field until a valid code is
                        ' entered or the field is cleared.
                        e.Cancel = True
                    Else
                        ' A synthetic account ("S") is rejected by clearing the field and label.
                        ' Cancel is not set, so focus may still leave the now-empty field.
                        If .Fields("X_TIPO_CONTA").Value = "S" Then
                            MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            lbl_Conta_Gerencial.Text = ""
                            txt_Conta_Gerencial.Text = ""

                            ' The recordset is closed here because Exit Sub skips the Close at the
                            ' end of the With block.
                            .Close()
                            Exit Sub

                        End If

                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value

                        ' The cost centre is pre-filled only when the user has not already typed a
                        ' numeric code, so an explicit choice is never overwritten. The label is
                        ' set directly, without running the cost centre validation.
                        If Not IsNumeric(txt_Centro_Custo.Text) Then
                            If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then
                                txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                            End If

                            If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then
                                lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                        End If

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                ' Non-numeric input, including an empty field, clears the description and any
                ' error instead of cancelling.
                lbl_Conta_Gerencial.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the management account registration form modally and, after it closes, validates
    ''' whatever code it left in the field.
    ''' </summary>
    Private Sub lkb_Conta_Gerencial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Conta_Gerencial.LinkClicked
        ' The "CHAMOU_CADASTRO" marker and the caller's name tell the registration form it was
        ' opened from here.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        ' Codigo_Pesquisado is written only for a numeric entry. Otherwise the global keeps
        ' whatever value it held before.
        If IsNumeric(txt_Conta_Gerencial.Text) Then
            Variaveis.Codigo_Pesquisado = txt_Conta_Gerencial.Text
        End If
        ' The current error text is saved before the modal form runs, so it can be restored
        ' afterwards.
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Conta_Gerencial))

        Procedures.CentraMDIFilho_Modal(frm_Plano_Contas_Gerencial)

        ' If the field holds the txt_DescCampo value after the form closes, the saved error is put
        ' back and no validation runs.
        If txt_Conta_Gerencial.Text = Variaveis.txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If IsNumeric(txt_Conta_Gerencial.Text) Then
            ' Validation is called directly with a fresh CancelEventArgs, so any Cancel it sets is
            ' ignored here. Only the label and error icon update.
            txt_Conta_Gerencial_Validating(Me, New System.ComponentModel.CancelEventArgs())
            txt_Conta_Gerencial.Focus()
        End If

    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click

        Try

            Variaveis.frm_Nome = Me.Name

            ' Sets frm_Nome first so the search form knows which form called it.
            Call Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Procedures.ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call Procedures.SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Centro_Custo_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the management account validation but against the cost centre view. It has no
    ''' active-record filter.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try

            If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                Application.DoEvents()

                Dim Sql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " &
                          "WHERE CD_CENTRO_CUSTO = " & CLng(txt_Centro_Custo.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code keeps focus in the field, as for the management account.
                        e.Cancel = True
                    Else
                        ' A synthetic centre ("S") is cleared without cancelling, mirroring the
                        ' account rule.
                        If .Fields("X_TIPO_CONTA").Value = "S" Then
                            MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            lbl_Centro_Custo.Text = ""
                            txt_Centro_Custo.Text = ""

                            .Close()
                            Exit Sub
                        End If

                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try

            Variaveis.frm_Nome = Me.Name

            ' The second argument names the registration form that is tied to this search.
            Call Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the management account link: it sets the globals, saves the error text, opens the
    ''' cost centre form modally, then restores the error or revalidates.
    ''' </summary>
    Private Sub lkb_Centro_Custo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Centro_Custo.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(txt_Centro_Custo.Text) Then
            Variaveis.Codigo_Pesquisado = txt_Centro_Custo.Text
        End If
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Centro_Custo))

        Procedures.CentraMDIFilho_Modal(frm_Centro_Custos)

        If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If IsNumeric(txt_Centro_Custo.Text) Then
            txt_Centro_Custo_Validating(Me, New System.ComponentModel.CancelEventArgs())
            txt_Centro_Custo.Focus()
        End If

    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try

            ' Deletes the selected item by sending the keystroke configured in
            ' Variaveis.Cd_Excluir back to the form. Funcoes.Busca_Descricao_Tecla turns the key
            ' code into the braced SendKeys name, so the normal delete-key path does the work.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After the multiple-deletion dialog closes, the grid, the current item, freight and quotation
    ''' totals are refreshed in that order, then the panel is reset.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click

        Try

            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' Reloads the grid from the database, because the dialog may have removed rows.
            Call Carrega_Grid_Itens()

            Call Atualiza_Item()

            ' When Verifica_Frete returns True, freight and other charges are zeroed both in
            ' TBL_COMPRAS_COTACAO and in the parent form's text boxes, so they stay in step.
            If Verifica_Frete() = True Then
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET VL_FRETE = 0, VL_OUTRAS = 0 WHERE CD_COTACAO = " & CLng(ed_Cotacao.Text).ToString(Globalization.CultureInfo.InvariantCulture))
                ' Written as "0,00" with a comma as the decimal separator, matching the parent
                ' form's formatting.
                frm_Compras_Cotacao.txt_VlFrete_NF.Text = "0,00"
                frm_Compras_Cotacao.txt_VlOutras.Text = "0,00"
            End If

            ' The stored procedure recalculates the quotation totals for the code shown on the
            ' parent form. It must run before Carrega_Totais_Itens reads them back.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_COTACAO " & CLng(frm_Compras_Cotacao.lbl_Cod.Text).ToString(Globalization.CultureInfo.InvariantCulture))

            Call Carrega_Totais_Itens()

            ' Novo(2) returns the item panel to its new-entry state after the deletion.
            Call Novo(2)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.GotFocus
        Procedures.ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.LostFocus
        Call Procedures.SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ordem_Servico.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Ordem_Servico_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only service orders with CD_STATUS = 1. The label shows the client name followed by
    ''' the issue date.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ordem_Servico.Validating

        Try

            If txt_Ordem_Servico.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Ordem_Servico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                Application.DoEvents()

                Dim Sql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The order code is made numeric through CLng before it is concatenated into
                    ' the filter.
                    Sql = "SELECT CD_CLIENTE, DS_CLIENTE, DT_EMISSAO FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & CLng(txt_Ordem_Servico.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " " &
                          "AND (CD_STATUS = 1) "

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE").Value & " " & .Fields("DT_EMISSAO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Ordem_Servico.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Servico.Click
        Try

            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Imports quotation items from a spreadsheet the user picks. Unknown product codes are listed
    ''' and the user is asked before any rows are inserted.
    ''' </summary>
    Private Sub ImportarArquivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarArquivoToolStripMenuItem.Click

        Dim caminhoArquivo As String

        Dim caixaSelecionarArquivos As New OpenFileDialog

        Try

            caixaSelecionarArquivos.Title = "Selecione o Documento"
            caixaSelecionarArquivos.InitialDirectory = "C:\"
            ' The filter allows both .xls and .xlsx workbooks.
            caixaSelecionarArquivos.Filter = "Excel Worksheets|*.xls;*.xlsx"

            ' Cancelling the dialog leaves the method. The Finally block still disposes the
            ' dialog.
            If caixaSelecionarArquivos.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            caminhoArquivo = New FileInfo(caixaSelecionarArquivos.FileName).FullName

            ' The importer receives the full file path, the quotation code from ed_Cotacao and the
            ' current user code, each converted with CInt.
            Dim importacao = New ImportacaoExcel(caminhoArquivo, CInt(ed_Cotacao.Text), CInt(Variaveis.Codigo_Usuario))
            Dim msg As String = $"Os seguintes códigos de produtos não foram encontrados no sistema e não serão importados:{vbNewLine}{String.Join(vbNewLine, importacao.ProdutosNaoCadastrados)}{vbNewLine}Deseja prosseguir?"
            ' The prompt appears only when some product codes are unknown. Choosing Cancel stops
            ' before Inserir, so nothing is written.
            If importacao.ProdutosNaoCadastrados.Count > 0 AndAlso MsgBox(msg, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            ' Inserts the items. Products listed in the message above are not imported.
            importacao.Inserir()
            MsgBox("Produtos importados com sucesso", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Only the totals are reloaded after the import.
            Carrega_Totais_Itens()
            Dim itens = importacao.CompraCotacaoItens

        Catch ex As Exception
            ' An error reporting that the OLE DB provider is not registered gets a message about
            ' installing the database engine the import needs. Any other error goes to the shared
            ' handler.
            If ex.Message.Contains("O provedor 'Microsoft.ACE.OLEDB.12.0' não está registrado na máquina local") Then
                MsgBox($"Para a importação é necessário a instalação da ferramenta Microsoft Access Database Engine.{vbNewLine}Acesse o link: https://download.microsoft.com/download/3/5/c/35c84c36-661a-44e6-9324-8786b8dbe231/accessdatabaseengine.exe", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            End If
        Finally
            ' Runs on every exit path, including the early Exit Sub calls, so the dialog is always
            ' released.
            caixaSelecionarArquivos.Dispose()
        End Try

    End Sub

End Class
