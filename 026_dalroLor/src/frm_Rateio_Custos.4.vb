' Event handlers for a form that spreads a freight value over selected notes. Each one checks a
' filter field (entity code, date range, document number range) or drives one of the toolbar
' actions. The apportion action walks the selected-notes grid. For each row it writes the
' apportioned value to the purchase-entry table or the issued-notes table, then reruns the stock
' calculation procedure for every item of that note. For issued notes it also stores an MD5 record
' and updates each item's operation cost. It then copies the temporary selection into the history
' table, empties both temporary tables and reloads both grids. Every handler shares
' ConexaoBd.CnBanco and the status bar and ErrorProvider of frm_Principal, and reports exceptions
' through Trata_Erros.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.Entities.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Rateio_Custos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up a numeric entity code and shows its description in lbl_Entidade. An unknown code
    ''' shows an error icon and sets e.Cancel, so focus stays in the field. Non-numeric text clears
    ''' the label and the error instead.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Dim rst_Entidades As ADODB.Recordset = Nothing
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation is skipped and the label
            ' keeps whatever it showed before.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                rst_Entidades = New ADODB.Recordset
                Dim Qr_Sql As String
                With rst_Entidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, so the zero test
                    ' below can tell an unknown code from a found one.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Qr_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rst_Entidades, Qr_Sql)
                    Qr_Sql = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps the user in the field until the
                        ' code exists or the text is no longer numeric.
                        e.Cancel = True
                    Else
                        ' Only the first returned row is used for the description.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rst_Entidades = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The success path already closed the recordset above, so this close only matters when
            ' the query or a field read threw.
            Fechar_Recordset(rst_Entidades)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs)
        Try
            ' Stores this form's name in the shared frm_Nome before opening the entity search
            ' form, which is opened with the "frm_Clientes" argument.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Focus handlers pair ComFocus on entry, with a prompt text and 0, and SemFocus on exit, with
    ''' 1, for each filter field.
    ''' </summary>
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Try
            Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Try
            Call SemFocus(Me, txt_DtInicial, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Replaces the typed character with the character code that Numeros returns for it. The
        ' returned value must be a valid Char code or Convert.ToChar throws.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An invalid start date cancels validation. A valid start date is copied into the end date, so
    ''' the default range is that single day, and clearing the start also clears the end.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Overwrites any end date typed earlier, so the end date has to be re-entered
                    ' after the start date changes.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If

            ' Both error icons are cleared only when the start date is empty or valid, because the
            ' invalid case exits before this point.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        Try
            Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        Try
            Call SemFocus(Me, txt_DtFinal, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An end date earlier than the start date only shows an error icon and does not set e.Cancel,
    ''' so focus may still leave the field.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                Else
                    If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' An empty end date is never a date, so it takes the start date's text. For
                ' example, clearing the end while the start holds a date puts that same date back.
                If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Try
            Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' The document-number fields filter keystrokes through NumerosP instead of Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Try
            Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Try
            Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Try
            Call SemFocus(Me, txt_NrDocumento_Final, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the form is first displayed: it loads the stored form settings and then formats
    ''' the fields.
    ''' </summary>
    Private Sub frm_Compras_Distribuicao_Frete_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Configuracoes_Formulario(Me)

            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Clicking sends the keystroke configured for the search action, wrapped in braces as
            ' SendKeys expects for named keys. The click therefore reaches the same key handling
            ' as the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Same keystroke mechanism as the search button, using the key configured for exit.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen: it empties both temporary apportionment tables, reloads both grids from
    ''' them, then runs Type_Cast and Formata_Campos on the form.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The tables are emptied before the grids reload, so the grids come back empty.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")

            Call Carrega_Grid_Notas()
            Call Carrega_Grid_Notas_Selecionadas()

            Call Type_Cast(Me)

            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Copies the start document number into the end field, making a one-document range by
            ' default. Unlike the dates, no order between the two numbers is checked here.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every item of a purchase entry with the entry date, branch, company and material. It
    ''' then calls PROCEDURE_CALCULA_ESTOQUE once per item, in recordset order.
    ''' </summary>
    Private Sub ExecutarProcedureCalculaEstoque(codigoEntrada As String)
        Dim rst_Itens_Compras As New ADODB.Recordset

        With rst_Itens_Compras
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        Dim Qr_Sql As String = ""

        Qr_Sql = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA " &
                                                                                        $"WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = {codigoEntrada})"


        ' The query text interpolates codigoEntrada directly, so the caller must pass a numeric
        ' entry code.
        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rst_Itens_Compras, Qr_Sql)

        Qr_Sql = ""


        With rst_Itens_Compras
            ' Try/Finally closes the recordset even when a procedure call throws. The exception
            ' still propagates to the caller's catch.
            Try

            ' An entry with no items produces no procedure calls.
            If .RecordCount > 0 Then

                Do While Not .EOF

                    ' The argument order is company, the constant 1, the entry code, the item id,
                    ' the entry date as a six-character yyMMdd string in quotes, the branch and
                    ' the material.
                    ConexaoBd.CnBanco.Execute($"PROCEDURE_CALCULA_ESTOQUE {.Fields("CD_EMPRESA").Value}, 1,   {codigoEntrada}, {.Fields("CD_ID").Value}, '{Format((.Fields("DT_ENTRADA").Value), "yyMMdd")}', {.Fields("CD_FILIAL").Value}, {.Fields("CD_MATERIAL").Value}")

                    .MoveNext()
                Loop
            End If

            Finally
            Fechar_Recordset(rst_Itens_Compras)
            End Try
        End With

        rst_Itens_Compras = Nothing

    End Sub

    ''' <summary>
    ''' The issued-notes counterpart of the purchase routine. It uses the note's registration date
    ''' instead of an entry date and reads items through the repository. It has no local error
    ''' handling, so failures surface in the caller.
    ''' </summary>
    Private Sub ExecutarProcedureCalculaEstoqueOutras(codigoLancamento As String)
        Dim createSql As New StringBuilder
        ' The column aliases match the DadosItemOutrasNotas properties read in the loop below.
        createSql.AppendLine("SELECT DBO.TBL_NOTAS_EMITIDAS_ITENS.CD_ID As Codigo,")
        createSql.AppendLine("       DBO.TBL_NOTAS_EMITIDAS.DT_CADASTRO As DataCadastro,")
        createSql.AppendLine("       DBO.TBL_NOTAS_EMITIDAS.CD_FILIAL As CodigoFilial,")
        createSql.AppendLine("       DBO.TBL_NOTAS_EMITIDAS.CD_EMPRESA As CodigoEmpresa,")
        createSql.AppendLine("       DBO.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL As CodigoMaterial")
        createSql.AppendLine("FROM DBO.TBL_NOTAS_EMITIDAS")
        createSql.AppendLine($"INNER JOIN DBO.TBL_NOTAS_EMITIDAS_ITENS ON DBO.TBL_NOTAS_EMITIDAS.CD_NOTA = DBO.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA WHERE(DBO.TBL_NOTAS_EMITIDAS.CD_NOTA = {codigoLancamento})")

        Dim sql = createSql.ToString()

        Dim itens = RepositorioBaseEmpresarial.ObterInstancia().BuscarTodosPorQuery(Of DadosItemOutrasNotas)(sql)

        ' Materialises the items first and then calls the stock procedure once per item, with the
        ' same argument order as the purchase version.
        itens.ToList().ForEach(Sub(i)
                                   ConexaoBd.CnBanco.Execute($"PROCEDURE_CALCULA_ESTOQUE {i.CodigoEmpresa}, 1, {codigoLancamento}, {i.Codigo}, '{Format(i.DataCadastro, "yyMMdd")}', {i.CodigoFilial}, {i.CodigoMaterial}")
                               End Sub)
    End Sub

    ''' <summary>
    ''' Applies the apportionment to every row of the selected-notes grid. Cell 0 holds the note
    ''' code, cell 2 the origin and cell 9 the apportioned value.
    ''' </summary>
    Private Sub btn_Ratear_Click(sender As Object, e As EventArgs) Handles btn_Ratear.Click
        Try
            Dim I_Nr_Indece As Integer = 0
            Dim V_Outras_Notas As Object

            ' An empty selection returns without touching the database or the status bar.
            If dgv_Notas_Selecionadas.RowCount <= 0 Then Exit Sub

            I_Nr_Indece = 0

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custos."
            Application.DoEvents()

            For I_Nr_Indece = 0 To dgv_Notas_Selecionadas.RowCount - 1
                V_Outras_Notas = dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(2).Value

                ' Rows whose origin is neither "COMPRAS" nor "OUTRAS" are skipped, but they are
                ' still copied into the history and removed from the temporary tables below.
                If V_Outras_Notas = "COMPRAS" Then
                    ' The decimal comma is swapped for a dot so the value is a valid SQL literal;
                    ' "12,50" is sent as 12.50. The freight is written before the stock procedure
                    ' runs for the note.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET VL_FRETEAP = " & Replace(dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(9).Value, ",", ".") & " WHERE CD_ENTRADA = " & dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(0).Value)

                    ExecutarProcedureCalculaEstoque(dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(0).Value)

                ElseIf V_Outras_Notas = "OUTRAS" Then
                    ' Issued notes follow a longer sequence: write the freight value, recalculate
                    ' stock per item, store the MD5 for the row matched by CD_NOTA, then update
                    ' each item's operation cost.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETEAP             = " & Replace(dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(9).Value, ",", ".") & " WHERE CD_NOTA    = " & dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(0).Value)

                    ExecutarProcedureCalculaEstoqueOutras(dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(0).Value)
                    GravarMD5($"CD_NOTA = {dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(0).Value}", "TBL_NOTAS_EMITIDAS", "")

                    AtualizarCustoOperacaoRateio(dgv_Notas_Selecionadas.Rows(I_Nr_Indece).Cells(0).Value)
                End If
            Next

            frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico do Rateio."
            Application.DoEvents()

            ' Copies every row of TMP_RATEIO_FRETE_SELECIONADAS into the history table. Each row
            ' gets the same four totals taken from the form: quantity, document count, selected
            ' total and the amount to apportion.
            ConexaoBd.CnBanco.Execute(
                "INSERT INTO DBO.TBL_HISTORICOS_RATEIO_CUSTOS " &
                                "(CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM, VL_RATEADO, " &
                                "NR_TOTAL_VOLUMES, " &
                                "NR_TOTAL_DOCUMENTOS, " &
                                "VL_TOTAL_DOCUMENTOS, " &
                                "VL_RATEAR)" &
                "SELECT " &
                                "CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM, VL_RATEADO, " &
                                Replace(CDbl(lbl_NrQuantidade.Text), ",", ".") & ", " &
                                 Replace(CDbl(lbl_NrDocumentos.Text), ",", ".") & ", " &
                                 Replace(CDbl(lbl_VlTotal_Selecionado.Text), ",", ".") & ", " &
                                 Replace(CDbl(txt_VlRatear.Text), ",", ".") & "  " &
              "FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")

            ' This message appears only after every update and the history insert have succeeded.
            MsgBox("Rateio dos Valores Gerado Com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The temporary tables are emptied only on success. Each statement runs on its own on
            ' the connection, so if an exception occurs mid-loop, rows updated earlier keep their
            ' new values while the selection stays in place.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")

            Call Carrega_Grid_Notas()
            Call Carrega_Grid_Notas_Selecionadas()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " STORED PROCEDURES "

    ''' <summary>
    ''' For each item of an issued note, looks up the item's CME. When that CME has an
    ''' operation-cost rule, the rule text without any "@" characters is passed with the note and
    ''' item codes to the repository. Items whose CME has no rule are left unchanged.
    ''' </summary>
    Private Sub AtualizarCustoOperacaoRateio(codigoNota As Object)
        ' codigoNota comes from a grid cell as Object and must convert with CInt, or the exception
        ' reaches btn_Ratear's catch.
        Dim outrasNotasItem = _outrasNotasRepositorio.ObterNotasItem(CInt(codigoNota))

        For Each item As OutrasNotasItem In outrasNotasItem
            Dim cme As Cme = Me._contabilidadeRepositorio.ObterCme(item.CodigoCme)
            If cme.DescricaoRegraCustoOperacao IsNot Nothing Then
                _outrasNotasRepositorio.AtualizarValorCustoOperacaoRateio(CInt(codigoNota), cme.DescricaoRegraCustoOperacao.Replace("@", ""), item.CodigoItem)
            End If
        Next

    End Sub

#End Region
End Class
