' Backs the import pre-calculation form: it loads company and branch settings, fills in the
' currency rate, turns shortcut keys and toolbar clicks into record actions, pre-fills a new
' pre-calculation from a purchase-order item, and checks the supplier code. Load sets up
' permissions and settings, binds the shared recordsets TbPreCalculo and TbPreCalculo_Total to
' CnBanco, then calls Novo(0). Shown then reads frm_Nome to decide whether to load an existing
' record or copy values from the open purchase-order forms. Toolbar buttons do no work themselves:
' they send the matching key, so every action passes through the KeyDown dispatcher. FormClosed
' closes the shared recordsets.
Imports MRG.Controls.UI
Imports ADODB
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.Funcoes
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.Globalization

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

#Region "Rotinas do Sistema"

    ''' <summary>
    ''' Copies the type and taxation codes of company Codigo_Empresa into the globals
    ''' Cod_Tipo_Empresa and Cod_Tributacao_Empresa. RecordCount is not checked, so when no row
    ''' matches, the field read raises an error, the Catch passes it to Trata_Erros, and both
    ''' globals keep their old values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()
            Dim TbEmpresa As New Recordset
            Dim Sql As String
            With TbEmpresa
                .ActiveConnection = CnBanco
                ' A client-side cursor gives ADO a real RecordCount, which the other queries in
                ' this form test. Server-side forward-only cursors report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The company code is joined straight into the SQL text, so Codigo_Empresa must hold a
            ' plain number.
            Sql = "SELECT NR_TIPO_EMPRESA, CD_TRIBUTACAO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEmpresa, Sql)
            Sql = String.Empty
            Cod_Tipo_Empresa = TbEmpresa!NR_TIPO_EMPRESA
            Cod_Tributacao_Empresa = TbEmpresa!CD_TRIBUTACAO
            TbEmpresa.Close()
            TbEmpresa = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the branch's decimal-place settings for quantities and unit values into globals. The
    ''' branch code comes from the Filial box on frm_Compras_Ordem_Compra, so that form must hold a
    ''' number. If it is blank, Long.Parse throws, Trata_Erros reports it, and the decimals stay
    ''' unchanged.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim TbFiliais As New Recordset
            Dim Sql As String
            With TbFiliais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Parsing and reformatting with the invariant culture turns the typed text into a bare
            ' integer, so " 0012 " becomes 12 in the SQL.
            Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO " & _
                           "FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Long.Parse(frm_Compras_Ordem_Compra.txt_Filial.Text, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture) & _
                           " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFiliais, Sql)
            Sql = String.Empty
            ' When a branch row exists, each setting is copied only if its value is numeric, so a
            ' NULL column keeps the previous global value. Only a missing row forces the defaults
            ' below.
            If TbFiliais.RecordCount > 0 Then
                If IsNumeric(TbFiliais!NR_CASAS_DECIMAIS_QUANTIDADES) Then
                    Numero_Casas_Decimais_Quantidade = TbFiliais!NR_CASAS_DECIMAIS_QUANTIDADES
                End If
                If IsNumeric(TbFiliais!NR_CASAS_DECIMAIS_VALOR_UNITARIO) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbFiliais!NR_CASAS_DECIMAIS_VALOR_UNITARIO
                End If
            Else
                ' Falls back to two decimal places for both quantity and unit value.
                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If
            TbFiliais.Close()
            TbFiliais = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets txt_VlCotacao to a neutral rate of 1 when the currency code is not numeric, the launch
    ''' date is not a valid date, or no positive quote exists. Otherwise it uses the currency's most
    ''' recent positive quote. Every exit path except the Catch calls Formata_Campos, so the box is
    ''' always reformatted.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            If Not IsNumeric(Me.txt_Moeda.Text) Then
                Me.txt_VlCotacao.Text = 1
                Formata_Campos()
                Exit Sub
            ElseIf Not IsDate(Me.txt_DtLancamento.Text) Then
                Me.txt_VlCotacao.Text = 1
                Formata_Campos()
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()
            ' The count is checked first so Busca_Campo_Tabela runs only when a quote exists. "TOP
            ' 1" with "ORDER BY DT_COTACAO DESC" picks the newest one. With quotes of 5.10 and
            ' then 5.25 on a later date, the box gets 5.25. The launch date is only validated
            ' above; it does not filter the quotes.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & Me.txt_Moeda.Text & " ") > 0 Then
                Me.txt_VlCotacao.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, _
                                                           "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", _
                                                           "VL_COTACAO > 0 AND CD_MOEDA = " & Me.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                Me.txt_VlCotacao.Text = 1
            End If
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas Genéricas"

    ''' <summary>
    ''' Each shared recordset is closed only if it is open, because ADO raises an error when Close
    ''' is called on a closed recordset. The references are then released before Libera_Form handles
    ''' the form itself.
    ''' </summary>
    Private Sub frm_Pre_Calculo_Importacao_FormClosed(ByVal sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbPreCalculo.State = ObjectStateEnum.adStateOpen Then TbPreCalculo.Close()
            TbPreCalculo = Nothing
            If TbPreCalculo_Total.State = ObjectStateEnum.adStateOpen Then TbPreCalculo_Total.Close()
            TbPreCalculo_Total = Nothing
            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for this form: each configured action key, pressed without Shift, runs
    ''' one action. Shift combinations fall through untouched. The toolbar buttons reach this same
    ''' code by sending these keys, so keyboard and mouse share one path. Handled is left False, so
    ''' the key still travels on to other handlers.
    ''' </summary>
    Private Sub frm_Pre_Calculo_Importacao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                ' Gravar gets 0 as its argument. Shown code does not use any other value.
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the code box before cancelling, but only when the box is enabled,
                ' because a disabled control cannot take focus.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the table name and the SEL_ object name that the information dialog
                ' describes for this screen.
                Call Informacao_Tabelas(Me, "TBL_PRE_CALCULO_IMPORTACAO", "SEL_PRE_CALCULO_IMPORTACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Call Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pre_Calculo_Importacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
    End Sub

    ''' <summary>
    ''' Wraps the key name from Busca_Descricao_Tecla in braces, which is SendKeys notation for a
    ''' named key such as {F5}. SendKeys types into the active window, so the keystroke arrives here
    ''' and KeyDown runs Alterar. The other buttons below work the same way with their own key
    ''' codes.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the help key. The KeyDown dispatcher above has no Cd_Ajuda branch, so nothing in this
    ''' code reacts to it.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the form is visible and branches on frm_Nome. Coming from the registry screen
    ''' with a positive Codigo_Pesquisado, it loads that record. Coming from the purchase-order item
    ''' screen, it either opens the existing pre-calculation for that order and item, or fills a new
    ''' one from the item.
    ''' </summary>
    Private Sub frm_Pre_Calculo_Importacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
                Case "frm_Compras_Ordem_Compra_Itens"
                    ' Remembers the calling form in frm_Detalhamento and keeps the item number in
                    ' Cod_Item_Ordem_Compra for later use.
                    frm_Detalhamento = frm_Chamou
                    Cod_Item_Ordem_Compra = frm_Compras_Ordem_Compra_Itens.ed_Item.Text
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Existe Pré-Cálculo."
                    Application.DoEvents()
                    ' Looks up a pre-calculation already tied to this order and item. Both values
                    ' are joined into the filter as numbers taken from the item form's boxes.
                    Dim Codigo As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PRE_CALCULO", _
                                                              "TBL_PRE_CALCULO_IMPORTACAO", _
                                                              "CD_ORDEM_COMPRA = " & frm_Compras_Ordem_Compra_Itens.ed_Ordem_Compra.Text & _
                                                              " AND CD_ITEM_ORDEM_COMPRA = " & frm_Compras_Ordem_Compra_Itens.ed_Item.Text, "", "")
                    ' A numeric result means a pre-calculation exists. Its code goes into
                    ' Codigo_Pesquisado, which Localizar reads. The method then exits so the
                    ' copy-from-order step below does not overwrite the loaded record.
                    If IsNumeric(Codigo) Then
                        Codigo_Pesquisado = Codigo
                        Call Localizar()
                        Exit Sub
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da Ordem de Compra."
                    Application.DoEvents()
                    Dim Sql As String
                    Dim TbItemOrdemCompra As New Recordset
                    With TbItemOrdemCompra
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' Reads the item row by the CD_ID shown in the item form's lbl_ID, so the
                    ' amounts copied below come from the saved row and not from unsaved edits.
                    Sql = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE " & _
                                   "CD_ID = " & frm_Compras_Ordem_Compra_Itens.lbl_ID.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItemOrdemCompra, Sql)
                    Sql = String.Empty
                    ' When the item row exists, header data comes from the order form, the product
                    ' from the item form, and quantities, amounts and tax rates and values from
                    ' the database row. When it does not exist, the form keeps whatever Novo(0)
                    ' set.
                    If TbItemOrdemCompra.RecordCount > 0 Then
                        Me.ed_Ordem_Compra.Text = frm_Compras_Ordem_Compra.lbl_Cod.Text
                        Me.lbl_Ordem_Compra.Text = frm_Compras_Ordem_Compra.lbl_Fornecedor.Text
                        Me.txt_Fornecedor.Text = frm_Compras_Ordem_Compra.txt_Fornecedor.Text
                        Me.lbl_Fornecedor.Text = frm_Compras_Ordem_Compra.lbl_Fornecedor.Text
                        Me.txt_FrPagto.Text = frm_Compras_Ordem_Compra.txt_FrPagto.Text
                        Me.lbl_FrPagto.Text = frm_Compras_Ordem_Compra.lbl_FrPagto.Text
                        Me.txt_Moeda.Text = frm_Compras_Ordem_Compra.txt_Moeda.Text
                        Me.lbl_Moeda.Text = frm_Compras_Ordem_Compra.lbl_Moeda.Text
                        ' Copies the order's own rate rather than calling Get_Cotacao_Moeda, so
                        ' the pre-calculation starts with the rate the order was made with.
                        Me.txt_VlCotacao.Text = frm_Compras_Ordem_Compra.txt_VlCotacao.Text
                        Me.txt_Produto.Text = frm_Compras_Ordem_Compra_Itens.txt_Produto.Text
                        Me.lbl_Produto.Text = frm_Compras_Ordem_Compra_Itens.lbl_Produto.Text
                        Me.txt_NrQuantidade.Text = TbItemOrdemCompra!NR_QUANTIDADE
                        Me.txt_VlUnitario.Text = TbItemOrdemCompra!VL_UNITARIO
                        Me.txt_VlTotal.Text = TbItemOrdemCompra!VL_TOTAL
                        Me.txt_VlUnitario_Moeda.Text = TbItemOrdemCompra!VL_UNITARIO_MOEDA
                        Me.txt_VlTotal_Moeda.Text = TbItemOrdemCompra!VL_TOTAL_MOEDA
                        Me.txt_PrPis.Text = TbItemOrdemCompra!PR_PIS
                        Me.txt_PrCofins.Text = TbItemOrdemCompra!PR_COFINS
                        Me.txt_VlPis.Text = TbItemOrdemCompra!VL_PIS
                        Me.txt_VlCofins.Text = TbItemOrdemCompra!VL_COFINS
                        Me.txt_PrICMS.Text = TbItemOrdemCompra!AL_ICMS
                        Me.txt_VlICMS.Text = TbItemOrdemCompra!VL_ICMS
                        Me.txt_PrIPI.Text = TbItemOrdemCompra!AL_IPI
                        Me.txt_VlIPI.Text = TbItemOrdemCompra!VL_IPI
                        Me.txt_VlOutras.Text = TbItemOrdemCompra!VL_OUTRAS
                        ' Formatting runs once, after every field has been filled.
                        Call Formata_Campos()
                    End If
                    TbItemOrdemCompra.Close()
                    TbItemOrdemCompra = Nothing
                Case Else
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas Genéricas Componentes"

    ''' <summary>
    ''' Setup order matters: permissions, menu tips, images and form settings load first, then
    ''' branch and company settings, then focus helpers. The shared recordsets are bound to CnBanco
    ''' with client cursors before Novo(0) and any Localizar call use them.
    ''' </summary>
    Private Sub frm_Pre_Calculo_Importacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Empresa()
            Call Cria_TxtFoco(Me)
            With TbPreCalculo
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbPreCalculo_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
            ' Reads the X_VALIDAR_CLIENTES_FILIAL flag from the system defaults table into
            ' validarFiliaisCarteiraPagamento, passing False for both extra arguments.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' This check uses frm_Chamou, while Shown checks frm_Nome. Either one can start
            ' Localizar for a positive Codigo_Pesquisado.
            If frm_Chamou = "CHAMOU_CADASTRO" Then
                If Codigo_Pesquisado > 0 Then
                    Call Localizar()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        ' Shows the hint text for the supplier box while it has focus. SemFocus below undoes the
        ' focus styling, using the same mode 1.
        Call ComFocus(Me, Me.txt_Fornecedor, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, Me.txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' Replaces the typed character with the one Numeros returns for its key code, so Numeros
        ' decides which keystrokes can reach the supplier box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            ' The field-search key opens the same lookup that the supplier button opens.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the supplier code when the box loses focus. An empty or non-numeric value shows the
    ''' required-field error but still lets focus leave. A value equal to txt_DescCampo skips the
    ''' check entirely. A numeric value must match an entity flagged as a supplier.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            If Me.txt_Fornecedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Fornecedor.Text = ""
            ElseIf Me.txt_Fornecedor.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(Me.txt_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim Sql As String
                Dim TbEntidades As New Recordset
                With TbEntidades
                    .ActiveConnection = Global.dalroLor.ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Only rows with X_FORNECEDOR = 1 count. For example, code 15 that exists only as
                ' a customer returns no row and is rejected.
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Fornecedor.Text & " AND X_FORNECEDOR = 1"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEntidades, Sql)
                Sql = String.Empty
                If TbEntidades.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps focus in the box until a valid
                    ' supplier code is entered.
                    e.Cancel = True
                Else
                    Me.lbl_Fornecedor.Text = TbEntidades!DS_ENTIDADE
                    ' Passes an empty message, replacing any earlier error text on the box once
                    ' the supplier name is shown.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbEntidades.Close()
                TbEntidades = Nothing
            Else
                Me.lbl_Fornecedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
