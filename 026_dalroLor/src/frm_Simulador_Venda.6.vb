' Simulates a sale price for a product from cost and percentage fields, and can run the
' calculation in reverse to find the profit margin that yields a target sale price. The form's
' text boxes serve as the calculator's inputs and outputs. The reverse search writes trial margins
' into txt_PrMargem_Lucro, calls Formata_Campos(False) and reads txt_PrPreco_Sugerido back, so
' each trial overwrites what the user sees until the final value is written. Load reads company
' and branch settings through ADODB recordsets, wires up the pre-calculation recordsets and
' services, and fills the markup expense; FormClosed releases those recordsets. The per-field
' handlers recalculate through Formata_Campos(True) whenever a percentage changes.
Imports System.ComponentModel

Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Empresa
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros

Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

#Region "Objetos"

#End Region

#Region "Simulador de Margem de Lucro Reverso"


    ''' <summary>
    ''' Runs one evaluation of the form's own price calculation. It writes the margin into the
    ''' margin field, recalculates with Formata_Campos(False) and reads back the suggested price.
    ''' The margin field keeps the trial value afterwards, so callers must write the value they want
    ''' to keep. The CType conversion parses using the current culture.
    ''' </summary>
    Private Function Calcular_Preco_Sugerido_Para_Margem(margem As Double) As Double
        txt_PrMargem_Lucro.Text = margem
        Formata_Campos(False)
        Return CType(txt_PrPreco_Sugerido.Text, Double)
    End Function

    ''' <summary>
    ''' Turns a margin from the bisection into one with four decimal places, then tests the two
    ''' neighbours one step of 0.0001 away and keeps whichever price lands closest to the target.
    ''' For example, 25.12347 rounds to 25.1235, and 25.1234 and 25.1236 are then tried. A tie keeps
    ''' the base because the comparison is strict.
    ''' </summary>
    Private Function Refinar_Margem_Para_Valor_Venda(margemBruta As Double, valorVendaAlvo As Double) As Double
        Dim base As Double = Math.Round(margemBruta, 4)

        Dim melhorMargem As Double = base
        Dim menorDiferenca As Double = Math.Abs(Calcular_Preco_Sugerido_Para_Margem(base) - valorVendaAlvo)

        ' Steps -1 and then 1, so exactly two neighbours are evaluated.
        For deslocamento As Integer = -1 To 1 Step 2
            Dim margemAjustada As Double = Math.Round(base + (deslocamento * 0.0001), 4)
            Dim diferenca = Math.Abs(Calcular_Preco_Sugerido_Para_Margem(margemAjustada) - valorVendaAlvo)

            If diferenca < menorDiferenca Then
                menorDiferenca = diferenca
                melhorMargem = margemAjustada
            End If
        Next

        Return melhorMargem
    End Function

    ''' <summary>
    ''' Searches for the margin whose suggested price equals valorVendaAlvo, by bisection between
    ''' -1000 and just under 100 minus the sum of the percentage costs. On success it leaves that
    ''' margin in the field and returns True. On any failure it restores the original margin text,
    ''' recalculates and returns False. Every percentage text box must parse as Double, because a
    ''' failed CType throws out of this function.
    ''' </summary>
    Private Function Calcular_Margem_Lucro_Reversa(valorVendaAlvo As Double) As Boolean
        Dim margemOriginal As String = txt_PrMargem_Lucro.Text

        Dim custosPercentuais As Double = CType(txt_PrIcms.Text, Double) + CType(txt_PrPis.Text, Double) + CType(txt_PrCofins.Text, Double) + CType(txt_PrIPI.Text, Double) + CType(txt_PrFrete.Text, Double) + CType(txt_PrCusto_Financeiro.Text, Double) + CType(txt_PrComissao.Text, Double) + CType(txt_PrOutros.Text, Double)
        Dim faixaMinimaSegura As Double = -1000
        ' Keeps the margin plus all percentage costs below 100. For example, costs totalling 30
        ' give an upper bound of 69.99.
        Dim faixaMaximaBruta As Double = 100 - custosPercentuais - 0.01

        ' With costs of about 1099.99 or more, no interval above -1000 is left to search.
        If faixaMaximaBruta <= faixaMinimaSegura Then
            txt_PrMargem_Lucro.Text = margemOriginal
            Formata_Campos(False)
            Return False
        End If

        ' The bracketing assumes the price rises with the margin, so the prices at the two bounds
        ' are the lowest and highest reachable prices.
        Dim valorVendaMinimo As Double = Calcular_Preco_Sugerido_Para_Margem(faixaMinimaSegura)
        Dim valorVendaMaximo As Double = Calcular_Preco_Sugerido_Para_Margem(faixaMaximaBruta)

        ' A price range narrower than one cent means the margin has no useful effect on the price,
        ' so no answer is attempted.
        If Math.Abs(valorVendaMaximo - valorVendaMinimo) < 0.01 Then
            txt_PrMargem_Lucro.Text = margemOriginal
            Formata_Campos(False)
            Return False
        End If

        ' A target outside the reachable prices cannot be hit by bisection. The plain Or evaluates
        ' both comparisons.
        If valorVendaAlvo < valorVendaMinimo Or valorVendaAlvo > valorVendaMaximo Then
            txt_PrMargem_Lucro.Text = margemOriginal
            Formata_Campos(False)
            Return False
        End If

        ' Thirty halvings shrink the interval by 2^30. With costs of 30, the initial width of
        ' 1069.99 ends near 0.000001, which is finer than the four-decimal refinement that
        ' follows.
        For iteracao As Integer = 1 To 30
            Dim margemMeio As Double = (faixaMinimaSegura + faixaMaximaBruta) / 2
            Dim valorVendaMeio As Double = Calcular_Preco_Sugerido_Para_Margem(margemMeio)

            ' When the midpoint price is still below the target, the margin must be higher, so the
            ' lower bound moves up. Otherwise the upper bound comes down.
            If valorVendaMeio < valorVendaAlvo Then
                faixaMinimaSegura = margemMeio
            Else
                faixaMaximaBruta = margemMeio
            End If
        Next

        ' The final interval's midpoint goes to the neighbour check, which settles on four decimal
        ' places.
        Dim margemAproximada As Double = (faixaMinimaSegura + faixaMaximaBruta) / 2
        Dim margemFinal As Double = Refinar_Margem_Para_Valor_Venda(margemAproximada, valorVendaAlvo)

        ' The trial evaluations used False, but the final recalculation uses True, as the field
        ' validation handlers do.
        txt_PrMargem_Lucro.Text = margemFinal
        Formata_Campos(True)
        Return True
    End Function


#End Region

#Region "Configurações"

    ''' <summary>
    ''' Reads the company type and tax regime into Cod_Tipo_Empresa and Cod_Tributacao_Empresa for
    ''' Codigo_Empresa. The first row is read without a RecordCount check, so an empty result raises
    ''' when the fields are read, and the error goes to Trata_Erros with both values left as they
    ''' were.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()


            Dim TbCadastros As New ADODB.Recordset
            Dim texto As String = ""
            With TbCadastros
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            texto = "SELECT NR_TIPO_EMPRESA, " &
                           "CD_TRIBUTACAO " &
                    "FROM DBO.TBL_EMPRESAS " &
                    "WHERE CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCadastros, texto)
            texto = String.Empty

            Cod_Tipo_Empresa = TbCadastros.Fields("NR_TIPO_EMPRESA").Value
            Cod_Tributacao_Empresa = TbCadastros.Fields("CD_TRIBUTACAO").Value

            TbCadastros.Close()
            TbCadastros = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try


    End Sub

    ''' <summary>
    ''' Loads the branch's state code and description into txt_UF and lbl_UF, and the decimal places
    ''' used for quantities and unit values. If no row matches, both decimal counts fall back to 2.
    ''' If a row exists but a column is not numeric, the previous module value stays in place. This
    ''' runs from Load and again from the clear button, so both start from the branch defaults.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbCadastros As New ADODB.Recordset
            Dim texto As String = ""
            With TbCadastros
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            texto = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, " &
                           "NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                           "CD_ESTADO, " &
                           "DS_ESTADO " &
                    "FROM DBO.SEL_EMPRESAS_FILIAIS " &
                    "WHERE CD_FILIAL = " & Codigo_Filial &
                    " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCadastros, texto)
            texto = String.Empty

            If TbCadastros.RecordCount > 0 Then
                ' IsNumeric also rejects DBNull, so a null state code leaves txt_UF untouched.
                If IsNumeric(TbCadastros.Fields("CD_ESTADO").Value) Then
                    txt_UF.Text = TbCadastros.Fields("CD_ESTADO").Value
                End If

                If Not IsDBNull(TbCadastros.Fields("DS_ESTADO").Value) Then
                    lbl_UF.Text = TbCadastros.Fields("DS_ESTADO").Value
                End If

                If IsNumeric(TbCadastros.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                    Numero_Casas_Decimais_Quantidade = TbCadastros.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                End If

                If IsNumeric(TbCadastros.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbCadastros.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If
            Else
                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If

            TbCadastros.Close()
            TbCadastros = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Funções"

    ''' <summary>
    ''' Puts the unit value of the most recent purchase of the product into txt_VlCusto_Calculo. It
    ''' returns silently when the product code is not numeric. Sorting by DT_EMISSAO descending
    ''' makes the first row the latest purchase. With no purchases, the cost field keeps its current
    ''' value. The status returns to "Pronto." only on the success path.
    ''' </summary>
    Private Sub Get_Valor_Ultima_Compra()

        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Última Compra."
            Application.DoEvents()

            Dim TbUltimaCompra As New ADODB.Recordset
            Dim texto As String = ""
            With TbUltimaCompra
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            texto = "SELECT VL_UNITARIO " &
                    "FROM DBO.SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS " &
                    "WHERE (CD_MATERIAL = " & txt_Produto.Text & ") " &
                    "ORDER BY DT_EMISSAO DESC"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbUltimaCompra, texto)
            texto = String.Empty

            If TbUltimaCompra.RecordCount > 0 Then
                txt_VlCusto_Calculo.Text = TbUltimaCompra.Fields("VL_UNITARIO").Value
            End If

            TbUltimaCompra.Close()
            TbUltimaCompra = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Closes only the recordsets whose State is 1, the ADODB open state, because closing a
    ''' recordset that is not open raises. All three references are cleared before Libera_Form
    ''' releases the form.
    ''' </summary>
    Private Sub frm_Simulador_Venda_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbPreCalculo.State = 1 Then
                TbPreCalculo.Close()
            End If
            TbPreCalculo = Nothing

            If TbPreCalculo_Total.State = 1 Then
                TbPreCalculo_Total.Close()
            End If
            TbPreCalculo_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form on the Cd_Sair key unless Shift is held. btn_Sair_Click sends this same key,
    ''' so the button and the shortcut both end here.
    ''' </summary>
    Private Sub frm_Simulador_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Select Case e.KeyCode

                Case Cd_Sair
                    If e.Shift = False Then
                        e.Handled = False
                        Me.Close()
                    End If

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Each key press goes through Enter_Tab for the whole form.
    ''' </summary>
    Private Sub frm_Simulador_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "ToolBar"

    ''' <summary>
    ''' Resets the form through Type_Cast and Habilita_Campo, reloads the branch settings and then
    ''' disables the same three field groups that Load disables. The two lists must stay in sync.
    ''' </summary>
    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click

        Try

            Call Type_Cast(Me)

            Call Habilita_Campo(1, Me)

            Call Carrega_Configuracoes_Filial()

            lab_CME_Saidas_FUF.Enabled = False
            txt_CME_Saidas_FUF.Enabled = False
            btn_CME_Saidas_FUF.Enabled = False
            lbl_CME_Saidas_FUF.Enabled = False

            lab_UF.Enabled = False
            txt_UF.Enabled = False
            btn_UF.Enabled = False
            lbl_UF.Enabled = False

            lab_Grade_Tributaria.Enabled = False
            txt_Grade_Tributaria.Enabled = False
            btn_Grade_Tributaria.Enabled = False
            lbl_Grade_Tributaria.Enabled = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            ' Simulates pressing the key mapped to Cd_Ajuda, so help goes through the same
            ' keyboard path as the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            ' Sends the key mapped to Cd_InfoTab, in the same way as the help button.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Sends the exit key, which frm_Simulador_Venda_KeyDown turns into Me.Close.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "objetos .: Rotinas :. "

    ''' <summary>
    ''' Runs when the form is shown again after a search form. When frm_Nome says the materials
    ''' search returned, the chosen code is copied into txt_Produto and that field's Validating
    ''' handler is invoked directly with a new CancelEventArgs, because setting Text does not raise
    ''' validation. txt_DescCampo is then cleared, since the Validating handlers compare against it
    ''' to skip unchanged fields.
    ''' </summary>
    Private Sub frm_Simulador_Venda_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome

                Case "frm_Materiais"    'Retorno da pesquisa de Materiais

                    Dim evento_Cancel As New CancelEventArgs

                    txt_Produto.Text = frm_Materiais.txt_Codigo.Text
                    txt_Produto_Validating(Me, evento_Cancel)
                    txt_DescCampo = String.Empty

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. The branch and company settings load before the fields are prepared. The
    ''' recordsets get their connection and client cursor before any use. The services are built
    ''' before the markup lookup, and Formata_Campos(True) runs last so the first calculation sees
    ''' every input, including the markup expense.
    ''' </summary>
    Private Sub frm_Simulador_Venda_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            'Imagens Formulario
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Empresa()

            Call Cria_TxtFoco(Me)

            With TbPreCalculo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbPreCalculo_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            lab_CME_Saidas_FUF.Enabled = False
            txt_CME_Saidas_FUF.Enabled = False
            btn_CME_Saidas_FUF.Enabled = False
            lbl_CME_Saidas_FUF.Enabled = False

            lab_UF.Enabled = False
            txt_UF.Enabled = False
            btn_UF.Enabled = False
            lbl_UF.Enabled = False

            lab_Grade_Tributaria.Enabled = False
            txt_Grade_Tributaria.Enabled = False
            btn_Grade_Tributaria.Enabled = False
            lbl_Grade_Tributaria.Enabled = False

            ' Both service objects that take a context share the single BancoContexto resolved
            ' from the Ninject kernel. The price table service uses the repository instance
            ' instead.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _compraServico = New CompraServico(_contexto, Codigo_Empresa, Codigo_Filial)
            _materialServico = New BuscaMaterialServico(_contexto)
            _tabelaPrecoServico = New TabelaPrecoServico(RepositorioBaseEmpresarial.ObterInstancia)

            ' Looks up the markup settings for the current company and branch. When none exist, it
            ' shows "0,00", written with a comma decimal as the percentage fields use. Otherwise
            ' it shows PercentualDespesasFixas. The query is issued twice, once for the null test
            ' and once for the value.
            txt_PrDespesaMarkup.Text = If(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of ConfiguracoesMarkup)($"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}") Is Nothing, "0,00", RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of ConfiguracoesMarkup)($"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}").PercentualDespesasFixas)
            Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#Region "Percentual(ICMS)"

    ''' <summary>
    ''' Each percentage field shows its hint through ComFocus on entry and hands the field to
    ''' SemFocus on exit.
    ''' </summary>
    Private Sub txt_PrIcms_GotFocus(sender As Object, e As EventArgs) Handles txt_PrIcms.GotFocus

        Call ComFocus(Me, txt_PrIcms, "Percentual de Icms.", 0)

    End Sub

    Private Sub txt_PrIcms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrIcms.KeyPress

        ' NumerosD receives the typed character code and the active control's current text, and
        ' the character it returns replaces the typed one.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrIcms_LostFocus(sender As Object, e As EventArgs) Handles txt_PrIcms.LostFocus

        Call SemFocus(Me, txt_PrIcms, 1)

    End Sub

    ''' <summary>
    ''' Skips recalculation when the text still equals txt_DescCampo, and otherwise recalculates
    ''' every field with Formata_Campos(True). The ICMS ST, IPI, COFINS and PIS handlers below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub txt_PrIcms_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrIcms.Validating

        Try

            If txt_PrIcms.Text = txt_DescCampo Then Exit Sub

            Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Percentual(ICMS ST)"

    ''' <summary>
    ''' ICMS ST uses the same handlers as ICMS, with its own hint text.
    ''' </summary>
    Private Sub txt_PrIcmsST_GotFocus(sender As Object, e As EventArgs) Handles txt_PrIcmsST.GotFocus

        Call ComFocus(Me, txt_PrIcmsST, "Percentual de Icms ST.", 0)

    End Sub

    Private Sub txt_PrIcmsST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrIcmsST.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrIcmsST_LostFocus(sender As Object, e As EventArgs) Handles txt_PrIcmsST.LostFocus

        Call SemFocus(Me, txt_PrIcmsST, 1)

    End Sub

    ''' <summary>
    ''' Recalculates only when the ICMS ST value differs from txt_DescCampo.
    ''' </summary>
    Private Sub txt_PrIcmsST_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrIcmsST.Validating

        Try

            If txt_PrIcmsST.Text = txt_DescCampo Then Exit Sub

            Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Percentual(IPI)"

    ''' <summary>
    ''' The IPI handlers follow the ICMS pattern, and IPI is also one of the costs summed by the
    ''' reverse margin search.
    ''' </summary>
    Private Sub txt_PrIPI_GotFocus(sender As Object, e As EventArgs) Handles txt_PrIPI.GotFocus

        Call ComFocus(Me, txt_PrIPI, "Percentual de IPI.", 0)

    End Sub


    Private Sub txt_PrIPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrIPI.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrIPI_LostFocus(sender As Object, e As EventArgs) Handles txt_PrIPI.LostFocus

        Call SemFocus(Me, txt_PrIPI, 1)

    End Sub

    Private Sub txt_PrIPI_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrIPI.Validating

        Try

            If txt_PrIPI.Text = txt_DescCampo Then Exit Sub

            Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Percentual(COFINS)"

    ''' <summary>
    ''' The COFINS handlers follow the ICMS pattern, and COFINS is included in the cost sum that
    ''' limits the reverse search.
    ''' </summary>
    Private Sub txt_PrCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCofins.GotFocus

        Call ComFocus(Me, txt_PrCofins, "Percentual do Cofins.", 0)

    End Sub

    Private Sub txt_PrCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrCofins.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCofins.LostFocus

        Call SemFocus(Me, txt_PrCofins, 1)

    End Sub

    Private Sub txt_PrCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrCofins.Validating

        Try

            If txt_PrCofins.Text = txt_DescCampo Then Exit Sub

            Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Percentual(PIS)"

    ''' <summary>
    ''' The PIS handlers follow the ICMS pattern, and PIS is included in the reverse search's cost
    ''' sum.
    ''' </summary>
    Private Sub txt_PrPis_GotFocus(sender As Object, e As EventArgs) Handles txt_PrPis.GotFocus

        Call ComFocus(Me, txt_PrPis, "Percentual de Pis.", 0)

    End Sub

    Private Sub txt_PrPis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrPis.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrPis_LostFocus(sender As Object, e As EventArgs) Handles txt_PrPis.LostFocus

        Call SemFocus(Me, txt_PrPis, 1)

    End Sub

    Private Sub txt_PrPis_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrPis.Validating

        Try

            If txt_PrPis.Text = txt_DescCampo Then Exit Sub

            Formata_Campos(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region ".Produto."

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        Call SemFocus(Me, txt_Produto, 1)

    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the product search through btn_Produto_Click. The chosen code
    ''' comes back through the Shown handler.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    Call btn_Produto_Click(sender, e)
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' Unlike the percentage fields, the product code is filtered by Numeros, which gets only
        ' the character and not the field's current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

#End Region

End Class
