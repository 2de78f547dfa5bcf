' Wires the title-entry form's window, toolbar and field events to the form's own routines, which
' live elsewhere in the class: load, close, shortcut keys and the CRUD buttons each delegate to a
' single method. Lookup buttons run a search routine and then send Tab to move focus on. Code
' fields for settlement account, guarantor and wallet check the typed code against the database on
' Validating, put the description in a matching label and report problems through the main
' window's ErrorProvider. The operation lookup fills its code from the shared search variables
' before loading operation data.
Imports Mivorio.Equipamentos
Imports Mivorio.Financeiro
Imports Mivorio.Framework.Classes
Imports Mivorio.Framework.Configuracoes
Imports Mivorio.Framework.Configuracoes.AcertoFinanceiro
Imports Mivorio.Framework.Contabil
Imports Mivorio.Framework.Discos
Imports Mivorio.Framework.Documentos
Imports Mivorio.Framework.Enumeradores
Imports Mivorio.Framework.Financeiro
Imports Mivorio.Framework.Imagens
Imports Mivorio.Framework.Pessoas
Imports Mivorio.Framework.Seguranca
Imports Mivorio.Framework.TOTVS
Imports Mivorio.Framework.Tributos
Imports Mivorio.Framework.WMS

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

    Private Sub frmAcertoFinanceiroTitulosTerceiros_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Procedures.Libera_Form(Me)
    End Sub
    ''' <summary>
    ''' ValidarFecharFormulario's result goes straight into e.Cancel, so True keeps the form open
    ''' and False lets the close go on to FormClosed.
    ''' </summary>
    Private Sub frmAcertoFinanceiroTitulosTerceiros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Me.ValidarFecharFormulario()
    End Sub
    ''' <summary>
    ''' Every key press on the form goes to ExecutarAcaoTeclaAtalho along with the Shift state, so
    ''' the shortcut mapping lives in that one method.
    ''' </summary>
    Private Sub frmAcertoFinanceiroTitulosTerceiros_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub
    Private Sub frmAcertoFinanceiroTitulosTerceiros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)       'pressionando enter pula para o próximo campo
    End Sub
    Private Sub frmAcertoFinanceiroTitulosTerceiros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarFormulario()
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Novo(True)
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Alterar()
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Excluir()
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Gravar()
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Cancelar()
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Informacao()
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' An enabled code box is taken to mean the title has not been saved yet, so the installments
    ''' dialog opens only once a code exists.
    ''' </summary>
    Private Sub btnDetalhamentoParcelas_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoParcelas.Click
        If txt_Codigo.Enabled Then
            MsgBox("Salve o título para acessar o detalhamento de parcelas")
            Exit Sub
        End If

        ' The parcel form gets the title code parsed with CInt from the code box and is shown
        ' modally, so this form waits until it closes.
        Dim formularioParcelas As New frmAcertoFinanceiroTitulosTerceirosParcelas(CInt(txt_Codigo.Text))
        formularioParcelas.ShowDialog()
    End Sub
#Region "Campos"
    ''' <summary>
    ''' Each lookup button runs its search and then sends a Tab keystroke so focus leaves the button
    ''' for the next control in tab order.
    ''' </summary>
    Private Sub btn_Avalista_Click(sender As Object, e As EventArgs) Handles btn_Avalista.Click
        PesquisarAvalista()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        PesquisarCarteira()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        PesquisarCliente()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Cta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Cta_Gerencial.Click
        PesquisarContaGerencial()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        PesquisarFilial()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        PesquisarFormaPagamento()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        PesquisarMoeda()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        PesquisarVendedor()
        SendKeys.Send("{TAB}")
    End Sub
#End Region
#Region "Operação"
    ''' <summary>
    ''' The search form reports through shared state: SelecionouRegistroPesquisa says whether a row
    ''' was picked, and Codigo_Pesquisado holds its code.
    ''' </summary>
    Private Sub btnOperacao_Click(sender As Object, e As EventArgs) Handles btnOperacao.Click
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.TitulosTerceiros, "")
        If Variaveis.SelecionouRegistroPesquisa Then
            txtOperacao.Text = CType(Variaveis.Codigo_Pesquisado, String)
            ' The code is checked and its label filled before CarregarDadosOperacao runs, so the
            ' operation is loaded only after the code has been verified.
            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.TitulosTerceiros, True)
            CarregarDadosOperacao()
        End If
    End Sub
#End Region
#Region "Conta Corrente baixa"
    Private Sub txtContaCorrenteBaixa_GotFocus(sender As Object, e As EventArgs) Handles txtContaCorrenteBaixa.GotFocus
        Procedures.ComFocus(Me, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa.", 0)
    End Sub
    Private Sub txtContaCorrenteBaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaCorrenteBaixa.KeyDown
        ' Only the key set in Variaveis.Cd_Campo_Pesq opens the search from the keyboard; other
        ' keys go on to KeyPress.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarContaCorrenteBaixa()
        End If
    End Sub
    Private Sub txtContaCorrenteBaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaCorrenteBaixa.KeyPress
        ' The typed character is swapped for whatever Funcoes.Numeros returns for its character
        ' code, so that function decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtContaCorrenteBaixa_LostFocus(sender As Object, e As EventArgs) Handles txtContaCorrenteBaixa.LostFocus
        Procedures.SemFocus(Me, txtContaCorrenteBaixa, 1)
    End Sub
    ''' <summary>
    ''' An empty box shows the required-field error but does not cancel, so focus can still leave. A
    ''' non-numeric value clears the label and shows the same error, also without cancelling. Only a
    ''' numeric code with no description cancels and keeps focus.
    ''' </summary>
    Private Sub txtContaCorrenteBaixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaCorrenteBaixa.Validating
        Try
            If txtContaCorrenteBaixa.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If IsNumeric(txtContaCorrenteBaixa.Text) = True Then
                ' The text becomes a Long with 0 as the fallback. An empty description from
                ' ObterDescricaoContaCorrenteBaixa is read as a code that does not exist: for
                ' example, "12" with no matching account leaves the label blank, shows the error,
                ' selects the text and cancels.
                lblContaCorrenteBaixa.Text = ObterDescricaoContaCorrenteBaixa(Funcoes.ToLong(txtContaCorrenteBaixa.Text, 0L))
                If String.IsNullOrEmpty(lblContaCorrenteBaixa.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                    txtContaCorrenteBaixa.SelectAll()
                    e.Cancel = True
                Else
                    ' Passing an empty message to Provider_Erro clears any earlier error on this
                    ' box.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lblContaCorrenteBaixa.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch err As Exception
            Procedures.Trata_Erros(err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Avalista"
    Private Sub txt_Avalista_GotFocus(sender As Object, e As EventArgs) Handles txt_Avalista.GotFocus
        Procedures.ComFocus(Me, txt_Avalista, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Avalista_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Avalista.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarAvalista()
        End If
    End Sub
    Private Sub txt_Avalista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Avalista.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Avalista_LostFocus(sender As Object, e As EventArgs) Handles txt_Avalista.LostFocus
        Procedures.SemFocus(Me, txt_Avalista, 1)
    End Sub
    Private Sub txt_Avalista_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Avalista.Validating
        Dim Rst_Pesq2 As ADODB.Recordset
        Dim Ssql As String

        Try
            ' The box is left untouched when it holds the shared value Variaveis.txt_DescCampo.
            If txt_Avalista.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' IsNumeric("") is False, so a blank guarantor clears the label and error without
            ' cancelling, which makes this field optional, unlike the wallet and settlement
            ' account fields.
            If IsNumeric(txt_Avalista.Text) = True Then
                ' The status text is set and DoEvents pumps pending messages so the message can
                ' paint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Avalista."
                System.Windows.Forms.Application.DoEvents()

                Rst_Pesq2 = New ADODB.Recordset()
                With Rst_Pesq2
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO load the whole result, so RecordCount below
                    ' gives the real row count rather than -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                    ' Only the number from Funcoes.ToLong is joined into the SQL, never the raw
                    ' text. A valid numeric code with no row in TBL_ENTIDADES cancels validation.
                    Ssql = "SELECT DS_ENTIDADE " & "FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Funcoes.ToLong(txt_Avalista.Text, 0L)
                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesq2, Ssql)
                    Ssql = String.Empty


                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Avalista, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        txt_Avalista.SelectAll()
                        e.Cancel = True
                    Else
                        ' The first row's DS_ENTIDADE becomes the label text, and the empty
                        ' message clears the error icon.
                        lbl_Avalista.Text = .Fields("DS_ENTIDADE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Avalista, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Pesq2 = Nothing
            Else
                lbl_Avalista.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Avalista, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch err As Exception
            Procedures.Trata_Erros(err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region
#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarCarteira()
        End If
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub
    ''' <summary>
    ''' Validation runs in this order: blank code (error, label cleared, no cancel), the shared
    ''' placeholder value (skipped), then a database lookup for numeric input. Any other non-numeric
    ''' text gets the required-field error without cancelling.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim Rst_Pesq As ADODB.Recordset
        Dim Ssql As String
        Try
            If txt_Carteira.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Carteira.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()
                Rst_Pesq = New ADODB.Recordset()
                Rst_Pesq.ActiveConnection = ConexaoBd.CnBanco
                Rst_Pesq.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The flag picks the query: Funcoes.ValidarFiliaisCarteira builds it from the code
                ' as an Integer, otherwise an inline query is used. Either query must return a
                ' DS_CARTEIRA column for the label line below.
                If _validarFiliaisCarteiraFormaPagamento Then

                    Ssql = CType(Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True), String)

                Else
                    ' The inline query finds the wallet only when it is active (X_ATIVO = 1) and
                    ' has X_SOMENTE_VENDA = 1. For example, code 7 for an inactive wallet returns
                    ' no row and validation is cancelled.
                    Ssql = "SELECT DS_CARTEIRA " &
                           "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                           "WHERE CD_CARTEIRA = " & Funcoes.ToLong(txt_Carteira.Text, 0L) & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesq, Ssql)

                Ssql = String.Empty

                If Rst_Pesq.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    txt_Carteira.SelectAll()
                    ' Cancelling keeps focus in the box with its text selected until a code that
                    ' exists is typed.
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Rst_Pesq.Fields("DS_CARTEIRA").Value
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed and released here, on the path that opened it.
                Rst_Pesq.Close()
                Rst_Pesq = Nothing
            Else
                lbl_Carteira.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch err As Exception
            ' Errors are not rethrown; they are passed to Trata_Erros with the method name added,
            ' and e.Cancel stays as it was when the error happened.
            Procedures.Trata_Erros(err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Cliente"
    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        ' The client field calls ComFocus with 1 as its last argument, the same as the wallet
        ' field, while the settlement account and guarantor fields pass 0.
        Procedures.ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub
    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarCliente()
        End If
    End Sub
    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Procedures.SemFocus(Me, txt_Cliente, 1)
    End Sub
#End Region

End Class
