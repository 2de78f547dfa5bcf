' Sets up the receivable title form on Load and handles its client and wallet fields. Load fixes
' the tab order, loads permissions, images and settings, and points both title recordsets at
' CnBanco with client-side cursors. It then copies branch and financial settings into form-level
' flags, decides whether the cost button is enabled, reads the branch-validation flag, gets a
' BancoContexto from the IoC kernel, and only then calls Novo(0). The client box accepts text
' through Letras: a number is resolved against SEL_ENTIDADES and loads that client's defaults,
' while other text opens the client search. Keystrokes in either box set X_Alterou_Valores.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    Private Sub frm_Financeiro_Titulos_AReceber_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab manager is built before the Try, so a failure constructing it is not reported
        ' through Trata_Erros.
        Dim TabEngine = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            TabEngine.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Both recordsets get their connection and client-side cursor here, before Novo(0)
            ' runs at the end of Load.
            TbTitulos_AReceber.ActiveConnection = CnBanco
            TbTitulos_AReceber.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            TbTitulos_AReceber_Total.ActiveConnection = CnBanco
            TbTitulos_AReceber_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim ds_Configuracoes_Filial As DataSet = Get_Configuracoes_Filial()
            ' The setting is read only when a row exists; otherwise Nr_Regime_Apuracao_Custo keeps
            ' its earlier value.
            If ds_Configuracoes_Filial.Tables.Count > 0 AndAlso ds_Configuracoes_Filial.Tables(0).Rows.Count > 0 Then
                Nr_Regime_Apuracao_Custo = CInt(ds_Configuracoes_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString)
            End If

            ' Defaults to False, so when no financial settings row exists, only the regime decides
            ' the cost button.
            Dim Nr_Rateio_Parcelas As Boolean = False
            Dim Ds_Configuracoes_Financeiras As DataSet = Get_Configuracoes_Financeiras()
            If Ds_Configuracoes_Financeiras.Tables.Count > 0 AndAlso Ds_Configuracoes_Financeiras.Tables(0).Rows.Count > 0 Then
                With Ds_Configuracoes_Financeiras.Tables(0).Rows(0)
                    X_Detalhar_Custos_Automatico = CBool(.Item("X_DETALHAR_CUSTOS_CONTAS_ARECEBER_AUTOMATICAMENTE").ToString)
                    Nr_Rateio_Parcelas = CBool(.Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString)
                    X_Conta_Credito_Obrigatorio = CBool(.Item("X_CONTA_CREDITO_OBRIGATORIO").ToString)
                    X_Conta_Debito_Obrigatorio = CBool(.Item("X_CONTA_DEBITO_OBRIGATORIO").ToString)
                    X_Historico_Obrigatorio = CBool(.Item("X_HISTORICO_OBRIGATORIO_CR").ToString)
                    X_Copiar_Desdobro_Copiar_Registro = CBool(.Item("X_COPIAR_DESDOBRO_COPIAR_REGISTRO").ToString)
                    X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber = CBool(.Item("X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER").ToString)
                    ' Stored as the column's text, not converted to a number.
                    nr_Metodo_Recalcular_Parcelas = .Item("NR_METODO_RECALCULAR_PARCELAS").ToString
                End With
            End If

            ' As on the payable side: no cost button for regimes 0 and 2, nor when costs are split
            ' over the instalments.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then btn_Custos.Enabled = False
            If Nr_Rateio_Parcelas Then btn_Custos.Enabled = False

            ' Cleared before Novo(0); after this, only the KeyPress handlers of the client and
            ' wallet boxes set it back to True.
            X_Alterou_Valores = False

            ' This one system-wide flag later decides whether wallet and payment-form codes are
            ' checked against the branch.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Cliente"

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        ' ComFocus and SemFocus are called in pairs on entering and leaving each box, passing the
        ' hint text shown while it has focus.
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    ''' <summary>
    ''' The client is typed by code or by CPF/CNPJ, so letters and punctuation are let through.
    ''' </summary>
    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, True))
        ' Every character key, navigation included, marks the form as changed.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cliente_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A numeric entry is a client code or CPF/CNPJ among the active clients of the branch; its
    ''' default wallet and payment form follow. Other text opens the search of clients.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' When the box holds the prompt text, no lookup is made.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()

                ' One query matches either the code or the unformatted CPF/CNPJ: the same text is
                ' passed once as Long and once as text. A 14-digit entry such as 12345678000190
                ' still fits in Long, so CLng succeeds and the row can match on the document.
                ' Get_Filtro_Entidade_Filial appends the branch filter.
                Dim Rs = Executar_Consulta("SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, NR_CPFCNPJ FROM DBO.SEL_ENTIDADES " &
                                           "WHERE (CD_ENTIDADE = ? OR NR_CPFCNPJ_SEM_FORMATO = ?) AND X_CLIENTE = 1 AND X_ATIVO = 1" & Get_Filtro_Entidade_Filial(Me),
                                           CLng(txt_Cliente.Text), txt_Cliente.Text)
                If Rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Cliente com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The box is overwritten with CD_ENTIDADE, so an entry made by CPF/CNPJ
                    ' becomes the client code before Get_Dados_Padrao_Cliente loads the client's
                    ' defaults.
                    txt_Cliente.Text = Rs.Fields("CD_ENTIDADE").Value
                    lbl_Cliente.Text = Rs.Fields("DS_ENTIDADE").Value & "  CNPJ: " & Rs.Fields("NR_CPFCNPJ").Value & "  -  " & Rs.Fields("DS_CIDADE").Value & "/" & Rs.Fields("DS_UF").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    Call Get_Dados_Padrao_Cliente()
                End If
                Rs.Close()
            ElseIf txt_Cliente.Text <> "" Then
                Call btn_Cliente_Click(sender, e)
            Else
                ' An empty box gets an error icon but e.Cancel stays False, so focus can still
                ' leave.
                lbl_Cliente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' Defaults are loaded only when the box holds a number after the search closes.
            If IsNumeric(txt_Cliente.Text) Then Call Get_Dados_Padrao_Cliente()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Keys go through Numeros, and each press marks the form as changed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
    End Sub

#End Region

End Class
