' Prints bank slips in bulk for the titles ticked in the dgv_Titulos grid, and handles the form's
' date and payment-method fields. btn_Imprimir_Click checks that something is ticked and then runs
' Relatorio. Relatorio validates the agreement fields and clears this user's rows from
' TMP_BOLETOS. It then queues the agreement and every ticked row into ImprimirBoletos, has it
' process them, refuses to continue if duplicate Nosso Número values appear, and finally opens the
' slip report. State is shared through module-level values such as frm_Principal, CnBanco,
' Codigo_Usuario, frm_Chamou and Ds_Formula_Relatorio rather than passed between methods.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ADODB
Imports jalneMex
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole collective print: validation, queueing, processing, duplicate check and
    ''' report. It leaves early on an empty grid, invalid fields, a negative or non-numeric
    ''' processing result, or duplicates, calling Loading_Fim on the paths after loading starts
    ''' where that call is written.
    ''' </summary>
    Private Sub Relatorio()

        Try
            ' An empty grid returns silently, with no message and no status change.
            If dgv_Titulos.RowCount <= 0 Then
                Return
            End If

            ' Each failed check below only flags its field. The form is rejected as a whole
            ' afterwards, so the user sees every missing value at once.
            If Not IsNumeric(txt_Convenio.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "O Nosso Número é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrCopias.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "O Número de Cópias é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider looks at the whole form, so an error left on another field,
            ' such as the date range, also blocks printing here.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' DoEvents lets the status bar repaint before the blocking database call that follows.
            Application.DoEvents()

            ' Both the duplicate query and the report formula below select TMP_BOLETOS by
            ' CD_USUARIO. Clearing this user's rows first keeps leftovers from an earlier run out
            ' of both.
            CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim X_Selecionado As Boolean = False
            Dim Nr_Linha As Integer = 0

            Ds_Formula_Relatorio = ""

            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            Dim ws As Boolean = False

            ' Carries the main form's session context (connections, company, branch, user, report
            ' database names) to Boleto and later to ProcessarBoletos.
            Dim imprimirBoleto As New Conexao

            With imprimirBoleto
                .Ds_Usuario = frm_Principal.st_Usuario.Text
                .Ds_Periodo = frm_Principal.st_Periodo.Text
                .Ds_UF = frm_Principal.st_UF.Text
                .st_Status_Principal = frm_Principal.st_Status
                .Tag_Exportacao = ""
                .frm_Pai_Principal = frm_Principal
                .CnBanco_Principal = CnBanco
                .CnBanco_Log_Principal = CnBanco_Log
                .X_Database_Log_Principal = X_Database_Log
                .Codigo_Empresa_Principal = Codigo_Empresa
                .Codigo_Filial_Principal = Codigo_Filial
                .Codigo_Usuario_Principal = Codigo_Usuario
                .ErrorProvider_Principal = frm_Principal.ErrorProvider
                .img_Menus_Principal = frm_Principal.img_Menus
                .sta_Menu_Principal = frm_Principal.sta_Menu
                .Loading_Principal = frm_Principal.Loading
                .User_DB_Principal = User_DB
                .Senha_DB_Principal = Senha_DB
                .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                .frm_Chamou_Principal = frm_Chamou
            End With

            Dim boletoGerado As Boleto = New Boleto(imprimirBoleto)

            ' EndEdit commits a cell still being edited, so a tick the user just clicked is in the
            ' grid value when the loop below reads X_GERAR.
            If dgv_Titulos.IsCurrentCellDirty Or Ds_Boletos.HasChanges = True Then

                dgv_Titulos.EndEdit()

                Dim com As OleDb.OleDbCommandBuilder

                com = New OleDb.OleDbCommandBuilder(Dt_Adapter)

                Dim Mudancas As DataTable = Ds_Boletos.Tables(0).GetChanges

            End If


            Try
                ' When the Nosso Número box is disabled, the agreement's Validating handler is run
                ' again with a fresh CancelEventArgs whose Cancel result is not read.
                If Not txt_NrNosso_Numero.Enabled Then
                    If IsNumeric(txt_Convenio.Text) Then
                        Dim ce As New CancelEventArgs
                        Call txt_Convenio_Validating(Me, ce)
                        Application.DoEvents()
                    End If
                End If

                Call Loading_Inicia(False)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Atualização Convênio."
                Application.DoEvents()

                ' The agreement code is concatenated straight into the SQL; it was required to be
                ' numeric by the check at the top.
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET DT_ATUALIZACAO = GETDATE() WHERE CD_CONVENIO = " & txt_Convenio.Text)

                ' The agreement is registered on ImprimirBoletos before any slip is added to it.
                ImprimirBoletos.AdicionarConvenio(txt_Convenio.Text, True)

                If Not ImprimirBoletos.Novo Or Not ImprimirBoletos.ReImpressao Then
                    ImprimirBoletos.Novo = CInt(X_Novo.Checked)
                    ImprimirBoletos.ReImpressao = CInt(X_ReImpressao.Checked)
                End If

                ' Each row whose X_GERAR is 1 is queued by its CD_LANCAMENTO and NR_PARCELA.
                ' DBNull and 0 rows are skipped, so three ticked rows out of ten queue three
                ' slips.
                For Nr_Linha = 0 To dgv_Titulos.RowCount - 1

                    If Not IsDBNull(dgv_Titulos.Rows(Nr_Linha).Cells("X_GERAR").Value) Then

                        If dgv_Titulos.Rows(Nr_Linha).Cells("X_GERAR").Value = 1 Then
                            ImprimirBoletos.AdicionarBoleto(dgv_Titulos.Rows(Nr_Linha).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(Nr_Linha).Cells("NR_PARCELA").Value)
                            Bs_Boletos.MoveNext()
                        End If
                    End If

                Next Nr_Linha

                ' This agreement's BoletoMundiPagg flag is kept in ws. It is passed to processing
                ' and later decides whether the report is opened.
                ws = _repositorioFinanceiro.ObterConvenio(txt_Convenio.Text).BoletoMundiPagg

                ' The value ProcessarBoletos returns replaces the Nosso Número box.
                txt_NrNosso_Numero.Text = ImprimirBoletos.ProcessarBoletos(Me, imprimirBoleto, ws)

                ' A non-numeric result is turned into -1 so the single negative test below covers
                ' both cases. For example, an empty return becomes "-1", shows the inconsistency
                ' message, and ends the run.
                If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                    txt_NrNosso_Numero.Text = "-1"
                End If

                If CDbl(txt_NrNosso_Numero.Text) < 0 Then
                    Call MsgBox("ATENÇÃO..." & vbNewLine & "Ocorreu um Inconsistência na Geração do Boleto!" & vbNewLine & "Por Favor Tente Novamente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Loading_Fim(False)
                    Return
                End If


            Catch Ex As Exception
                ' An error during queueing or processing is reported and ends the method here,
                ' without reaching the duplicate check or the report.
                Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                Return
            End Try

            ' The selection check uses the X_GERAR ticks, the same test used when the slips were
            ' queued, so every ticked batch goes on to the duplicate check and the report.
            For Nr_Linha = 0 To dgv_Titulos.RowCount - 1
                If Not IsDBNull(dgv_Titulos.Rows(Nr_Linha).Cells("X_GERAR").Value) AndAlso dgv_Titulos.Rows(Nr_Linha).Cells("X_GERAR").Value = 1 Then
                    X_Selecionado = True
                End If
            Next Nr_Linha

            If X_Selecionado Then

                ' A client-side cursor is used so RecordCount is filled in for the test below.
                Dim rs As New Recordset
                Dim cmd As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Títulos Duplicados."
                Application.DoEvents()

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Groups this user's temp rows by agreement and Nosso Número, ignoring '0' and
                ' NULL. Only groups seen more than once come back; two rows sharing one number
                ' under the same agreement give one row with NR_TOTAL 2.
                cmd = "SELECT NR_CONVENIO, NR_NOSSONUMERO, COUNT(NR_NOSSONUMERO) AS NR_TOTAL " & _
                      "FROM DBO.TMP_BOLETOS " & _
                      "WHERE (NR_NOSSONUMERO <> '" & "0" & "') AND (NR_NOSSONUMERO IS NOT NULL) AND (CD_USUARIO = " & Codigo_Usuario & ") " & _
                      "GROUP BY NR_CONVENIO, NR_NOSSONUMERO " & _
                      "HAVING COUNT(NR_NOSSONUMERO) > 1"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, cmd)
                cmd = String.Empty

                ' Every duplicate pair is listed in one message, one line per number with its
                ' count, and the run stops before any report is configured.
                If rs.RecordCount > 0 Then
                    Dim LancDuplicados As String = ""
                    While Not rs.EOF
                        LancDuplicados = LancDuplicados & "Nosso Número: " & rs.Fields("NR_NOSSONUMERO").Value & "  -  Quantidade: " & rs.Fields("NR_TOTAL").Value & vbNewLine
                        rs.MoveNext()
                    End While
                    Call MsgBox("EXISTEM TÍTULOS COM NOSSO NÚMERO DUPLICADO!" & vbNewLine & "VERIFIQUE OS LANÇAMENTOS ABAIXO SELECIONADOS:" & vbNewLine & vbNewLine & LancDuplicados, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    rs.Close()
                    rs = Nothing
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    rs.Close()
                    rs = Nothing
                End If

                ' The report is opened only when ws is False; with the flag set, this method
                ' prints nothing itself after processing.
                If Not ws Then

                    frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                    Application.DoEvents()

                    Imp_Estilo = 1
                    frm_Chamou = Me.Name
                    ' The report formula limits the printed rows to the current user's entries in
                    ' TMP_BOLETOS, matching the rows cleared at the start.
                    Ds_Formula_Relatorio = "{TMP_BOLETOS.CD_USUARIO} = " & Codigo_Usuario

                    ' The stored procedure receives the agreement code and the user code, in that
                    ' order, before the report is opened.
                    CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & txt_Convenio.Text & "," & CStr(Codigo_Usuario))

                    ' The report options carry the parcel ids of the slips queued in
                    ' ImprimirBoletos.
                    Centra_Relatorio("rel_Financeiro_Boleto.lay", "BOLETOS.", "Relatório de Boletos", Me.RetornarOpcoesRelatorio(ImprimirBoletos), "", 0)

                End If
            Else
                ' Reached only when no row has X_GERAR = 1 after processing.
                Call MsgBox("Nenhum Titulo a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            frm_Chamou = Me.Name

            Call Loading_Fim(False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds report options that tell the report to look up parcels by parcel id. Those ids come
    ''' from the Cd_Id of each slip held by the given ImprimirBoletos.
    ''' </summary>
    Private Function RetornarOpcoesRelatorio(impressao As dalroLor.Boletos.ImpressaoDeBoleto) As Opcoes_Relatorio

        Dim opcoes = New Opcoes_Relatorio()

        ' LINQ's Select is evaluated lazily, so the ids are read from impressao.Boletos when the
        ' sequence is enumerated, not at this assignment.
        opcoes.DadosBoleto.listaIdsParcelas = impressao.Boletos.Select(Function(x) x.Cd_Id)
        opcoes.DadosBoleto.TipoCodigoBuscaParcela = TipoCodigoBuscaParcela.Id_Parcela

        Return opcoes

    End Function

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            ' Closing is done by sending the key configured for exit, wrapped in braces as
            ' SendKeys expects, so it goes through the same key handling as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets X_GERAR to 1 on every grid row, which is the value Relatorio and its loops treat as
    ''' selected.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click

        Try

            Dim Nr_Linha As Integer

            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Títulos."
            Application.DoEvents()

            For Nr_Linha = 0 To dgv_Titulos.RowCount - 1
                dgv_Titulos.Rows(Nr_Linha).Cells("X_GERAR").Value = 1
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets X_GERAR to 0 on every row. Relatorio then finds nothing ticked and reports that there
    ''' is no title to print.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click

        Try

            Dim Nr_Linha As Integer

            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Títulos."
            Application.DoEvents()

            For Nr_Linha = 0 To dgv_Titulos.RowCount - 1
                dgv_Titulos.Rows(Nr_Linha).Cells("X_GERAR").Value = 0
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        Call ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        Call SemFocus(Me, txt_DtInicial_Emissao, 1)
    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        ' Each typed character's code is passed through Numeros, and the character it returns
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank start date also clears the end date. A valid start date is copied into the end date,
    ''' so the range defaults to that single day, and both fields' errors are cleared.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial_Emissao.Validating

        Try

            If Trim(txt_DtInicial_Emissao.Text) = "" Then
                txt_DtFinal_Emissao.Text = ""
            Else
                ' When Format_Data rejects the text, Cancel keeps focus in the box, and the error
                ' marks are left as they were.
                If Not Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        Call ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        Call SemFocus(Me, txt_DtFinal_Emissao, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank end date takes the start date's text and skips the range check. A filled end date
    ''' must pass Format_Data and must not be earlier than the start date.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal_Emissao.Validating

        Try

            If Trim(txt_DtFinal_Emissao.Text) = "" Then
                ' IsDate is False for a blank string, so a blank end date always takes the start
                ' date's text here.
                If Not IsDate(txt_DtFinal_Emissao.Text) Then
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
                GoTo Sai_Rotina
            End If

            If Not Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) Then
                e.Cancel = True
                Exit Sub
            End If

            ' An end date one day before the start date sets the error mark but does not cancel,
            ' so focus may move on. Relatorio's error check then blocks printing until the range
            ' is corrected.
            If Trim(txt_DtInicial_Emissao.Text) <> "" AndAlso CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
            End If

Sai_Rotina:

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Boletos.Click

        Try

            ' Tem_Itens_Selecionados checks the X_GERAR column through the grid and Ds_Boletos
            ' before the heavier Relatorio is entered.
            If Tem_Itens_Selecionados(dgv_Titulos, Ds_Boletos, "X_GERAR") Then
                Call Relatorio()
            Else
                Call NaoTemTitulos("Nenhum Titulo a Imprimir.")
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button beside
            ' the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up a numeric payment-method code and shows its description in lbl_FrPagto. An unknown
    ''' code flags the field and keeps focus in it.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            ' Text equal to txt_DescCampo is left alone, with no lookup and no change to the label
            ' or error mark.
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rs As New Recordset
                Dim cmd As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' With validarFiliaisCarteiraPagamento set, the query text comes from
                ' Funcoes.ValidarFiliaisFormaPagamento. Otherwise only an active method (X_ATIVO =
                ' 1) with that exact code is accepted.
                If Me.validarFiliaisCarteiraPagamento Then
                    cmd = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    cmd = "SELECT DS_FORMA_PAGAMENTO " & _
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                          "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, cmd)
                cmd = String.Empty

                ' Zero rows means the code is unknown or inactive, so the error is set and Cancel
                ' keeps the user in the field. A found row fills the label from its first
                ' DS_FORMA_PAGAMENTO.
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = rs.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close()
                rs = Nothing

            Else

                ' Non-numeric text, including blank, clears both the description and any earlier
                ' error instead of rejecting the entry.
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try

            ' frm_Nome is set to this form's name plus "_FrPagto" before the search form opens
            ' through Centra_Pesquisa.
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked

        ' Codigo_Pesquisado is only overwritten when the box holds a number; otherwise it keeps
        ' whatever value it already had when the payment-method form opens.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = txt_FrPagto.Text
        End If

        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)

    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
