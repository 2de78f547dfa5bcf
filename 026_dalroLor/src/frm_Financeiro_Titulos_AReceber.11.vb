' Event handlers for one part of the receivable-titles form. They look up typed codes (history,
' currency, entry), open search and report dialogs, and recalculate values in local currency from
' an exchange rate. Each lookup opens a client-side ADODB recordset on the shared connection
' CnBanco through Abrir_RecordSet, reads it, then closes it. The handlers pass context to other
' forms through shared variables: frm_Nome, frm_Chamou and Variaveis.Codigo_Pesquisado are set
' before Centra_Pesquisa or Localizar is called. Most handlers catch exceptions and pass the
' message and the method name to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

#Region "Titulos Descricao"
    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The search dialog gets Me.Name with "_Vendedor" appended in frm_Nome, so the same
            ' dialog can tell this caller apart from other fields that use it.
            frm_Nome = Me.Name & "_" & "Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Duplicata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Duplicata.Click
        Try
            ' Both the document number and the entry code must be numeric, so the duplicate report
            ' can only run for an entry that has been saved and invoiced.
            If IsNumeric(txt_Documento.Text) = False Or IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            Relatorio_Duplicata()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same history search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' Letras returns the character to keep, and it replaces the typed key. The True argument
        ' is passed unchanged to that filter.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            ' When the box still holds the text in txt_DescCampo, no lookup is made and the field
            ' is left as it is.
            If txt_Historico.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' There are three cases. A numeric code is looked up directly. Non-numeric text opens
            ' the search dialog. An empty box just clears the description and any error mark.
            If IsNumeric(txt_Historico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                System.Windows.Forms.Application.DoEvents()
                Dim RdTB As ADODB.Recordset = New ADODB.Recordset
                With RdTB
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Cmd_Sql As String
                Cmd_Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO " + _
                                                 "WHERE CD_HISTORICO = " & txt_Historico.Text & _
               " AND X_ATIVO = 1"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdTB, Cmd_Sql)
                Cmd_Sql = ""
                With RdTB
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until a valid
                        ' code is entered or the box is cleared.
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields!DS_HISTORICO.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RdTB = Nothing
            Else
                If txt_Historico.Text <> "" Then
                    frm_Chamou = Me.Name
                    frm_Nome = Me.Name + "_" + "Historicos"
                    Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
                    ' If the search dialog did not leave a numeric code in the box, the typed text
                    ' is discarded so no half-typed text stays in the field.
                    If IsNumeric(txt_Historico.Text) = False Then
                        txt_Historico.Text = ""
                        lbl_Historico.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Historico.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try
            frm_Chamou = Me.Name
            frm_Nome = Me.Name + "_" + "Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Boleto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Boleto.Click
        Try
            ' A boleto needs a saved entry, so nothing happens while lbl_Cod is not numeric.
            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            End If

            ' The wallet's X_IMPRIME_BOLETO flag is read and turned into a Boolean. The wallet
            ' code is formatted with the invariant culture so the filter text has no group
            ' separators. If txt_Carteira is not numeric, CLng throws and the catch block reports
            ' the error.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_IMPRIME_BOLETO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & CLng(txt_Carteira.Text).ToString(System.Globalization.CultureInfo.InvariantCulture), "", "")) = False Then
                MsgBox("A Carteira Atual não Permite Impressão de Boletos.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Boletos)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_IntegracaoContabil_Click(sender As System.Object, e As System.EventArgs) Handles mnu_IntegracaoContabil.Click
        If IsNumeric(lbl_Cod.Text) = False Then
            Exit Sub
        End If
        ' Both shared names are set to this form's name, and frm_Nome is also passed as the second
        ' argument of the search call.
        frm_Nome = Me.Name
        frm_Chamou = Me.Name
        Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
    End Sub
#End Region

#Region "Cabeçalho"

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros maps the typed character code to the code to keep. That code is converted back
        ' to a Char, so the box takes digits only.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If
            Dim Filtro As String = ""
            ' Only a numeric code triggers a lookup. Any other text passes validation without a
            ' query.
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim RdTB As ADODB.Recordset = New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With RdTB
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The period comes from the main form's status text. Characters 1 to 10 hold the
                ' start date and up to 24 characters from position 14 hold the end date. Both must
                ' parse as dates, otherwise no emission-date filter is added.
                If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And _
                   IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                    ' Both dates are written as yyyy-MM-dd and converted with style 102, so the
                    ' database reads them the same way whatever the client's date format is.
                    Filtro = " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & _
                    Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & _
                    "', 102) AND CONVERT(DATETIME, '" & _
                    Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & _
                   "', 102))"
                End If

                ' The current user is loaded so that the query can be limited to the user's
                ' branch. Administrators see every branch of the company.
                Dim usuarioRepositorio As IUsuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                Dim usuario As Usuario = usuarioRepositorio.ObterUsuario(Int64.Parse(Variaveis.Codigo_Usuario))

                ' The query is built from four parts: the entry code, the company, the branch
                ' condition (empty for administrators) and the period filter. The code the user
                ' types is therefore found only inside the current company, branch and period.
                Dim Cmd_Sql As String = String.Format("SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = {0}) AND (CD_EMPRESA = {1}) {2} {3}", txt_Codigo.Text, Variaveis.Codigo_Empresa, If(usuario.Administrador, "", String.Format("AND (CD_FILIAL = {0})", Variaveis.Codigo_Filial)), Filtro)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdTB, Cmd_Sql)
                Cmd_Sql = ""
                With RdTB
                    If .RecordCount > 0 Then
                        ' The found code is stored in Variaveis.Codigo_Pesquisado before Localizar
                        ' is called.
                        Variaveis.Codigo_Pesquisado = .Fields!CD_LANCAMENTO.Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If
                        ' When nothing is found, the box is cleared and Novo(0) is called, because
                        ' the code field only searches and never sets the code of a new entry.
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If
                    .Close()
                End With
                RdTB = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A numeric currency code must exist in SEL_FINANCEIRO_MOEDAS. Any other text clears
            ' the description and the error mark.
            If IsNumeric(txt_Moeda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()
                Dim RdTB As ADODB.Recordset = New ADODB.Recordset
                With RdTB
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Cmd_Sql As String
                Cmd_Sql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS " + _
                                                 "WHERE CD_MOEDA = " & txt_Moeda.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdTB, Cmd_Sql)
                Cmd_Sql = ""
                With RdTB
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields!DS_MOEDA.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RdTB = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' Get_Cotacao_Moeda runs after every path except the early exit, including after a
            ' failed lookup or a cleared box.
            Get_Cotacao_Moeda()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name + "_" + "Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            ' After the search dialog returns, the exchange rate is refreshed for whatever
            ' currency is now in the box.
            Get_Cotacao_Moeda()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD also receives the active control's current text, so the filter can take the
        ' existing value into account as well as the new key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Formata_Campos runs before the product is computed and again afterwards, so the new
            ' title value is formatted too.
            Formata_Campos()

            If IsNumeric(txt_VlTitulo_Moeda.Text) Then
                ' The local value is the foreign-currency value times the exchange rate, and both
                ' texts are converted implicitly. For example, 100 in the foreign currency at a
                ' rate of 5.25 gives 525. The value is recomputed only when the foreign-currency
                ' value is numeric.
                txt_VlTitulo.Text = txt_VlTitulo_Moeda.Text * txt_VlCotacao.Text
            End If
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log is only available once txt_Codigo holds a numeric entry code.
        If IsNumeric(txt_Codigo.Text) = False Then
            Exit Sub
        End If
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Try
            ' The update needs both a saved entry and a numeric currency code. Otherwise the
            ' handler returns without any message.
            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            End If
            If IsNumeric(txt_Moeda.Text) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            System.Windows.Forms.Application.DoEvents()
            Dim RdTB As ADODB.Recordset = New ADODB.Recordset
            With RdTB
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cmd_Sql As String
            ' Sorting by date descending puts the latest rate in the first row, and only that row
            ' is read.
            Cmd_Sql = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO " + _
                                             "WHERE (CD_MOEDA = " & txt_Moeda.Text & ") " + _
                                             "ORDER BY DT_COTACAO DESC"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdTB, Cmd_Sql)
            Cmd_Sql = ""
            Dim Vl_Cotacao As String
            With RdTB
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                    System.Windows.Forms.Application.DoEvents()
                    ' A latest rate of zero or less is rejected before the user is asked to
                    ' confirm, so the title values can never be multiplied by such a rate.
                    If CDbl(.Fields!VL_COTACAO.Value) <= 0 Then
                        MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbCrLf & "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        .Close()
                        Exit Sub
                    Else
                        If MsgBox("Confirma Atualizar o Valor da Cotação do Título a Receber?" & vbCrLf & "Data Última Cotação: " & Format(CDate(.Fields!DT_COTACAO.Value), "dd/MM/yyyy") & vbCrLf & "Valor Última Cotação: " & Format(CDbl(.Fields!VL_COTACAO.Value), "#,####0.0000"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                            .Close()
                            Exit Sub
                        End If
                    End If
                    Vl_Cotacao = .Fields!VL_COTACAO.Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Título a Receber."
                    System.Windows.Forms.Application.DoEvents()
                    ' CStr formats with the current culture. Replacing the comma with a dot gives
                    ' a decimal literal that SQL accepts: a rate of 5.25 shown as "5,25" becomes
                    ' "5.25". The title's VL_TITULO is recomputed on the server from its stored
                    ' VL_TITULO_MOEDA.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET VL_COTACAO = " & Replace(CStr(CDbl(Vl_Cotacao)), ",", ".") & ", VL_TITULO = VL_TITULO_MOEDA * " & Replace(CStr(CDbl(Vl_Cotacao)), ",", ".") & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas Financeiras."
                    System.Windows.Forms.Application.DoEvents()
                    ' State 1 means the recordset is open. It is closed here so that the same RdTB
                    ' can be reused for the parcel query.
                    If RdTB.State = 1 Then RdTB.Close()
                    ' Only parcels that still have an open balance (VL_SALDO > 0) are selected.
                    ' Parcels already fully settled keep their old local value.
                    Cmd_Sql = "SELECT NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (VL_SALDO > 0)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RdTB, Cmd_Sql)
                    Cmd_Sql = ""
                    If .RecordCount > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados das Parcelas Financeiras."
                        System.Windows.Forms.Application.DoEvents()
                        Do While .EOF = False
                            ' Each selected parcel is updated with its own statement, keyed by
                            ' entry and parcel number, as VL_PARCELA_MOEDA times the same rate
                            ' used for the title.
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET VL_PARCELA = VL_PARCELA_MOEDA * " & Replace(CStr(CDbl(Vl_Cotacao)), ",", ".") & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " AND NR_PARCELA = " & .Fields!NR_PARCELA.Value)
                            .MoveNext()
                        Loop
                    End If
                Else
                    MsgBox("Nenhuma Cotação de Moeda Localizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    RdTB = Nothing
                    Exit Sub
                End If
                .Close()
            End With
            RdTB = Nothing
            MsgBox("VALORES DA COTAÇÃO DO TÍTULO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' The entry is reloaded through Localizar so the form shows the new rate and the
            ' updated values.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Avalista_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Avalista.GotFocus
        ComFocus(Me, txt_Avalista, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Avalista_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Avalista.LostFocus
        SemFocus(Me, txt_Avalista, 1)
    End Sub

    Private Sub txt_Avalista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Avalista.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
