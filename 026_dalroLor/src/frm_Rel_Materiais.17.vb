' Builds a per-user snapshot of serial numbers still in stock in a temporary table, then opens the
' report filtered to that snapshot. Get_Estoque_Series turns the company, branch and product
' fields into one SQL WHERE clause and clears the user's old rows. It then copies serials from
' seven source views up to the final date, flags serials that left stock, clears that flag for
' serials found in one entry view, deletes flagged rows, and calls Relatorio with the text from
' ObterFiltroRelatorio. Every statement on the temporary table sets or filters CD_USUARIO =
' Codigo_Usuario, so each run touches only that user's rows. The Load handler fills the default
' period, company and branch. The company and branch fields look up their names when validated and
' keep focus on an unknown code.
Imports System.Text
Imports nMivorio.ServicosBancarios
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities


Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole snapshot as one ordered sequence. The clear, the seven inserts, the four exit
    ''' flags, the reset and the final delete must run in this order, because each step works on the
    ''' rows the previous steps left. Status text plus DoEvents lets the main window repaint between
    ''' the long database calls.
    ''' </summary>
    Private Sub Get_Estoque_Series()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Séries."
            System.Windows.Forms.Application.DoEvents()

            ' Gives the clause a fixed start so every later part can begin with " AND ". It also
            ' leaves out rows whose material code is zero or below.
            Dim Filtro As String = "(CD_MATERIAL > 0)"

            ' Company and branch take a list such as "1;2". Empty codes, or a non-numeric
            ' product, add no clause, so all companies, branches or products are included.
            If Trim(ed_Empresa.Text) <> "" Then
                Filtro += " AND " & MontarFiltroCodigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Filtro += " AND " & MontarFiltroCodigos("CD_FILIAL", ed_Filial.Text)
            End If

            ' Only numeric product text is appended, and it is used as typed. For example, "15"
            ' adds " AND (CD_MATERIAL =15)", while "abc" or an empty field adds nothing.
            If IsNumeric(txt_Produto.Text) Then
                Filtro += " AND (CD_MATERIAL =" & txt_Produto.Text & ")"
            End If

            ' The result is appended with no " AND " in front. It has to bring its own connector,
            ' or be empty, for the clause to stay valid SQL.
            Filtro = Filtro + Funcoes.ObterFiltroFilial("CD_FILIAL")

            ' Doubling single quotes keeps the date text inside its SQL literal. Only this final
            ' date limits the rows; txt_DtInicial is not read here, so the snapshot covers every
            ' launch up to that day. Appending " 23:59:00" to a date D gives the cutoff 'D
            ' 23:59:00', so a launch at 23:59:30 on D falls outside.
            Dim Dt_Final As String = txt_DtFinal.Text.Replace("'", "''")

            Call Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            System.Windows.Forms.Application.DoEvents()
            ' Removes only this user's rows from an earlier run. The inserts then start from
            ' empty, and running the report twice doesn't duplicate serials.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Entradas - Compra."
            System.Windows.Forms.Application.DoEvents()
            ' Copies purchase-entry serials. Each insert tags DS_ORIGEM with a fixed code and
            ' stores the view's own document key in CD_LANCAMENTO. All seven share Filtro,
            ' CD_STATUS = 2 and the same date cutoff.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFE',      CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2) AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Entradas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            ' Other issued notes on the entry side, tagged 'NFOE', with CD_NOTA as the launch key.
            ' The last update uses the same view to put serials back in stock.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_NOTA,       CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFOE',     CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2) AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            ' Other notes on the exit side, tagged 'NFOS'. Rows are inserted here even though they
            ' are exits; the updates below decide which serials stay.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_NOTA,       CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFOS',     CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2) AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Notas Venda."
            System.Windows.Forms.Application.DoEvents()
            ' Sales invoices, tagged 'NFV'. This view supplies its key as CD_LANCAMENTO rather
            ' than a note or entry code.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFV',      CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2)AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Requisições."
            System.Windows.Forms.Application.DoEvents()
            ' Requisitions, tagged 'RQ'. This insert has no X_ENTRADA condition, so both
            ' requisition entries and exits get rows.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_REQUISICAO, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'RQ',       CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2) AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - OP Consumo."
            System.Windows.Forms.Application.DoEvents()
            ' Production-order consumption, tagged 'OPS', keyed by CD_ENTRADA like the purchase
            ' insert.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'OPS',      CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2) AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")


            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - OP Produzido."
            System.Windows.Forms.Application.DoEvents()
            ' Produced items from production orders, tagged 'OPE'. They come from a separate view
            ' with the same CD_ENTRADA key.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                                      "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" &
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'OPE',      CD_MATERIAL, DS_NR_SERIE " &
                                                                                             "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                                                                                  "WHERE " & Filtro & " AND " &
                                                                                                        "(CD_STATUS = 2) AND " &
                                                                                                        "DT_HORA_LCTO <= '" & Dt_Final & " 23:59:00'")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Séries Saídas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            ' The exit flag is set by matching DS_NR_SERIE within this user's rows. Any of them
            ' with that serial is affected, whatever its CD_LANCAMENTO or origin.
            CnBanco.Execute(
                String.Format(
                    "UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE SET X_SAIU = 1 WHERE CD_USUARIO = {2} AND DS_NR_SERIE IN (SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS WHERE {0} AND (CD_STATUS = 2) AND DT_HORA_LCTO <= '{1} 23:59:00')",
                    Filtro,
                    Dt_Final,
                    Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - Notas Venda."
            System.Windows.Forms.Application.DoEvents()
            ' Sales use the same pattern. A sold serial is flagged in every one of this user's
            ' rows for it, including the row from its purchase, so the delete below drops both.
            CnBanco.Execute(
                String.Format(
                    "UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE SET X_SAIU = 1 WHERE CD_USUARIO = {2} AND DS_NR_SERIE IN (SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO WHERE {0} AND (CD_STATUS = 2) AND DT_HORA_LCTO <= '{1} 23:59:00')",
                    Filtro,
                    Dt_Final,
                    Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - OP Consumo."
            System.Windows.Forms.Application.DoEvents()
            ' Only these four views set X_SAIU = 1, requisitions only when they are exits
            ' (X_ENTRADA = 0). A serial that appears only in the produced-product view is not
            ' marked by these updates.
            CnBanco.Execute(
                String.Format(
                    "UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE SET X_SAIU = 1 WHERE CD_USUARIO = {2} AND DS_NR_SERIE IN (SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO WHERE {0} AND (CD_STATUS = 2) AND DT_HORA_LCTO <= '{1} 23:59:00')",
                    Filtro,
                    Dt_Final,
                    Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - Requisições."
            System.Windows.Forms.Application.DoEvents()
            ' The subquery here also filters X_ENTRADA = 0, unlike the requisition insert, so
            ' requisition entries get rows but never mark a serial as gone.
            CnBanco.Execute(
                String.Format(
                    "UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE SET X_SAIU = 1 WHERE CD_USUARIO = {2} AND DS_NR_SERIE IN (SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO WHERE {0} AND (CD_STATUS = 2) AND (X_ENTRADA = 0) AND DT_HORA_LCTO <= '{1} 23:59:00')",
                    Filtro,
                    Dt_Final,
                    Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Séries Entradas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            ' This reset must run after the four exit updates. A serial that also appears in
            ' NOTAS_EMITIDAS goes back to in stock even if an exit view marked it. Moving this
            ' step earlier would let the exits win.
            CnBanco.Execute(
                String.Format(
                    "UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE SET X_SAIU = 0 WHERE CD_USUARIO = {2} AND DS_NR_SERIE IN (SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS WHERE {0} AND (CD_STATUS = 2) AND DT_HORA_LCTO <= '{1} 23:59:00')",
                    Filtro,
                    Dt_Final,
                    Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Relatório."
            System.Windows.Forms.Application.DoEvents()
            ' Keeps only rows whose flag isn't 1. Example: serial A appears in NFE and NFV, so the
            ' sales update sets both rows to 1 and both are deleted. Serial B appears in NFOE and
            ' NFOS, so it is set to 1 and then reset to 0, and both of its rows stay in the
            ' report.
            CnBanco.Execute(
                String.Format(
                    "DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = {0} AND X_SAIU = 1",
                    Codigo_Usuario))

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

            ' Reached only if every statement succeeded. An exception in any step jumps to the
            ' handler, and Relatorio is not called.
            Relatorio(ObterFiltroRelatorio())
        Catch Er As Exception
            ' The logged text joins the exception message with this method's name, taken by
            ' reflection.
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report's own filter over the temporary table. It always starts with the user
    ''' clause, so the report reads only rows this user's run produced.
    ''' </summary>
    Private Function ObterFiltroRelatorio() As String
        Dim filtro As New StringBuilder

        filtro.Append(String.Format("(SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_USUARIO) = {0} ", Codigo_Usuario))

        ' Unlike the SQL filter, this adds a clause only for a single numeric code. A list such as
        ' "1;2" is not numeric, so it adds nothing, and the report shows every company still in
        ' the user's rows.
        If (Not String.IsNullOrEmpty(ed_Empresa.Text)) AndAlso IsNumeric(ed_Empresa.Text) Then
            filtro.Append(String.Format("AND (SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_EMPRESA) = {0} ", ed_Empresa.Text))
        End If

        If (Not String.IsNullOrEmpty(ed_Filial.Text)) AndAlso IsNumeric(ed_Filial.Text) Then
            filtro.Append(String.Format("AND (SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_FILIAL) = {0} ", ed_Filial.Text))
        End If

        ' Every '(' and ')' becomes '{' and '}'. For example,
        ' "(SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_USUARIO) = 7 " becomes
        ' "{SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_USUARIO} = 7 ". Numeric company and branch
        ' text holds no parentheses, so only the field references change.
        Return filtro.ToString.Replace("(", "{").Replace(")", "}")
    End Function

    Private Sub frm_Rel_Materiais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Form-level key handler; every key press goes through Enter_Tab with this form and
            ' the event args.
            Call Enter_Tab(Me, e)
        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Materiais_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Schema must be set before SetTabOrder, which receives it as its argument.
            Schema = 1

            TOrder.SetTabOrder(Schema)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Ds_Nome_Relatorio = Funcoes.Get_Relatorio_Personalizado_Geral(Me)

            ' Mid positions are 1-based. Characters 1 to 10 of the period text become the initial
            ' date, and the final date is read from character 14 on. This assumes a 10-character
            ' date, three separator characters, then the final date.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ' When the report combo reads "Inventário", both dates match, so the period is a
            ' single day. The combo is read here, before it is disabled further down.
            Select Case cmb_Relatorio.Text
                Case "Inventário" : txt_DtInicial.Text = txt_DtFinal.Text
            End Select

            ' Defaults the filters to the session's company and branch, which the validation
            ' handlers and the report filter then use.
            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial

            If IsNumeric(ed_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name,
                                                      Me.Name,
                                                      "DS_EMPRESA",
                                                      "TBL_EMPRESAS",
                                                      "CD_EMPRESA = " & ed_Empresa.Text,
                                                      "",
                                                      "")
                ' The branch lookup sits inside the company check because its condition uses both
                ' codes. A non-numeric company leaves the branch label unset.
                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name,
                                                      Me.Name,
                                                      "DS_FILIAL",
                                                      "TBL_EMPRESAS_FILIAIS",
                                                      "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text,
                                                      "",
                                                      "")
                End If
            End If

            ' Reads a single Boolean from the default system configuration table into
            ' validarFiliaisCarteiraPagamento, passing False for both of retornarValorConsulta's
            ' extra arguments.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Both combos are locked after load, so the layout and report chosen by the
            ' configuration step stay fixed.
            cmb_Layout.Enabled = False
            cmb_Relatorio.Enabled = False
        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Named keys must be wrapped in braces for SendKeys, so the click behaves like
            ' pressing the key mapped to Cd_Sair.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                          "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub ed_Empresa_GotFocus(sender As Object, e As EventArgs) Handles ed_Empresa.GotFocus
        Call ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(sender As Object, e As EventArgs) Handles ed_Empresa.LostFocus
        Call SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' Each typed character goes through NumerosP as its character code, and the code it
        ' returns replaces the key. This is how the field filters what can be typed.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            ' The search key opens the same lookup as the company button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Try
            ' When the field holds txt_DescCampo, validation ends with no lookup and no change to
            ' the error icon.
            If (ed_Empresa.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(ed_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim Qr As String

                With Tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count. The zero
                    ' check below relies on that; a server-side ADO cursor can report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Qr = "SELECT CD_EMPRESA, " &
                            "DS_EMPRESA " &
                         "FROM DBO.TBL_EMPRESAS " &
                            "WHERE CD_EMPRESA = " & ed_Empresa.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Tabela,
                                         Qr)

                    Qr = String.Empty

                    ' An unknown code shows the error icon, and e.Cancel keeps focus in the field
                    ' until the code is corrected or cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tabela = Nothing
            Else
                ' Non-numeric text, including an empty field, clears the name and the error
                ' without cancelling. An empty company is therefore allowed, and the snapshot then
                ' covers every company.
                lbl_Empresa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' "frm_Rel_Materiais" is exactly 17 characters long, so frm_Nome receives the whole
            ' form name.
            frm_Nome = Mid(Me.Name, 1, 17)

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

            ' A search that returns no positive code leaves the typed text as it was. BuscarNome
            ' still refreshes the label from whatever the field now holds.
            If Codigo_Pesquisado > 0 Then
                ed_Empresa.Text = Codigo_Pesquisado
            End If

            Call BuscarNome(ed_Empresa, lbl_Empresa, "TBL_EMPRESAS", "CD_EMPRESA", "DS_EMPRESA", "", "")
        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Same character filter as the company field.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ed_Filial.KeyDown

        Try

            ' The search key opens the same lookup as the branch button.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Filial_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' Skipped the same way as the company field when the text equals txt_DescCampo.
            If (ed_Filial.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim Qr As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' A branch is looked up within a company. The typed company is used when it is
                    ' numeric; otherwise the session's Codigo_Empresa is used. For example, with
                    ' the company field set to "1;2", branch 3 is checked against Codigo_Empresa.
                    Qr = String.Format("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", ed_Filial.Text, If(IsNumeric(ed_Empresa.Text), ed_Empresa.Text, Codigo_Empresa))
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Tabela,
                                         Qr)

                    Qr = String.Empty

                    ' No match under that company shows the error and keeps focus on the branch
                    ' field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tabela = Nothing
            Else
                ' Non-numeric or empty text clears the branch name and error, matching the
                ' snapshot's treatment of an empty branch as all branches.
                lbl_Filial.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Er As Exception
            Call Trata_Erros(Er.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
