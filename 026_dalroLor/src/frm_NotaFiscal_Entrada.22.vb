' Handles the field and button events of an incoming invoice form: focus hints, digit-only key
' filtering, code lookups against database tables, and an import that builds an invoice header and
' its items from a purchase order. Each lookup opens an ADODB recordset on the shared connection
' CnBanco, shows the found description in a label and sets or clears an icon on the main form's
' ErrorProvider, cancelling validation when no row matches. Buttons that open dependent screens
' act only once lbl_Cod holds a numeric code, the state the save paths below check for after
' Gravar. The import calls the purchase-order picker, then Novo, Gravar and Localizar in that
' order. Every handler with a Try passes failures to Trata_Erros together with its own method
' name.
Imports System.ComponentModel
Imports ADODB
Imports Microsoft.VisualBasic.ApplicationServices
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty entry date only shows the required-field icon and does not cancel validation. A
    ''' non-empty date must pass Format_Data before the currency quote is fetched.
    ''' </summary>
    Private Sub txt_DtEntrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrada.Validating
        Try
            If txt_DtEntrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "A Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Whitespace-only text such as "  " is not equal to "", so it reaches this branch,
                ' but Trim makes it "" here, so Format_Data is skipped and Get_Cotacao_Moeda still
                ' runs.
                If Trim(txt_DtEntrada.Text) <> "" Then
                    If Not Format_Data(txt_DtEntrada, txt_DtEntrada.Text) Then
                        ' Cancelling keeps focus in the field, and Exit Sub stops an invalid date
                        ' from reaching the quote lookup.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                Get_Cotacao_Moeda()
            End If
        Catch ex As Exception
            ' The handler's name is appended so the logged message shows which event failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRecebimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.GotFocus
        ComFocus(Me, txt_DtRecebimento, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.LostFocus
        SemFocus(Me, txt_DtRecebimento, 1)
    End Sub

    Private Sub txt_DtRecebimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        ' The typed character code goes through Numeros, and whatever code it returns replaces the
        ' key, which is how this field filters its input.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The receipt date is optional. Blank text clears the error icon by passing an empty message,
    ''' while any other text must pass Format_Data or validation is cancelled.
    ''' </summary>
    Private Sub txt_DtRecebimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try
            If Trim(txt_DtRecebimento.Text) <> "" Then
                If Not Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) Then
                    e.Cancel = True
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the observations field saves a new record at once. For an existing record it asks
    ''' for confirmation, but only when the permission row allows changes and btn_Editar is
    ''' disabled. It then may offer to open the item detail screen.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key keeps Enter from adding a line break to the observations
                ' text.
                e.SuppressKeyPress = True
                ' A non-numeric lbl_Cod means no code has been assigned yet. If Gravar still
                ' leaves it non-numeric, the save did not complete and the handler stops here.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    ' X_ALTERAR comes from the TbPermissoes recordset, so a user without it skips
                    ' the save prompt entirely.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then Gravar(0)
                        End If
                    End If
                End If
                ' This test repeats the outer Enter check, so within this branch the tab is always
                ' sent and focus moves on.
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB }")
                ' The item screen is offered only while btn_Salvar is disabled. The key arguments
                ' are passed through as the click handler's EventArgs.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then btn_Detalhamento_Itens_Click(Me, e)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates an invoice from a purchase order. It reads the filial's default import CME, starts a
    ''' new record, copies the order header into the form fields and runs their validations. It then
    ''' saves the header, inserts one item row per order item straight into the items table, and
    ''' reloads the saved record.
    ''' </summary>
    Private Sub Importacao_Dados_Automaticos()
        Try
            Dim Rst As New Recordset
            Dim Sql As String
            Dim dsMater_PI As String
            Dim Cd_Material_PI As Long
            Dim Cd_Filial As Long
            Dim Cd_Ordem_Compra As Long

            frm_Principal.st_Status.Text = "Informe o Número da Ordem de Compra."
            Application.DoEvents()
            ' frm_Nome tells the picker which form called it. txt_Ordem_Compra is read after the
            ' picker closes.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)

            With Rst
                .ActiveConnection = CnBanco
                ' A CursorLocation of 3 is ADODB's client-side cursor, which gives a usable
                ' RecordCount for the checks below.
                .CursorLocation = 3

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CME do Tipo de Documento."
                Application.DoEvents()

                ' A blank or non-numeric filial ends the import quietly, before anything on the
                ' form changes.
                If Not Long.TryParse(Trim(txt_Filial.Text), Cd_Filial) Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' The LEFT JOIN keeps the filial row even when it has no default CME. In that case
                ' the code field is Null and the IsNumeric test below rejects it. Only the parsed
                ' Long value of the filial is placed in the SQL.
                Sql = "SELECT DBO.TBL_EMPRESAS_FILIAIS.CD_CME_PADRAO_IMP_ORDEM_COMPRA, DBO.TBL_CME.DS_CME FROM DBO.TBL_EMPRESAS_FILIAIS LEFT OUTER JOIN DBO.TBL_CME ON DBO.TBL_EMPRESAS_FILIAIS.CD_CME_PADRAO_IMP_ORDEM_COMPRA = DBO.TBL_CME.CD_CME WHERE(DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL = " & Cd_Filial & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = ""

                ' IsNumeric is False for a Null code, which triggers the warning and ends the
                ' import without changes. If no filial row exists at all, reading the field raises
                ' an error that the Catch reports.
                If IsNumeric(Rst.Fields("CD_CME_PADRAO_IMP_ORDEM_COMPRA").Value) Then
                    Cd_Material_PI = Rst.Fields("CD_CME_PADRAO_IMP_ORDEM_COMPRA").Value
                    dsMater_PI = Rst.Fields("DS_CME").Value
                Else
                    MsgBox("Atenção! Cme Padrão de Importação, não Informado no Cadastro da Filial. Operação Cancelada.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                    If Rst.State = 1 Then Rst.Close()
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Importando NF Compra Cab."
                Application.DoEvents()

                ' Novo runs only after the CME check succeeds, so a rejected filial leaves the
                ' current record as it was.
                Novo(0)

                ' The same Recordset object is reused, so it must be closed before the next open.
                If Rst.State = 1 Then Rst.Close()

                If Not Long.TryParse(Trim(txt_Ordem_Compra.Text), Cd_Ordem_Compra) Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                Sql = "SELECT CD_ORDEM_COMPRA, CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, VL_FRETE FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE (CD_ORDEM_COMPRA = " & Cd_Ordem_Compra & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = ""

                ' If the purchase order is not found, the header and items are skipped, and the
                ' method falls through to the reload check and cleanup.
                If .RecordCount > 0 Then
                    'Informa dados carteira e fornecedor no cabecalho
                    txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                    ' Document number, species, series and Sintegra code are fixed defaults rather
                    ' than values taken from the order.
                    txt_Documento.Text = "99999" 'Default
                    txt_Especie.Text = "NF" 'Default
                    txt_Serie.Text = 1 'Default
                    txt_Sintegra.Text = 1
                    txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value 'Seleciona frete selecionado na NFC
                    txt_Frete.Text = .Fields("CD_FRETE").Value

                    'Aciona triggers
                    Dim e As New CancelEventArgs
                    ' The validation handlers are called directly to run their lookups, and all of
                    ' them share one CancelEventArgs. Its Cancel flag is never read afterwards, so
                    ' a failed lookup does not stop the import.
                    txt_Fornecedor_Validating(Me, e)
                    txt_Carteira_Validating(Me, e)
                    txt_FrPagto_Validating(Me, e)
                    txt_Sintegra_Validating(Me, e)

                    txt_Ordem_Compra.Text = .Fields("CD_ORDEM_COMPRA").Value
                    txt_OBS.Text = "Importação via Ordem de Compra."

                    'Salva cabecalho
                    Gravar(0)

                    ' If Gravar does not produce a numeric code, the header was not saved. Items
                    ' are then not inserted, because they need lbl_Cod as their CD_ENTRADA.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        If Rst.State = 1 Then Rst.Close()
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Importando Produtos."

                    If Rst.State = 1 Then Rst.Close()

                    Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, AL_ICMS, AL_IPI, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " & Cd_Ordem_Compra & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = ""

                    If .RecordCount > 0 Then
                        ' Each order item becomes one invoice item. It keeps its item and material
                        ' codes but gets the filial's default CME code and description instead of
                        ' any CME from the order.
                        While Not .EOF

                            ' Text values have their single quotes doubled, and Null descriptions
                            ' become empty strings through the & "" concatenation. Decimal values
                            ' have commas turned into dots, so a quantity shown as 12,5 is written
                            ' to the SQL as 12.5.
                            CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_USUARIO, " &
                    "           CD_USUARIOAT, " &
                    "           CD_ENTRADA, " &
                    "           CD_ITEM, " &
                    "           CD_CME, " &
                    "           CD_MATERIAL, " &
                    "           DS_CME, " &
                    "           DS_MATERIAL, " &
                    "           DS_UNIDADE, " &
                    "           AL_IPI, " &
                    "           AL_ICMS, " &
                    "           NR_QUANTIDADE, " &
                    "           VL_UNITARIO, " &
                    "           VL_TOTAL) VALUES " &
                    "                                    (" & Codigo_Usuario & ", " & Codigo_Usuario & "," & lbl_Cod.Text & ", " &
                    .Fields("CD_ITEM").Value & ", " &
                    Cd_Material_PI & ", " &
                    .Fields("CD_MATERIAL").Value & ", '" &
                    Replace(dsMater_PI, "'", "''") & "', '" &
                    Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', '" &
                    Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                    Replace(.Fields("AL_IPI").Value, ",", ".") & ", " &
                    Replace(.Fields("AL_ICMS").Value, ",", ".") & ", " &
                    Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") & ", " &
                    Replace(.Fields("VL_UNITARIO").Value, ",", ".") & ", " &
                    Replace(.Fields("VL_TOTAL").Value, ",", ".") & ")")

                            .MoveNext()
                        End While
                    End If
                End If
            End With

            ' Localizar reloads the record named by Codigo_Pesquisado, so the form shows the
            ' header and items as stored.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            Cd_Material_PI = 0

            dsMater_PI = String.Empty

            ' A State of 1 means the recordset is still open. This covers paths where the last
            ' query's recordset was not closed earlier.
            If Rst.State = 1 Then Rst.Close()

            Rst = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accounting entries can only be viewed for a record that already has a numeric code.
    ''' </summary>
    Private Sub btn_Detalhamento_IntegraçãoContabil_Click(ByVal sender As System.Object, e As EventArgs) Handles btn_Detalhamento_IntegraçãoContabil.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
        End If
    End Sub

    Private Sub txt_Lista_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lista_Servico.GotFocus
        ComFocus(Me, txt_Lista_Servico, "Código de Tipo de Serviço.", 1)
    End Sub

    Private Sub txt_Lista_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lista_Servico.LostFocus
        SemFocus(Me, txt_Lista_Servico, 1)
    End Sub

    Private Sub txt_Lista_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lista_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lista_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Lista_Servico.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the service-list picker, just as clicking the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Lista_Servico_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lista_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lista_Servico.Validating
        Try
            ' Text equal to txt_DescCampo is left as is, with no lookup and no change to the label
            ' or the error icon.
            If txt_Lista_Servico.Text = txt_DescCampo Then Exit Sub
            ' Only text that IsNumeric accepts is put into the query. Any other text, including an
            ' empty field, takes the Else branch and clears the description.
            If IsNumeric(txt_Lista_Servico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lista Serviço."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "SELECT DS_SERVICO_LISTA FROM DBO.TBL_SERVICOS_LISTA_SERVICOS WHERE CD_LISTA = " & txt_Lista_Servico.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = ""

                    ' An unknown code shows an error and cancels validation, so focus stays until
                    ' the code is corrected or erased.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Lista_Servico.Text = .Fields("DS_SERVICO_LISTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                ' Clearing the label and the icon lets the field be left empty without an error.
                lbl_Lista_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lista_Servico_Click(sender As Object, e As EventArgs) Handles btn_Lista_Servico.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqServicos_Lista_Servicos, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        ' Imported documents belong to a saved record, so the screen opens only when lbl_Cod is
        ' numeric. frm_Chamou identifies the calling form to the detail screen.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' Cost breakdowns, like imported documents, open only for a saved record and receive the
        ' caller's name through frm_Chamou.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Name
            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If

    End Sub

    Private Sub btn_Ajustar_Click(sender As Object, e As EventArgs) Handles btn_Ajustar.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' The string status is compared with numbers, so a status of "2" or "99" blocks
            ' adjustment. Text that cannot be read as a number raises an error, because this
            ' handler has no Try.
            If ed_Status.Text = 2 Or ed_Status.Text = 99 Then Exit Sub
            Centra_Detalhamento_Sem_Maximizar(frm_NotaFiscal_Entrada_Ajuste, 0)
            ' After the adjustment screen is shown, the record is reloaded so any adjusted values
            ' appear on this form.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        End If
    End Sub

    Private Sub txt_ObsSped_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.GotFocus
        ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub

    Private Sub txt_ObsSped_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.LostFocus
        SemFocus(Me, txt_OBSSped, 1)
    End Sub

    Private Sub txt_ObsSped_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ObsSped_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_ObsSped_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same lookup rules as the service list, but looks up TBL_MENSAGENS and shows the
    ''' message text in lbl_OBSSped.
    ''' </summary>
    Private Sub txt_ObsSped_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_OBSSped.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & txt_OBSSped.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = ""

                    ' A missing message code cancels validation and shows the error icon beside
                    ' the field.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                lbl_OBSSped.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ObsSped_Click(ByVal sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            ' The "_Mensagem" suffix on frm_Nome lets the shared picker frm_PesqPadrao, opened for
            ' "frm_Mensagem", know which form and field to fill.
            frm_Nome = Name & "_Mensagem"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The key held in Cd_Campo_Pesq opens the freight picker through btn_Frete_Click.
    ''' </summary>
    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Frete_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
