' Supports a form that lists fiscal coupons and imports the ones the user selects into a note. The
' helpers quote SQL text literals, compose lot and harvest details for a note line, strip an
' observation's trailing "MD-5" part, and run the prorated-discount adjustment for each coupon row
' marked X_GERAR. On Load the form loads permissions and layout, reads the document type from
' frm_Outras_Notas, and shows or hides the return-quantity column and the item grids from that
' type's CD_TIPO_DEVOLUCAO. It then fills company and branch defaults and reads PDV, billing and
' system settings into shared fields. Key handlers route search, table-info and exit shortcuts,
' and the company and branch boxes accept only digits and check the company code against
' TBL_EMPRESAS.
Imports System.Globalization
Imports System.Text
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.DevolucaoRetornoSimples
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region
    ''' <summary>
    ''' Returns a quoted SQL literal with embedded single quotes doubled, so "d'agua" becomes
    ''' "'d''agua'". When the input is null, empty or blank, the default is quoted instead. If the
    ''' default is Nothing, the bare keyword NULL is returned. VB treats an empty string as equal to
    ''' Nothing, so an empty default also yields NULL.
    ''' </summary>
    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            If valorPadrao <> Nothing Then
                Return String.Format("'{0}'", valorPadrao.Replace("'", "''"))
            Else
                Return "NULL"
            End If
        End If

        Return String.Format("'{0}'", valorEntrada.Replace("'", "''"))
    End Function

    ''' <summary>
    ''' The parameter has no type, so it arrives as Object; CInt inside the filter converts it again
    ''' for every lot record compared.
    ''' </summary>
    Private Function ObterInformacaoAdicionalLoteNfe(codigoLoteItemCupom) As String
        If String.IsNullOrEmpty(codigoLoteItemCupom) Then Return ""

        Dim contexto = IoC.Kernel.Get(Of BancoContexto)()
        ' The filter runs over BuscarTodosRegistros. FirstOrDefault returns Nothing when no lot
        ' matches, and the text then stays empty.
        Dim cupom_item_lote = contexto.BuscarTodosRegistros(Of Tabelas.Materiais.Lote)().FirstOrDefault(Function(x) x.CodigoLote = CInt(codigoLoteItemCupom))
        ' Each optional part adds its own leading space, so an absent Espécie, Peneira or
        ' Certificado leaves no gap behind. Only the label "Lote:" is always written once a lot is
        ' found.
        Dim builder = New StringBuilder()

        If Not cupom_item_lote Is Nothing Then
            builder.Append(String.Format("Lote: {0}", cupom_item_lote.Descricao))
            builder.Append(String.Format("{0}", If(Not String.IsNullOrEmpty(cupom_item_lote.Especie), $" Espécie: {cupom_item_lote.Especie}", "")))
            builder.Append(String.Format("{0}", If(Not String.IsNullOrEmpty(cupom_item_lote.Peneira), $" Peneira: {cupom_item_lote.Peneira}", "")))
            builder.Append(String.Format("{0}", If(Not String.IsNullOrEmpty(cupom_item_lote.Certificado), $" Certificado: {cupom_item_lote.Certificado}", "")))

            ' The harvest is looked up only when the lot carries a CodigoSafra, giving a tail such
            ' as " Safra: 3 - description".
            If cupom_item_lote.CodigoSafra.HasValue Then
                Dim safra = contexto.BuscarTodosRegistros(Of Cereais.Safra)().FirstOrDefault(Function(x) x.CodigoSafra = cupom_item_lote.CodigoSafra)
                If Not safra Is Nothing Then
                    builder.Append(String.Format("{0}", If(Not safra.CodigoSafra.IsNullOrEmpty, $" Safra: {safra.CodigoSafra.ToString}", "")))
                    builder.Append(String.Format("{0}", If(Not safra.Descricao.IsNullOrEmpty, $" - {safra.Descricao}", "")))
                End If
            End If
        End If

        ' The text is trimmed and then cut to at most 500 characters. A 620-character result keeps
        ' its first 500, and a 40-character one is returned whole.
        Dim texto = builder.ToString().Trim()
        Return texto.Substring(0, If(texto.Length > 500, 500, texto.Length))
    End Function

    ''' <summary>
    ''' Calls AjustarDescontoRateado once for each coupon row whose X_GERAR box is ticked, passing
    ''' the note code and that row's CD_PDV. Unticked rows are skipped, and a new OutrasNotasServico
    ''' is built for every call.
    ''' </summary>
    Private Sub AjustarDescontoRateio(codigoNota As Long)
        For Linha_Atual As Integer = 0 To dgv_Cupom.RowCount - 1
            If CBool(dgv_Cupom.Rows(Linha_Atual).Cells("X_GERAR").Value) = True Then
                Call New OutrasNotasServico(RepositorioBaseEmpresarial.ObterInstancia).AjustarDescontoRateado(codigoNota, dgv_Cupom.Rows(Linha_Atual).Cells("CD_PDV").Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns everything before the first "MD-5", so "Venda balcão MD-5: abc" gives "Venda balcão
    ''' ". Text without the marker, including an empty string, comes back unchanged.
    ''' </summary>
    Public Function RemoverMD5(observacao As String) As String
        If observacao.Length > 0 AndAlso observacao.Contains("MD-5") Then
            Return observacao.Substring(0, observacao.IndexOf("MD-5"))
        Else
            Return observacao
        End If
    End Function

    ''' <summary>
    ''' Sets the header alignment of the four grids by column name. Numeric value columns go right,
    ''' names go left, and codes and dates are centred.
    ''' </summary>
    Private Sub Alinha_Header()
        ' Any column name missing from a grid throws here. Every later line is then skipped,
        ' including the AutoGenerateColumns settings at the end.
        Try
            dgv_Cupom.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("DS_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("VL_TOTAL_CUPOM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Cupom.Columns("NR_CUPOM_FISCAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("VL_TOTAL_CUPOM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom.Columns("VL_TOTAL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom.Columns("CD_IMPRESSORA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Cupom_Importado.Columns("CD_FILIAL_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("CD_CARTEIRA_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("DT_LANCAMENTO_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("DS_FORMA_PAGAMENTO_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("VL_TOTAL_CUPOM_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom_Importado.Columns("CD_CLIENTE_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("DS_CLIENTE_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Cupom_Importado.Columns("NR_CUPOM_FISCAL_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("NR_DOCUMENTO_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("DT_EMISSAO_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Importado.Columns("VL_TOTAL_CUPOM_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom_Importado.Columns("CD_IMPRESSORA_IMPORTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Cupom_Item.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Item.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Item.Columns("X_IMPORTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Item.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom_Item.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom_Item.Columns("VL_TOTAL_LIQUIDO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cupom_Item.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Cupom_Item_Devolvido.Columns("CD_ITEM_DEVOLVIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Item_Devolvido.Columns("CD_MATERIAL_DEVOLVIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Cupom_Item_Devolvido.Columns("NR_QUANTIDADE_DEVOLVIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding data fills only the columns already defined on
            ' each grid. Without it, the grids would gain one column for each field of the source.
            dgv_Cupom.AutoGenerateColumns = False
            dgv_Cupom_Item.AutoGenerateColumns = False
            dgv_Cupom_Importado.AutoGenerateColumns = False
            dgv_Cupom_Item_Devolvido.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a non-numeric range bound with 0 and then shows both bounds in the "Standard"
    ''' format. That format uses two decimals and group separators in the current culture, so 1234.5
    ''' shows as 1,234.50 under an English culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the main form repaint the status text before the formatting runs.
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            txt_VlInicial.Text = Format$(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format$(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Cupom_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the permissions recordset only if it is still open, drops the reference, and
        ' hands the form to Libera_Form.
        If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
        TbPermissoes = Nothing
        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Handles shortcut keys only while Shift is not held. The search key refreshes the data behind
    ''' the selected tab.
    ''' </summary>
    Private Sub frm_Importar_Cupom_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' The tab is matched by its caption text. Renaming a tab page makes the search key
                ' do nothing on that tab.
                Select Case tab_Titulos.SelectedTab.Text
                    Case "Relação de Cupons Emitidos" : Get_Cupom()
                    ' On the imported-coupons tab, the imported list is fetched first and its item
                    ' grid loaded after it.
                    Case "Relação Cupons já Importados"
                        Get_Cupom_Importado()
                        Carrega_Grid_Itens_Importados()
                End Select
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The info key opens Informacao_Tabelas for
                ' TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS. Exit Sub then ends the handler so no
                ' later key test runs.
                Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Cupom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Passes every key press to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load order: permissions, menu tips, header layout, images and saved form settings come
    ''' before any data is read.
    ''' </summary>
    Private Sub frm_Importar_Cupom_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Linha_Atual = 999
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()

            ' Val gives 0 for a blank or non-numeric type box on frm_Outras_Notas. The type code
            ' is written with the invariant culture because it is placed into SQL text.
            Dim codigoTipoDocumento As Long = CLng(Val(frm_Outras_Notas.txt_TipoDoc.Text))

            Cd_Tipo_Devolucao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO_DEVOLUCAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & codigoTipoDocumento.ToString(CultureInfo.InvariantCulture), "", "")

            ' A CD_TIPO_DEVOLUCAO of 7 shows the NR_QUANTIDADE_DEVOLVER column and both item
            ' grids. Any other value hides all three.
            If Cd_Tipo_Devolucao = 7 Then
                dgv_Cupom_Item.Columns("NR_QUANTIDADE_DEVOLVER").Visible = True
                dgv_Cupom_Item_Devolvido.Visible = True
                dgv_Cupom_Item.Visible = True
            Else
                dgv_Cupom_Item.Columns("NR_QUANTIDADE_DEVOLVER").Visible = False
                dgv_Cupom_Item_Devolvido.Visible = False
                dgv_Cupom_Item.Visible = False
            End If


            ' One CancelEventArgs is shared by both validations below, and Load never reads its
            ' Cancel flag. A failed check therefore does not stop loading.
            Dim Cancel As New System.ComponentModel.CancelEventArgs

            ' The company box is filled from Codigo_Empresa only when it does not already hold a
            ' number. txt_Empresa_Validating has no Handles clause, so Load calls it directly to
            ' fill the company label.
            If Not IsNumeric(txt_Empresa.Text) Then
                txt_Empresa.Text = Codigo_Empresa
                txt_Empresa_Validating(Me, Cancel)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                txt_Filial.Text = Codigo_Filial
                txt_Filial_Validating(Me, Cancel)
            End If

            ' The PDV settings are read for Codigo_Empresa and Codigo_Filial, not for the values
            ' in the text boxes.
            Dim dsConfiguracaoPDV As DataSet = New DataSet
            dsConfiguracaoPDV = Get_Configuracoes_PDV(Codigo_Empresa, Codigo_Filial)

            ' Cod_Cliente_Padrao is set only when a settings row exists; otherwise it keeps
            ' whatever value it already held.
            If dsConfiguracaoPDV.Tables.Count > 0 AndAlso
                dsConfiguracaoPDV.Tables(0).Rows.Count > 0 Then

                Cod_Cliente_Padrao = dsConfiguracaoPDV.Tables(0).Rows(0)("CD_CLIENTE_PADRAO").ToString()
            End If

            Dim dsConfiguracaoFaturamento As DataSet = New DataSet
            dsConfiguracaoFaturamento = Get_Configuracoes_Faturamento()

            ' The same guard applies to the billing settings: with no row,
            ' X_Gerar_Observacao_Regra_Automatico stays unchanged.
            If dsConfiguracaoFaturamento.Tables.Count > 0 AndAlso
                dsConfiguracaoFaturamento.Tables(0).Rows.Count > 0 Then

                X_Gerar_Observacao_Regra_Automatico = dsConfiguracaoFaturamento.Tables(0).Rows(0)("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").ToString()
            End If

            ' Reads the document type's X_IMPORTAR_OBS_DOCUMENTOS_DEVOLVIDOS flag and the
            ' system-wide X_VALIDAR_CLIENTES_FILIAL flag into form fields.
            ImportarObservacaoDocumentoDevolvido = RetornarValorConsulta(Of Boolean)($"SELECT X_IMPORTAR_OBS_DOCUMENTOS_DEVOLVIDOS FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {codigoTipoDocumento.ToString(CultureInfo.InvariantCulture)}", False, False)

            validarFiliaisCarteiraPagamento = RetornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Txbox Empresa"

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ' ComFocus and SemFocus receive the hint text shown while the box has focus and the value
        ' 1.
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character goes through NumerosP and is replaced by that function's result.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The lookup key opens the company search, just as the lookup button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a numeric company code against TBL_EMPRESAS and shows its description in lbl_Empresa.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            ' When the box text equals txt_DescCampo, the check is skipped and the label and error
            ' icon stay as they are.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) Then
                Dim RsConsulta = New Recordset
                Dim Consulta As String
                With RsConsulta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CDec followed by invariant formatting writes the code with a dot decimal
                    ' separator, so "12" is placed into the query as 12.
                    Consulta = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & CDec(txt_Empresa.Text).ToString(CultureInfo.InvariantCulture)

                    ' The recordset uses a client-side cursor, which is what makes RecordCount
                    ' usable on the next lines.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConsulta, Consulta)
                    Consulta = String.Empty
                    ' An unknown code shows an error icon and sets e.Cancel. A match fills the
                    ' label and clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsConsulta = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs)
        Try
            ' Stores this form's name in frm_Nome before opening the company search via
            ' Centra_Pesquisa.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Txbox Filial"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Try
            ' ComFocus and SemFocus receive the hint text shown while the branch box has focus and
            ' the value 1.
            ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Branch codes are filtered through NumerosP in the same way as company codes.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The lookup key forwards to btn_Filial_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
