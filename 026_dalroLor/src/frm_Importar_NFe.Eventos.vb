' Drives the NF-e import screen: loading settings and services, keyboard shortcuts, the menu
' buttons, the notes grid, the Zen query with its wait timer, and validation of the entry fields.
' The menu buttons do not act themselves; they send the bound key, and KeyDown turns the search,
' information and exit keys into Importar_XML, the table information or closing the form.
' btn_Importar_Click runs Validar_Produtos, Importar_Dados and the per-note import in that order,
' then reads the XML again. The Zen query writes the returned XML to a temporary folder and reads
' it through the same Importar_XML. IniciarCronometro, the timer tick and PararCronometro share
' _tempoRestantePesquisaZen and _isTempoEsperaPesquisaZen, keeping the query button disabled until
' the wait ends.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Ninject

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    ''' <summary>
    ''' The services are built here, before any import routine runs. An exception stops the rest of
    ''' Load, so later settings keep their default values, but the form still opens.
    ''' </summary>
    Private Sub frm_Importar_NFe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

            ' The services and repositories the import routines use, on the program's data context.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _repositorioBase = RepositorioBaseEmpresarial.ObterInstancia
            _repositorioFaturamento = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' The Zen service is bound to the branch, company and user current at load time.
            _integracaoZen = New IntegracaoZenServico(_contexto, CInt(Codigo_Filial), CInt(Codigo_Empresa), CInt(Codigo_Usuario))
            ' The purchase configuration is read once here and kept for the whole session of the
            ' form.
            _configurcaoCompras = New CompraConfiguracaoServico(_contexto, CInt(Codigo_Usuario), CInt(Codigo_Filial), CInt(Codigo_Empresa)).BuscarConfiguracaoCompras()
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _compraServico = New CompraServico(_contexto, Codigo_Empresa, Codigo_Filial)

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            Application.DoEvents()
            ' The branch's CNPJ/CPF is read from the filial search view filtered by company and
            ' branch.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS_PESQUISA", "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

            Dim Configuracao_Usuario As DataSet = Get_Configuracoes_Usuario()
            ' Both the table and the row are checked, so a missing user configuration leaves the
            ' almoxarifado flag unchanged.
            If Configuracao_Usuario.Tables.Count > 0 AndAlso Configuracao_Usuario.Tables(0).Rows.Count > 0 Then
                X_Permitir_Usuario_Almoxarifado = Configuracao_Usuario.Tables(0).Rows(0).Item("X_PERMITIR_INFORMAR_ALMOXARIFADO").ToString
            End If

            Dim Configuracao_Padrao_Sistema As DataSet = Get_Configuracoes_Padrao_Sistema()
            ' The three system settings are read only when the configuration row exists; otherwise
            ' the fields keep their defaults.
            If Configuracao_Padrao_Sistema.Tables.Count > 0 AndAlso Configuracao_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                Ds_Caminho_NFE = Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("DS_CAMINHO_IMPORTAR_NFE").ToString
                utilizarCodigoInternoImportacaoXML = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML"))
                validarFiliaisCarteiraPagamento = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL"))
            End If

            Cria_TxtFoco(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_NFe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Libera_Form runs on close.
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The search key reads the XML (file or folder) in ed_ArquivoXML; information and exit as the other screens.</summary>
    Private Sub frm_Importar_NFe_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Any Shift combination is ignored, so shifted keys never trigger the shortcuts.
            If e.Shift Then Exit Sub
            If e.KeyCode = Cd_InfoTab Then
                e.Handled = False
                Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS", "")
            ElseIf e.KeyCode = Cd_Pesquisar Then
                e.Handled = False
                Importar_XML()
            ElseIf e.KeyCode = Cd_Sair Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_NFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Barra de Menu"

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            ' The button sends the key bound to Cd_Pesquisar instead of calling Importar_XML
            ' itself, so a click takes the same path as the key. The other menu buttons below do
            ' the same with their keys.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the ticked notes' products (Validar_Produtos), stages the notes (Importar_Dados) and imports
    ''' each ticked note by its destination: Outras NF (Importar_Nota_Outras) or Faturamento
    ''' (Importar_Nota_Faturamento). The notes are read again afterwards.
    ''' </summary>
    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click
        Try
            ' EndEdit commits a checkbox that is still being edited, so the last tick is counted.
            dgv_Pesquisa.EndEdit()
            ' A DBNull or Nothing in X_IMPORTAR counts as not ticked.
            Dim Marcadas = dgv_Pesquisa.Rows.Cast(Of DataGridViewRow)().
                Where(Function(r) Not IsDBNull(r.Cells("X_IMPORTAR").Value) AndAlso r.Cells("X_IMPORTAR").Value IsNot Nothing AndAlso CBool(r.Cells("X_IMPORTAR").Value)).ToList()
            If Marcadas.Count = 0 Then
                MsgBox("Nenhuma NF-e selecionada para importação!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
            ' The dialog defaults to No.
            If MsgBox("Confirma Importar as NF-e Selecionadas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' If the product check fails, nothing is staged or imported.
            If Not Validar_Produtos() Then Exit Sub
            Importar_Dados()

            ' Contador counts the ticked rows in grid order and is passed to each import. It also
            ' advances for rows whose destination matches neither case.
            _importacaoSucesso = 0
            Dim Contador As Integer = 0
            For Each Linha In Marcadas
                Dim Chave As String = Convert.ToString(Linha.Cells("NR_CHAVE_NFE").Value)
                ' The destination is compared as exact text; any other value skips the row.
                Select Case Convert.ToString(Linha.Cells("DS_DESTINO").Value)
                    Case "Outras NF"
                        Importar_Nota_Outras(Chave, Contador)
                    Case "Faturamento"
                        Importar_Nota_Faturamento(Chave, Contador)
                End Select
                Contador += 1
            Next

            ' Reading the XML again refreshes the grid, so the notes just imported come back
            ' marked and green.
            Importar_XML()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grade"

    ''' <summary>A click on the destination cell opens its list at once.</summary>
    Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        ' Header clicks (index -1) are ignored. The drop-down opens at once only in the DS_DESTINO
        ' column.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Habilitar_DropDownCombo_DataGridView(e, dgv_Pesquisa.Columns(e.ColumnIndex).Name = "DS_DESTINO")
    End Sub

    ''' <summary>The "..." cells search the row's bearer (Portador) or purchase order.</summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim Linha As DataGridViewRow = dgv_Pesquisa.Rows(e.RowIndex)
            Select Case dgv_Pesquisa.Columns(e.ColumnIndex).Name
                Case "btnPortador"
                    ' Codigo_Pesquisado is reset to 0 before the search. A search closed without a
                    ' choice therefore leaves it at 0, and the row is not changed.
                    Codigo_Pesquisado = 0
                    ' frm_Nome is set before the search opens. The _Portador suffix tells this
                    ' call apart from the order search, which passes Me.Name alone.
                    frm_Nome = Me.Name & "_Portador"
                    Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)
                    If Codigo_Pesquisado > 0 Then
                        Linha.Cells("colCodigoPortador").Value = Codigo_Pesquisado
                        Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_PORTADOR FROM DBO.TBL_FINANCEIRO_PORTADOR WHERE CD_PORTADOR = ?", CLng(Codigo_Pesquisado))
                        If Not Rst.EOF Then Linha.Cells("colPortador").Value = Rst.Fields("DS_PORTADOR").Value
                        Rst.Close()
                    End If
                Case "btnOrdemCompra"
                    ' Purchase orders can be picked only for rows not going to Faturamento.
                    If Convert.ToString(Linha.Cells("DS_DESTINO").Value) = "Faturamento" Then Exit Sub
                    Codigo_Pesquisado = 0
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)
                    If Codigo_Pesquisado > 0 Then
                        Linha.Cells("colOrdemCompra").Value = CStr(Codigo_Pesquisado)
                        ' The list belongs to the form, not the row, so it collects the orders
                        ' picked on every row without repeats.
                        ' AtualizarStatusOrdensCompraFaturamentoNota later consumes them in the
                        ' imported note.
                        If Not _listaCodigosOrdensCompra.Contains(CInt(Codigo_Pesquisado)) Then _listaCodigosOrdensCompra.Add(CInt(Codigo_Pesquisado))
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A note already imported shows green and cannot be ticked again.</summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            ' The check runs only for the xImportado cell holding "SIM". It colours the whole row
            ' and locks its tick.
            If e.RowIndex >= 0 AndAlso dgv_Pesquisa.Columns(e.ColumnIndex).Name = "xImportado" AndAlso e.Value IsNot Nothing AndAlso e.Value.ToString() = "SIM" Then
                dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGreen
                dgv_Pesquisa.Rows(e.RowIndex).Cells("X_IMPORTAR").ReadOnly = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Zen"

    ''' <summary>
    ''' Asks the Zen integration for the branch's NF-e XML of the period and reads them as Executar does
    ''' (Importar_XML on a folder of them); the query is then locked for the Zen waiting time.
    ''' </summary>
    Private Sub btnConsultaNfeZen_Click(sender As Object, e As EventArgs) Handles btnConsultaNfeZen.Click
        Try
            ' Both dates must parse; the Validating handlers allow a blank field, so a blank date
            ' is caught here.
            If Not IsDate(txt_dataInicialZen.Text) OrElse Not IsDate(txt_dataFinalZen.Text) Then
                MsgBox("As datas inicial e final devem ser preenchidas e válidas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Deseja Realizar uma Pesquisa?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub

            ' The wait starts before the request, so even a query that returns nothing uses up the
            ' waiting time.
            IniciarCronometro()
            Dim Xmls As List(Of String) = _integracaoZen.RetornarListaRegistrosZen(CDate(txt_dataInicialZen.Text), CDate(txt_dataFinalZen.Text), VelmeZa.Utils.Enums.DocFiscais.Nfe)
            ' A Nothing result stops the timer and frees the button at once. An empty list is not
            ' Nothing: it continues, writes no files, and reads an empty folder.
            If Xmls Is Nothing Then
                MsgBox("Não Foram Identificadas NF-e no Período!", MsgBoxStyle.Information, My.Application.Info.Title)
                PararCronometro()
                Exit Sub
            End If

            ' Each user gets their own folder in the temp path. The folder is deleted and
            ' recreated, so files from an earlier query are never read again.
            Dim Pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "NFe_Zen_" & Codigo_Usuario)
            If IO.Directory.Exists(Pasta) Then IO.Directory.Delete(Pasta, True)
            IO.Directory.CreateDirectory(Pasta)
            For i As Integer = 0 To Xmls.Count - 1
                ' Files are named by position: 0.xml, 1.xml and so on.
                IO.File.WriteAllText(IO.Path.Combine(Pasta, i & ".xml"), Xmls(i))
            Next
            ' After a successful query the timer keeps running; the button comes back only when
            ' the deadline passes.
            Importar_XML(Pasta)
        Catch ex As Exception
            ' A failure releases the button at once instead of making the user wait.
            PararCronometro()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub timerPesquisaZen_Tick(sender As Object, e As EventArgs) Handles timerPesquisaZen.Tick
        AtualizarCronometro()
    End Sub

    ''' <summary>Starts the Zen wait: the query button stays off until the deadline passes.</summary>
    Private Sub IniciarCronometro()
        timerPesquisaZen.Start()
        ' The deadline is set only when no wait is running, so a second start does not extend it.
        ' It is _tempoFixoPesquisaZen minutes from now.
        If Not _isTempoEsperaPesquisaZen Then _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
        _isTempoEsperaPesquisaZen = True
        LblTimerZen.ForeColor = Color.Red
        btnConsultaNfeZen.Enabled = False
        AtualizarLabelZen()
    End Sub

    Private Sub PararCronometro()
        timerPesquisaZen.Stop()
        _isTempoEsperaPesquisaZen = False
        btnConsultaNfeZen.Enabled = True
        LblTimerZen.ForeColor = Color.Green
        LblTimerZen.Text = "Liberado!"
    End Sub

    Private Sub AtualizarCronometro()
        ' Each tick either refreshes the countdown or, once the deadline has passed, stops the
        ' timer and enables the button.
        If _tempoRestantePesquisaZen > DateTime.Now Then
            AtualizarLabelZen()
        Else
            PararCronometro()
        End If
    End Sub

    Private Sub AtualizarLabelZen()
        Dim Restante As TimeSpan = _tempoRestantePesquisaZen - DateTime.Now
        ' The remaining time is clamped to zero, so the label never shows negative values between
        ' the deadline and the next tick.
        If Restante.TotalSeconds < 0 Then Restante = TimeSpan.Zero
        ' The Minutes and Seconds parts are shown with two digits each; for example, 247 seconds
        ' left shows "04:07".
        LblTimerZen.Text = $"Tempo Restante: {Restante.Minutes:D2}:{Restante.Seconds:D2}"
    End Sub

#End Region

#Region "Campos"

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 1)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        Try
            ' A non-empty text equal to txt_DescCampo skips the lookup, so the label and the CME
            ' fields keep their current values.
            If txt_CME.Text = txt_DescCampo AndAlso txt_CME.Text <> "" Then Exit Sub
            If IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()
                ' The code must belong to the current company; a code that exists only for another
                ' company is rejected.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ? AND CD_EMPRESA = ?", CLng(txt_CME.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps the focus in the field until a valid code is typed or the
                    ' field is cleared.
                    e.Cancel = True
                Else
                    ' A typed CME sets the same Codigo_CME and Descricao_CME fields that
                    ' LocalizarNaturezaProduto overwrites for each item.
                    Codigo_CME = txt_CME.Text
                    Descricao_CME = Convert.ToString(Rst.Fields("DS_CME").Value)
                    lbl_CME.Text = Descricao_CME
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' A non-numeric or empty text clears the label and the error icon but leaves
                ' Codigo_CME as it was.
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = txt_DescCampo AndAlso txt_Centro_Custo.Text <> "" Then Exit Sub
            If IsNumeric(txt_Centro_Custo.Text) Then
                ' The cost centre is checked against the view for the current company.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = ? AND CD_EMPRESA = ?", CLng(txt_Centro_Custo.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Centro_Custo.Text = Convert.ToString(Rst.Fields("DS_CENTRO_CUSTO").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                lbl_Centro_Custo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        ' The search key opens the same construction search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btnObra_Click(sender, e)
    End Sub

    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        Try
            If txtObra.Text = txt_DescCampo AndAlso txtObra.Text <> "" Then Exit Sub
            If IsNumeric(txtObra.Text) Then
                ' Unlike CME and cost centre, the construction lookup has no company filter.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = ?", CLng(txtObra.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtObra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblObra.Text = Convert.ToString(Rst.Fields("DS_OBRA").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txtObra, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                lblObra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtObra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Only the backdated option (2) takes a typed entry date.</summary>
    Private Sub cmbDataEntrada_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDataEntrada.SelectedIndexChanged
        ' Only index 2 enables the typed date. Other selected indexes disable it and clear its
        ' error, and no selection (-1) changes nothing.
        If cmbDataEntrada.SelectedIndex = 2 Then
            txt_Data_Entrada.Enabled = True
            ' The required-date icon appears at once when the field is enabled while empty.
            If txt_Data_Entrada.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "A Data Entrada é Obrigatório.", ErrorIconAlignment.MiddleRight)
        ElseIf cmbDataEntrada.SelectedIndex >= 0 Then
            txt_Data_Entrada.Enabled = False
            Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "", ErrorIconAlignment.MiddleRight)
        End If
    End Sub

    Private Sub txt_Data_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_Data_Entrada.GotFocus
        ComFocus(Me, txt_Data_Entrada, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_Data_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Data_Entrada.LostFocus
        SemFocus(Me, txt_Data_Entrada, 1)
    End Sub

    Private Sub txt_Data_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Data_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Data_Entrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_Data_Entrada.Validating
        Try
            ' An empty date shows the error icon but does not cancel, so focus can still leave the
            ' field.
            If txt_Data_Entrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "A Data Entrada é Obrigatório.", ErrorIconAlignment.MiddleRight)
            ElseIf Not Format_Data(txt_Data_Entrada, txt_Data_Entrada.Text) Then
                e.Cancel = True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Entrada, "", ErrorIconAlignment.MiddleRight)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_dataInicialZen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_dataInicialZen.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_dataInicialZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataInicialZen.Validating
        ' A blank date is allowed here; the Zen query checks both dates with IsDate before it
        ' runs.
        If Trim(txt_dataInicialZen.Text) <> "" AndAlso Not Format_Data(txt_dataInicialZen, txt_dataInicialZen.Text) Then e.Cancel = True
    End Sub

    Private Sub txt_dataFinalZen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_dataFinalZen.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_dataFinalZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataFinalZen.Validating
        If Trim(txt_dataFinalZen.Text) <> "" AndAlso Not Format_Data(txt_dataFinalZen, txt_dataFinalZen.Text) Then e.Cancel = True
    End Sub

#End Region

End Class
