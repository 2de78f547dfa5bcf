' Implements a Windows Forms screen that sets up and launches fiscal reports. Carrega_Imagens
' assigns icons from frm_Principal's shared image list. Configura_Filtros shows, hides and clears
' filter panels according to the chosen report type. Relatorio copies the screen's choices (dates,
' model index, print style, report name, calling form) into frm_Principal fields and shared
' variables, picks a layout file and title, and passes them to Centra_Relatorio. Every shared
' value is assigned before any Centra_Relatorio call, and the time taken is measured around the
' dispatch.
Imports System.Data.OleDb
Imports dalroLor.frm_Principal
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Variaveis Globais"
    ''' <summary>
    ''' Built by Relatorio, first with the start time and then with the end time and elapsed time;
    ''' nothing else in this form reads it.
    ''' </summary>
    Private Msg As String = String.Empty
    ''' <summary>
    ''' Stays DateTime.MinValue until Relatorio runs and records the moment the run starts.
    ''' </summary>
    Private DtInicio As DateTime = DateTime.MinValue
    Private DtFim As DateTime = DateTime.MinValue
    ''' <summary>
    ''' Elapsed time between DtInicio and DtFim, which Relatorio reduces to the millisecond and
    ''' second totals below.
    ''' </summary>
    Private Ts As TimeSpan = New TimeSpan
    Private TotalEmMilesegundos As Double = 0
    Private TotalEmSegundos As Double = 0
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Empty by default; Relatorio copies it to frm_Principal only when it holds more than blanks.
    ''' </summary>
    Dim Ds_Nome_Relatorio As String = ""
    Private validarFiliaisCarteiraPagamento As Boolean = False
#End Region
#Region "Rotinas Diversas"
    ''' <summary>
    ''' Each button gets an icon by fixed index from the main form's image list. If an index is out
    ''' of range, the exception jumps to the Catch, so the assignments after it are skipped and the
    ''' error is reported through Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' The menu bar gets the same list, so its items can refer to images by index.
            bar_Menu.ImageList = frm_Principal.img_Menus
            '------------------------------------------------
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)
        Catch ex As Exception
            ' The error text appends the name of the running method ("Carrega_Imagens" here), so
            ' the report shows which routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs one report. It stamps the start time and copies the screen's choices into shared state.
    ''' It then selects a layout file and title, first by report type and then by cmb_Layout, and
    ''' calls Centra_Relatorio. Finally it records the elapsed time in Msg and clears frm_Chamou.
    ''' </summary>
    Private Sub Relatorio()
        Try
            DtInicio = DateTime.Now
            Msg = "Inicio do Relatório: " & DtInicio.ToString
            ' The status text is set before DoEvents, so the label repaints before the long work
            ' begins.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Defino o Nome do Relatório a ser Executado.
            '-------------------------------------------
            If Trim(Ds_Nome_Relatorio) <> "" Then
                ' Trim means a name made only of spaces counts as no name, and the main form then
                ' gets an empty string.
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            'Atribuo as Variáveis Globais para Passaqem de Parâmetros.
            '---------------------------------------------------------
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            ' The dates go across as raw text; nothing here checks that they are valid dates.
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            ' SelectedIndex is -1 when no model is selected, and that value is passed on
            ' unchanged.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex

            'Defino o Estilo da Impressão.
            '-----------------------------
            If cmb_Modo_Impressao.Text = "Gráfico" Then
                ' Style 1 is used only when the mode text is exactly "Gráfico"; any other text,
                ' including empty, gives style 2.
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If

            'Marco o Nome do Formulário que Chamou o Relatório.
            '--------------------------------------------------
            frm_Chamou_Relatorio = Me.Name
            ' The same form name is stored in two shared variables, so both readers of those
            ' variables see this screen as the caller.
            nomeRelatorioEdoc = Me.Name

            ' Only the three report types shown enter the dispatch. Any other text launches
            ' nothing, but the timing still runs and frm_Chamou is still cleared.
            Select Case cmb_Relatorio.Text
                Case "Entradas", "Saidas", "Entradas e Saidas"
                    ' The selection formula limits the temporary table to the current user's rows;
                    ' for example, Codigo_Usuario 5 gives "{SRE_TMP_REL_FISCAL.CD_USUARIO} = 5".
                    Ds_Formula_Relatorio = "{SRE_TMP_REL_FISCAL.CD_USUARIO} = " & Codigo_Usuario
                    ' Mid takes the first 14 characters of the form name; for a form named
                    ' frm_Rel_Fiscal, which is exactly 14 characters long, that is the whole name.
                    frm_Chamou = Mid(Me.Name, 1, 14)
                    ' For the first nine layouts, the layout choice fixes the .lay file and the
                    ' report type only changes the title. A layout text that matches no case
                    ' launches nothing.
                    Select Case cmb_Layout.Text
                        Case "Documento"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_Documento.lay", Me.Text, "Relatório Fiscal Entradas Documento.", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_Documento.lay", Me.Text, "Relatório Fiscal Saídas Documento.", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_Documento.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Documento", Nothing, "", 0)
                            End Select
                        Case "Documento Detalhado"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_Documento_Detalhado.lay", Me.Text, "Relatório Fiscal Entradas Documento Detalhado.", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_Documento_Detalhado.lay", Me.Text, "Relatório Fiscal Saídas Documento Detalhado.", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_Documento_Detalhado.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Documento Detalhado.", Nothing, "", 0)
                            End Select
                        Case "Data/Produto"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_DataProduto.lay", Me.Text, "Relatório Fiscal Entradas Data/Produto.", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_DataProduto.lay", Me.Text, "Relatório Fiscal Saídas Data/Produto.", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_DataProduto.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Data/Produto.", Nothing, "", 0)

                            End Select
                        Case "Data"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_Data.lay", Me.Text, "Relatório Fiscal Entradas Data.", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_Data.lay", Me.Text, "Relatório Fiscal Saídas Data.", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_Data.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Data.", Nothing, "", 0)

                            End Select
                        Case "Documento Natureza"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_Documento_Natureza.lay", Me.Text, "Relatório Fiscal Entradas Documento Natureza.", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_Documento_Natureza.lay", Me.Text, "Relatório Fiscal Saídas Documento Natureza.", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_Documento_Natureza.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Documento Natureza.", Nothing, "", 0)
                            End Select
                        Case "CFOP"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_CFOP.lay", Me.Text, "Relatório Fiscal Entradas CFOP", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_CFOP.lay", Me.Text, "Relatório Fiscal Saídas CFOP", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_CFOP.lay", Me.Text, "Relatório Fiscal Entradas e Saídas CFOP.", Nothing, "", 0)

                            End Select
                        Case "Entidade"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_Entidade.lay", Me.Text, "Relatório Fiscal Entradas Entidade", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_Entidade.lay", Me.Text, "Relatório Fiscal Saídas Entidade", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_Entidade.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Entidade.", Nothing, "", 0)

                            End Select
                        Case "CFOP - Produto"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_CFOP_Produto.lay", Me.Text, "Relatório Fiscal Entradas CFOP - Produto", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_CFOP_Produto.lay", Me.Text, "Relatório Fiscal Saídas CFOP - Produto", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_CFOP_Produto.lay", Me.Text, "Relatório Fiscal Entradas e Saídas CFOP - Produto.", Nothing, "", 0)
                            End Select
                        Case "Cidade"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_Cidade.lay", Me.Text, "Relatório Fiscal Entradas Cidade", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_Cidade.lay", Me.Text, "Relatório Fiscal Saídas Cidade", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_Cidade.lay", Me.Text, "Relatório Fiscal Entradas e Saídas Cidade", Nothing, "", 0)

                            End Select
                        Case "DIPJ - Entidade"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_DIPJ_Entidade.lay", Me.Text, "Relatório Fiscal DIPJ Entradas - Entidade", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_DIPJ_Entidade.lay", Me.Text, "Relatório Fiscal DIPJ Saídas - Entidade", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_DIPJ_Entidade.lay", Me.Text, "Relatório Fiscal DIPJ Entradas e Saídas - Entidade", Nothing, "", 0)

                            End Select
                        Case "DIPJ - Produto"
                            Select Case cmb_Relatorio.Text
                                Case "Entradas"
                                    Centra_Relatorio("rel_Fiscal_DIPJ_Produto.lay", Me.Text, "Relatório Fiscal DIPJ Entradas - Produto", Nothing, "", 0)
                                Case "Saidas"
                                    Centra_Relatorio("rel_Fiscal_DIPJ_Produto.lay", Me.Text, "Relatório Fiscal DIPJ Saídas - Produto", Nothing, "", 0)
                                Case "Entradas e Saidas"
                                    Centra_Relatorio("rel_Fiscal_DIPJ_Produto.lay", Me.Text, "Relatório Fiscal DIPJ Entradas e Saídas - Produto", Nothing, "", 0)
                            End Select
                        ' From here on, each layout uses a single file and title whatever report
                        ' type is chosen; "Retenções", for instance, always gets the Saídas title.
                        Case "Extrato IR"
                            Centra_Relatorio("rel_Fiscal_Entidade_Extrato_IR.lay", Me.Text, "Relatório Fiscal - Extrato IR", Nothing, "", 0)
                        Case "Impostos Previstos"
                            Centra_Relatorio("rel_Fiscal_Entradas_Saidas_Impostos_Previstos.lay", Me.Text, "Relatório Fiscal - Impostos Previstos", Nothing, "", 0)
                        Case "Ressarcimento ICMS ST"
                            Centra_Relatorio("rel_Fiscal_Ressarcimento_ICMS.lay", Me.Text, "Relatório Fiscal - Ressarcimento ICMS ST", Nothing, "", 0)
                        Case "Polícia Civil"
                            Centra_Relatorio("rel_Fiscal_Policia_Civil.lay", Me.Text, "Relatório Fiscal - Polícia Civil", Nothing, "", 0)
                        Case "Retenções"
                            Centra_Relatorio("rel_Fiscal_Retencoes.lay", Me.Text, "Relatório Fiscal Saídas - Retenções", Nothing, "", 0)
                    End Select
            End Select
            DtFim = DateTime.Now
            ' The elapsed time is the end minus the start; for example, 1234 ms gives
            ' TotalEmSegundos 1.234, which is shown with four decimals as 1.2340, using the
            ' current culture's separators.
            Ts = DtFim.Subtract(DtInicio)
            TotalEmMilesegundos = Ts.TotalMilliseconds
            TotalEmSegundos = TotalEmMilesegundos / 1000
            Msg = "Fim da Execução do Relatório: " & DtFim.ToString & vbNewLine & "Tempo Total gasto em Milesegundos: " & TotalEmMilesegundos.ToString & " equivalente a " & TotalEmSegundos.ToString("#,##0.0000") & " Segundos."
            ' This reset is reached only when the dispatch finishes without an exception; on an
            ' exception the Catch runs instead and frm_Chamou keeps its value.
            frm_Chamou = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Configura_Layout_Combo_Relatorios()
        Try
            Select Case cmb_Relatorio.Text
                Case "Entradas", "Saidas", "Entradas e Saidas"
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. Habilita_Campo(1, Me) runs first, then the per-type changes below
    ''' override it, and DesabilitaFiltros runs last, so whatever it sets is applied after both. A
    ''' report type not listed gets only the first and last steps.
    ''' </summary>
    Private Sub Configura_Filtros()
        Try
            Habilita_Campo(1, Me)
            Select Case cmb_Relatorio.Text
                ' Saídas shows the cupom fiscal, series, packaging and seller-origin panels and
                ' defaults the cupom choice to index 1. If the combo has fewer than two items,
                ' that assignment throws, and the rest of this case and DesabilitaFiltros are
                ' skipped.
                Case "Saidas"
                    pnl_Exibir_Cupom_Fiscal.Visible = True
                    cmb_Exibir_Cupom_Fiscal.Enabled = True
                    cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1
                    pnl_SerieNF.Visible = True
                    btn_SerieNF.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_SerieNF.Enabled = True
                    pnl_Tipo_Embalagem.Visible = True
                    btn_Tipo_Embalagem.Enabled = True
                    lab_Tipo_Embalagem.Enabled = True
                    txt_Tipo_Embalagem.Enabled = True
                    pnl_VendedorOrigem.Visible = True
                ' Entradas hides the Saídas-only panels and also clears their text and description
                ' labels. Hidden controls keep their text, so clearing them stops an earlier
                ' choice from being read in an Entradas run.
                Case "Entradas"
                    pnl_SerieNF.Visible = False
                    btn_SerieNF.Enabled = False
                    lab_Vendedor.Enabled = False
                    txt_SerieNF.Enabled = False
                    txt_SerieNF.Text = ""
                    lbl_SerieNF.Text = ""
                    pnl_Tipo_Embalagem.Visible = False
                    btn_Tipo_Embalagem.Enabled = False
                    lab_Tipo_Embalagem.Enabled = False
                    txt_Tipo_Embalagem.Enabled = False
                    txt_Tipo_Embalagem.Text = ""
                    lbl_Tipo_Embalagem.Text = ""
                    pnl_Exibir_Cupom_Fiscal.Visible = False
                    cmb_Exibir_Cupom_Fiscal.Enabled = False
                    pnl_VendedorOrigem.Visible = False
                ' The combined type shows the cupom and packaging filters and enables the seller
                ' label, but hides and clears the series filter, as Entradas does.
                Case "Entradas e Saidas"
                    pnl_Exibir_Cupom_Fiscal.Visible = True
                    cmb_Exibir_Cupom_Fiscal.Enabled = True
                    cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1
                    pnl_SerieNF.Visible = False
                    btn_SerieNF.Enabled = False
                    lab_Vendedor.Enabled = True
                    txt_SerieNF.Enabled = False
                    txt_SerieNF.Text = ""
                    lbl_SerieNF.Text = ""
                    pnl_Tipo_Embalagem.Visible = True
                    btn_Tipo_Embalagem.Enabled = True
                    lab_Tipo_Embalagem.Enabled = True
                    txt_Tipo_Embalagem.Enabled = True
                    pnl_VendedorOrigem.Visible = True
            End Select
            ' This runs after every branch, so its settings are applied last, after the per-type
            ' choices above.
            DesabilitaFiltros()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
