' Gives this report form its lookup fields (convênio, tipo de conta corrente, histórico, cidade,
' natureza CME) and the filter combos that depend on each other. Each lookup field follows the
' same cycle: focus handlers pass a hint to ComFocus and SemFocus, KeyPress sends every typed
' character through Numeros, the search key opens a search form, and Validating resolves the typed
' code to a description label or flags an error on frm_Principal's ErrorProvider. Search buttons
' set the shared Variaveis.frm_Nome before Centra_Pesquisa opens the search form, then some of
' them read the choice back from shared variables. The conta corrente picker builds its own
' ParametrosPesquisa, opens a modal multi-select dialog and reads the selected codes from it. All
' database lookups go through the shared CnBanco connection and Abrir_RecordSet.
Imports System.ComponentModel
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Convênio_Empresa"
    ''' <summary>
    ''' Entering the field hands it, its hint text and a numeric flag to ComFocus; the matching
    ''' LostFocus handler passes the same field to SemFocus.
    ''' </summary>
    Private Sub txt_Convenio_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio_Empresa.GotFocus
        ComFocus(Me, txt_Convenio_Empresa, "Código do Convênio Empresa.", 0)
    End Sub
    Private Sub txt_Convenio_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio_Empresa.LostFocus
        ''22.10.02 Tirando o controle de Focus do Sem Foco
        SemFocus(Me, txt_Convenio_Empresa, 1)
    End Sub
    ''' <summary>
    ''' Only the key stored in Cd_Campo_Pesq opens the search, and it does so by calling the
    ''' button's click handler directly, so both paths set frm_Nome the same way; every other key is
    ''' ignored here.
    ''' </summary>
    Private Sub txt_Convenio_Empresa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Convenio_Empresa_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Convenio_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio_Empresa.KeyPress
        ' The typed character is turned into its code, passed to Numeros, and the code Numeros
        ' returns replaces the keystroke, so the text box receives whatever Numeros decides for
        ' that key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Runs before focus leaves the field and turns the typed code into the convênio description,
    ''' or holds focus when the code does not exist.
    ''' </summary>
    Private Sub txt_Convenio_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio_Empresa.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup entirely, leaving the label and error
            ' icon as they were.
            If txt_Convenio_Empresa.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is queried. Anything else, including an empty box, goes to the
            ' Else branch, which clears the label and the error without cancelling, so an empty
            ' field is accepted.
            If IsNumeric(txt_Convenio_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor ADO fetches the rows up front, so RecordCount
                    ' holds the real row count that the test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The typed code is concatenated as a numeric literal, which is why the
                    ' IsNumeric check comes first.
                    SQL = "SELECT DS_CONVENIO FROM DBO.TBL_CONVENIOS WHERE CD_CONVENIO = " + txt_Convenio_Empresa.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = ""
                    If .RecordCount = 0 Then
                        ''Rotina para Provider recebido em 18/11/2004
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, "Nenhuma Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the field until a code that exists
                        ' is typed or the text is made non-numeric.
                        e.Cancel = True
                    Else
                        lbl_Convenio_Empresa.Text = .Fields("DS_CONVENIO").Value
                        ' An empty message clears any error icon left by an earlier failed lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both the found and not-found branches before the
                    ' reference is dropped.
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Convenio_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the convênio search form. For example, if the form's Name is frm_Rel_Financeiro (18
    ''' characters), Mid returns it whole and frm_Nome becomes frm_Rel_Financeiro_Convenio.
    ''' </summary>
    Private Sub btn_Convenio_Empresa_Click(sender As Object, e As System.EventArgs) Handles btn_Convenio_Empresa.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 18) + "_Convenio"
            ' frm_Nome has to be set before this call, because it is the shared value in place
            ' while the search form is open.
            Centra_Pesquisa(frm_PesqConvenios, "frm_Convenios", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Tipo_Conta_Corrente"
    ''' <summary>
    ''' Same focus cycle as the convênio field, with a different hint text and flag value.
    ''' </summary>
    Private Sub txt_Tipo_Conta_Corrente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Tipo_Conta_Corrente, "Código do Tipo_Conta_Corrente de Conta.", 1)
    End Sub
    Private Sub txt_Tipo_Conta_Corrente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Conta_Corrente.LostFocus
        ''22.10.02 Tirando o controle de Focus do Sem Foco
        SemFocus(Me, txt_Tipo_Conta_Corrente, 1)
    End Sub
    Private Sub txt_Tipo_Conta_Corrente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Conta_Corrente_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Conta_Corrente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Conta_Corrente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same lookup as the convênio field, but against the conta corrente types table, showing
    ''' DS_TIPO in lbl_Tipo_Conta_Corrente.
    ''' </summary>
    Private Sub txt_Tipo_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Conta_Corrente.Validating
        Try
            If txt_Tipo_Conta_Corrente.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tipo_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo_Conta_Corrente Conta."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The typed code is appended to the WHERE clause and only DS_TIPO is read
                    ' back.
                    SQL = "SELECT DS_TIPO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TIPOS " +
                          " WHERE CD_TIPO = " + txt_Tipo_Conta_Corrente.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = ""
                    If .RecordCount = 0 Then
                        ''Rotina para Provider recebido em 18/11/2004
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Conta_Corrente, "Nenhum Tipo de Conta com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Conta_Corrente.Text = .Fields("DS_TIPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Tipo_Conta_Corrente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Tipo_Conta_Corrente_Click(sender As Object, e As System.EventArgs) Handles btn_Tipo_Conta_Corrente.Click
        Try
            ' Unlike the convênio and histórico buttons, no suffix is appended, so frm_Nome is
            ' just the first 18 characters of the form name.
            frm_Nome = Mid(Me.Name, 1, 18)
            ' An empty string is passed as the second argument, where the other buttons pass a
            ' form name.
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Tipos, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' The search key is read from Variaveis, the same setting the other fields use
            ' unqualified.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Historico_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Resolves a histórico code against TBL_CONTABIL_HISTORICO, with the same skip, cancel and
    ''' clear rules as the other lookup fields.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            If Me.txt_Historico.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    ' The connection is reached through ConexaoBd here, the same CnBanco the other
                    ' lookups use.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " + Me.txt_Historico.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico.Click
        Try
            ' The _Historicos suffix keeps this search separate from the other buttons' frm_Nome
            ' values on the same form.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 18) + "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Cidade"
    ''' <summary>
    ''' The flag passed to ComFocus here is 1, as for the tipo de conta corrente field.
    ''' </summary>
    Private Sub txt_Cidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade.GotFocus
        ComFocus(Me, txt_Cidade, "Código da Cidade do Cliente.", 1)
    End Sub
    Private Sub txt_Cidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cidade_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade.LostFocus
        ''22.10.02 Tirando o controle de Focus do Sem Foco
        SemFocus(Me, txt_Cidade, 1)
    End Sub
    ''' <summary>
    ''' Validates a city code against SEL_ENDERECO_CIDADES and shows the city together with its
    ''' state.
    ''' </summary>
    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try
            If txt_Cidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " + txt_Cidade.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' City and state are joined with a slash. For example, DS_CIDADE "Santos"
                        ' and DS_UF "SP" show as "Santos/SP".
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Cidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the city search with the truncated form name and no suffix in frm_Nome.
    ''' </summary>
    Private Sub btn_Cidade_Click(sender As Object, e As System.EventArgs) Handles btn_Cidade.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 18)
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "ChamarFormularioPesquisaContaCorrente"
    ''' <summary>
    ''' Changing the model re-evaluates the zero-balance filter. The test itself reads
    ''' cmb_Relatorio's text, not cmb_Modelo's.
    ''' </summary>
    Private Sub cmb_Modelo_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Modelo.SelectedIndexChanged
        habilitaFiltroSaldoZeradoRelatorioPosicao()
    End Sub
    ''' <summary>
    ''' cmbTitulosSaldoZerado is enabled only when the report text exactly matches one of the five
    ''' listed names; any other text, including an empty one, disables it.
    ''' </summary>
    Private Sub habilitaFiltroSaldoZeradoRelatorioPosicao()
        ' Contains compares whole strings and is case-sensitive, so "Contas a Pagar - Posição"
        ' enables the combo and any variation of it does not.
        If New String() {"Contas a Receber", "Contas a Pagar", "Contas a Receber - Posição",
                         "Contas a Pagar - Posição", "Contas a Receber - Juros"}.Contains(cmb_Relatorio.Text) Then
            cmbTitulosSaldoZerado.Enabled = True
        Else
            cmbTitulosSaldoZerado.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the conta corrente search dialog and writes its selection into txt_Conta_Corrente and
    ''' lbl_Conta_Corrente. Any effect comes through those controls, not through a value returned to
    ''' the caller.
    ''' </summary>
    Public Function ChamarFormularioPesquisaContaCorrente()
        ' frm_Nome and Codigo_Pesquisado are reset before the dialog opens, so a code from a
        ' previous search cannot carry over into this one.
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0
        ' The SELECT lists the columns in the same order as the grid columns added below. It has
        ' no WHERE clause; the row filter is passed separately in filtroSqlPesquisa.
        Dim SQL As New System.Text.StringBuilder
        SQL.AppendLine("SELECT CD_CONTA_CORRENTE")
        SQL.AppendLine(vbTab & " , CD_FILIAL")
        SQL.AppendLine(vbTab & " , DS_CONTA_CORRENTE")
        SQL.AppendLine(vbTab & " , NR_AGENCIA")
        SQL.AppendLine(vbTab & " , NR_CONTACORRENTE")
        SQL.AppendLine(vbTab & " , CD_ENTIDADE")
        SQL.AppendLine(vbTab & " , X_CONTA_ADIANTAMENTO_CLIENTE_DESCRICAO")
        SQL.AppendLine(vbTab & " , X_CONTA_ADIANTAMENTO_FORNECEDOR_DESCRICAO")
        SQL.AppendLine("FROM SEL_FINANCEIRO_CONTA_CORRENTE")
        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Contas Correntes"
        ' Each call pairs a header with a field from the SELECT, followed by flags, a width and an
        ' alignment. Of these columns, only "Conta Corrente" has its first flag set to True.
        parametros.AdicionarColunaGrid("Código", "CD_CONTA_CORRENTE", False, 75, True, False, DataGridViewContentAlignment.TopCenter)
        parametros.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 75, True, False, DataGridViewContentAlignment.TopCenter)
        parametros.AdicionarColunaGrid("Conta Corrente", "DS_CONTA_CORRENTE", True, 382, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Agência", "NR_AGENCIA", False, 100, True, False, DataGridViewContentAlignment.TopCenter)
        parametros.AdicionarColunaGrid("C/C", "NR_CONTACORRENTE", False, 100, True, False, DataGridViewContentAlignment.TopCenter)
        parametros.AdicionarColunaGrid("Entidade", "CD_ENTIDADE", False, 75, False, False, DataGridViewContentAlignment.TopCenter)
        parametros.AdicionarColunaGrid("Adto. Cliente", "X_CONTA_ADIANTAMENTO_CLIENTE_DESCRICAO", False, 115, False, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Adto. Fornecedor", "X_CONTA_ADIANTAMENTO_FORNECEDOR_DESCRICAO", False, 135, False, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "SEL_FINANCEIRO_CONTA_CORRENTE"
        ' With multi-selection on, codigoSelecionados can hold several codes separated by
        ' semicolons.
        parametros.habilitaMultSelecao = True
        parametros.orderBy = "CD_FILIAL"
        parametros.sqlPesquisa = SQL.ToString()
        ' Restricts the search to rows with X_EXIBE_FLUXO_CAIXA = 1, kept apart from sqlPesquisa.
        parametros.filtroSqlPesquisa = "X_EXIBE_FLUXO_CAIXA = 1"
        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        SQL = Nothing
        ' ShowDialog blocks until the search form closes. The results are then read from
        ' frmPesquisa and from Variaveis.SelecionouRegistroPesquisa.
        frmPesquisa.ShowDialog()
        ' The label is cleared first, so a cancelled search or a multiple selection leaves it
        ' blank.
        lbl_Conta_Corrente.Text = ""
        If Variaveis.SelecionouRegistroPesquisa Then
            txt_Conta_Corrente.Text = frmPesquisa.codigoSelecionados
            ' Counts the selected codes by splitting on ';': "3;7;12" gives 3 and "5" gives 1. If
            ' codigoSelecionados is Nothing, the ?. chain yields an Integer? with no value.
            Dim qtdSelecionados As Integer? = frmPesquisa.codigoSelecionados?.Split(";"c).Select(Function(x) x).Count()
            If qtdSelecionados.HasValue Then
                ' Only a single code is looked up for its description. With several codes the text
                ' box holds the list and the label stays empty.
                If qtdSelecionados = 1 Then
                    BuscaNomePesquisaSecundaria(txt_Conta_Corrente.Text, "SEL_FINANCEIRO_CONTA_CORRENTE", lbl_Conta_Corrente, txt_Conta_Corrente, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
                End If
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here,
        ' after its properties have been read.
        frmPesquisa.Dispose()
    End Function
#End Region

    ''' <summary>
    ''' The natureza CME field filters keystrokes through Numeros like the other code fields.
    ''' </summary>
    Private Sub txt_CME_DUF_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CME_DUF_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_CME_DUF.GotFocus
        ComFocus(Me, txt_CME_DUF, "Código da Natureza.", 0)
    End Sub
    Private Sub txt_CME_DUF_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_CME_DUF.LostFocus
        SemFocus(Me, txt_CME_DUF, 1)
    End Sub
    ''' <summary>
    ''' Opens the CME search and then reads the chosen code or codes back from
    ''' Variaveis.codigos_Pesquisados.
    ''' </summary>
    Private Sub btn_CME_DUF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_CME_DUF.Click
        Try
            ' Unlike the other buttons, this uses the full form name plus "_CME_DUF", without
            ' truncating to 18 characters.
            Variaveis.frm_Nome = Me.Name & "_CME_DUF"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

            ' A semicolon means several natures were chosen: "4;9" is copied into the text box as
            ' is, and the label shows "[FILTRO MULTIPLO]" instead of a description.
            If Variaveis.codigos_Pesquisados.Contains(";") Then
                Me.txt_CME_DUF.Text = (Variaveis.codigos_Pesquisados)
                Me.lbl_CME_DUF.Text = "[FILTRO MULTIPLO]"
            Else
                ' A single code is sent to BuscaNomePesquisaSecundaria, which receives the text
                ' box and label together with the TBL_CME table and column names.
                BuscaNomePesquisaSecundaria(Variaveis.codigos_Pesquisados, "TBL_CME", Me.lbl_CME_DUF, Me.txt_CME_DUF, "DS_CME", "CD_CME", "", True, False)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates a single natureza code against TBL_CME. Unlike the other lookups, it shows no
    ''' status message and does not call DoEvents before the query.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            If txt_CME_DUF.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Non-numeric text skips the query and goes to the Else branch, which clears the label
            ' and the error icon.
            If IsNumeric(Me.txt_CME_DUF.Text) Then
                Dim SQL As String
                Dim Rst As New ADODB.Recordset
                Rst.ActiveConnection = ConexaoBd.CnBanco
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " + Me.txt_CME_DUF.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                SQL = ""
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' An unknown code keeps focus in the field, the same as in the other lookups.
                    e.Cancel = True
                Else
                    Me.lbl_CME_DUF.Text = Rst.Fields("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                Me.lbl_CME_DUF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user picks an item, not when SelectedIndex is
    ''' set in code. Picking index 1 forces cmb_Data_Filtrar to index 2; any other choice leaves it
    ''' unchanged.
    ''' </summary>
    Private Sub cmbExibirDesdobramentoContasAPagar_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbExibirDesdobramentoContasAPagar.SelectionChangeCommitted
        If cmbExibirDesdobramentoContasAPagar.SelectedIndex = 1 Then
            cmb_Data_Filtrar.SelectedIndex = 2
        End If
    End Sub
End Class
