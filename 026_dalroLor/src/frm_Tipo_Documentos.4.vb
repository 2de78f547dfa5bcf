' Loads one document-type record into this form's controls, decides whether the
' use-and-consumption combo may be edited, resets the form for a new record and releases its
' recordsets when it closes. Localizar reads the code placed in Codigo_Pesquisado and opens
' TbTipoDoc on SEL_TIPO_DOCUMENTOS filtered by that code. It copies each column into a text box,
' label or combo index, then resets the code to 0 so each code is used once. Novo and the
' FormClosed handler share the same TbTipoDoc recordset and close it when it is open, while the
' status bar on frm_Principal reports each step. Every routine except
' VisibilidadeCampoNotaUsoConsumo sends exceptions to Trata_Erros with the current method name.
Imports System.Text
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the record whose code is in Codigo_Pesquisado. Callers must set that
    ''' field to a non-zero code first, since 0 returns at once without touching the form.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)

            ' The status text is set and DoEvents pumps messages so the bar repaints before the
            ' query runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbTipoDoc
                Dim sSQL As String = ""
                ' ADODB raises an error when Open is called on a recordset that is already open
                ' (State 1), so a recordset left from an earlier search is closed first.
                If .State = 1 Then .Close()

                ' The code is concatenated into the filter, so for Codigo_Pesquisado = 15 the text
                ' ends in "WHERE (CD_TIPODOCUMENTO = 15)".
                sSQL = "SELECT * FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & Codigo_Pesquisado & ")"
                .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the code right after Open means a second call to Localizar does nothing
                ' until a new code is set.
                Codigo_Pesquisado = 0
                sSQL = String.Empty

                ' Key, company and descriptive columns are copied only when they pass the
                ' IsNumeric, IsDBNull or IsDate checks, and a failed check leaves that control
                ' untouched by this method.
                If IsNumeric(.Fields("CD_TIPODOCUMENTO").Value) Then txt_Codigo.Text = .Fields("CD_TIPODOCUMENTO").Value
                If IsNumeric(.Fields("CD_TIPODOCUMENTO").Value) Then lbl_Cod.Text = .Fields("CD_TIPODOCUMENTO").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_TIPODOCUMENTO").Value) Then txt_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Flag columns become combo indexes through Convert.ToInt32, so each combo's item
                ' order must match the stored values (0 to index 0, 1 to index 1). These reads
                ' have no null check, so a DBNull makes Convert.ToInt32 throw and sends control to
                ' the Catch with the remaining controls unfilled.
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                cmb_Gera_Financeiro_CP.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_FIN_CP").Value)
                cmb_Gera_Financeiro_CR.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_FIN_CR").Value)
                cmb_Credito_CIAP.SelectedIndex = Convert.ToInt32(.Fields("X_CREDITO_CIAP").Value)
                cmb_X_Gera_Debito_Entrega.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_DEBITO_ENTREGA").Value)
                Me.cmbNotaCompra.SelectedIndex = Convert.ToInt32(.Fields("X_NOTA_COMPRA").Value)
                Me.cmb_Transferencia.SelectedIndex = Convert.ToInt32(.Fields("X_TRANSFERENCIA").Value)
                cmb_CupomFiscal_Referenciado.SelectedIndex = Convert.ToInt32(.Fields("X_CUPOM_REFERENCIADO").Value)
                cmb_CreditoICMS.SelectedIndex = Convert.ToInt32(.Fields("X_CREDITO_ICMS").Value)
                ' CD_OPERACAO starts at 1 while combo indexes start at 0, so operation 1 selects
                ' index 0 and operation 3 selects index 2.
                cmb_Operacao.SelectedIndex = .Fields("CD_OPERACAO").Value - 1
                ' This value is assigned to SelectedIndex through implicit conversion, as are
                ' NR_TIPO_ENTREGA_FUTURA and NR_SITUACAO_ARMAMENTO, so the stored number must
                ' already be a valid zero-based index.
                cmb_Valor_Unitario.SelectedIndex = .Fields("NR_VALOR_UNITARIO").Value
                cmb_Busca_CST_Natureza_Produto.SelectedIndex = Convert.ToInt32(.Fields("X_BUSCA_CST_MATERIAL").Value)
                cmb_Credito_IPI.SelectedIndex = Convert.ToInt32(.Fields("X_CREDITO_IPI").Value)
                cmb_Nota_Importacao.SelectedIndex = Convert.ToInt32(.Fields("X_NOTA_IMPORTACAO").Value)
                cmb_Nota_Exportacao.SelectedIndex = Convert.ToInt32(.Fields("X_NOTA_EXPORTACAO").Value)
                cmb_Estoque_Futuro.SelectedIndex = Convert.ToInt32(.Fields("X_ESTOQUE_FUTURO").Value)
                cmb_Altera_Valor_Total_Item.SelectedIndex = Convert.ToInt32(.Fields("X_ALTERAR_VALOR_TOTAL_ITEM").Value)
                cmb_Produtor_Rural.SelectedIndex = Convert.ToInt32(.Fields("X_CONTRA_NOTA_PRODUTOR").Value)
                cmb_Simples_Remessa.SelectedIndex = Convert.ToInt32(.Fields("X_SIMPLES_REMESSA").Value)
                cmb_Bloquear_Edicao_Dados.SelectedIndex = Convert.ToInt32(.Fields("X_BLOQUEAR_EDICAO_DADOS").Value)
                cmb_Exibir_Conferencia_Entrega.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_CONFERENCIA_ENTREGA").Value)
                cmb_Conferencia_Produtos.SelectedIndex = Convert.ToInt32(.Fields("X_CONFERENCIA_PRODUTO").Value)
                cmb_Grade_Tributaria.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value)
                cmb_Verificar_Documento_Referenciado.SelectedIndex = Convert.ToInt32(.Fields("X_VERIFICAR_DOCUMENTO_REFERENCIADO").Value)
                cmb_Buscar_Forma_Pagamento_Entidade.SelectedIndex = Convert.ToInt32(.Fields("X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE").Value)
                cmb_Buscar_Carteira_Entidade.SelectedIndex = Convert.ToInt32(.Fields("X_BUSCAR_CARTEIRA_ENTIDADE").Value)
                cmb_Exibe_Valor_Rateio.SelectedIndex = Convert.ToInt32(.Fields("X_VALOR_UNITARIO_RATEIO").Value)
                cmb_Finalidade_NFE.SelectedIndex = Convert.ToInt32(.Fields("NR_FINALIDADE_NFE").Value)
                cmbTipoNotaFinalidade.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_FINALIDADE_NFE").Value)
                cmbFinalidadeNFCom.SelectedIndex = Convert.ToInt32(.Fields("NR_FINALIDADE_NFCOM").Value)
                cmb_Zerar_Valor_Frete_Documento_Origem.SelectedIndex = Convert.ToInt32(.Fields("X_ZERAR_FRETE_DOCUMENTO_ORIGEM").Value)
                cmb_Somar_Frete_Adiantamento.SelectedIndex = Convert.ToInt32(.Fields("X_SOMA_FRETE_ADIANTAMENTO").Value)
                cmb_Utiliza_Abreviatura_Unidade_Conversao.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_ABREVIATURA_UNIDADE_CONVERSAO").Value)
                cmb_Obriga_Informar_Motivo_Devolocao.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_INSERIR_MOTIVO_DEVOLUCAO").Value)
                cmb_Tipo_Entrega_Futura.SelectedIndex = .Fields("NR_TIPO_ENTREGA_FUTURA").Value
                cmbSituacaoArmamento.SelectedIndex = .Fields("NR_SITUACAO_ARMAMENTO").Value
                cmb_Transferencia_Compra_Propria_Filial.SelectedIndex = Convert.ToInt32(.Fields("X_TRANSFERENCIA_COMPRA_PROPRIA_FILIAL").Value)
                cmb_Atualiza_Ficha_Tecnica.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_FICHA_TECNICA").Value)
                cmbFormaEmissao.SelectedIndex = Convert.ToInt32(.Fields("NR_FORMA_EMISSAO").Value)
                cmbGeraDifal.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_DIFAL").Value)
                cmbControlaSeloIPIRole.SelectedIndex = Convert.ToInt32(.Fields("X_SELO_IPI").Value)

                ' Code columns fill text boxes only when numeric, and their descriptions are
                ' loaded further down from the DS_ columns of the same row.
                If IsNumeric(.Fields("CD_CME").Value) Then txt_CME.Text = .Fields("CD_CME").Value
                If IsNumeric(.Fields("CD_CME_TRANSFERENCIA").Value) Then txt_CME_Transferencia.Text = .Fields("CD_CME_TRANSFERENCIA").Value
                If IsNumeric(.Fields("CD_CME_CUPOM_REFERENCIADO").Value) Then txt_CME_Cupom_Referenciado.Text = .Fields("CD_CME_CUPOM_REFERENCIADO").Value
                If IsNumeric(.Fields("CD_OPERACAO_COM_FISCAL").Value) Then txt_Cod_Operacao_Fiscal.Text = .Fields("CD_OPERACAO_COM_FISCAL").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_Forma_Pagamento.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_MENSAGEM").Value) Then txt_OBSSped.Text = .Fields("CD_MENSAGEM").Value
                ' CD_TIPO_DEVOLUCAO is used directly as a combo index, so a NULL leaves the
                ' current selection in place.
                If IsNumeric(.Fields("CD_TIPO_DEVOLUCAO").Value) Then cmb_Tipo_Devolucao.SelectedIndex = .Fields("CD_TIPO_DEVOLUCAO").Value
                If IsNumeric(.Fields("CD_SERIE_NF").Value) Then txt_Serie_Padrao_NF.Text = .Fields("CD_SERIE_NF").Value

                ' These four lines name TbTipoDoc explicitly instead of using the With shorthand,
                ' but both forms refer to the same open recordset.
                cmb_ImportarObsDocumentosDevolvidos.SelectedIndex = Convert.ToInt32(TbTipoDoc.Fields("X_IMPORTAR_OBS_DOCUMENTOS_DEVOLVIDOS").Value)
                cmbExibePainelGerencial.SelectedIndex = Convert.ToInt32(TbTipoDoc.Fields("X_EXIBIR_PAINEL_GERENCIAL").Value)
                cmbGerarNotaVendaProdutoIndustrializado.SelectedIndex = Convert.ToInt32(TbTipoDoc.Fields("X_GERA_NOTA_VENDA_PRODUTO_INDUSTRIALIZADO").Value)
                cmbExibirRelatorioFaturamento.SelectedIndex = Convert.ToInt32(TbTipoDoc.Fields("X_EXIBIR_REL_FATURAMENTO").Value)
                cmb_Grade_Tributaria_Entrada_Transferencia.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZAR_GRADE_TRIBUTARIA_TRANSFERENCIA_ENTRADA").Value)

                cmb_Atualiza_Data_Ultima_Compra.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_DATA_ULTIMA_COMPRA").Value)

                If Not IsDBNull(.Fields("DS_REGRA_OBSERVACAO_DEVOLUCAO").Value) Then
                    txt_Regra_OBS_NF.Text = .Fields("DS_REGRA_OBSERVACAO_DEVOLUCAO").Value
                End If

                ' The view already carries the related descriptions, so no further query is
                ' needed, and each label is filled only when its column is not NULL.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CME").Value) Then lbl_CME.Text = .Fields("DS_CME").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_CME_TRANSFERENCIA").Value) Then lbl_CME_Transferencia.Text = .Fields("DS_CME_TRANSFERENCIA").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_CME_CUPOM_REFERENCIADO").Value) Then lbl_CME_Cupom_Referenciado.Text = .Fields("DS_CME_CUPOM_REFERENCIADO").Value
                If Not IsDBNull(.Fields("DS_SERIE_NF").Value) Then lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE_NF").Value
                If Not IsDBNull(.Fields("DS_MENSAGEM").Value) Then lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value

                ' CBool maps any non-zero flag to index 1 and zero to index 0.
                cmbNotaUsoConsulmo.SelectedIndex = If(CBool(TbTipoDoc.Fields("X_NOTA_USO_CONSUMO").Value), 1, 0)

            End With

            ' The guard matters because no control may have focus when the load ends.
            If ActiveControl IsNot Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If
            ' Controla_Botoes(4) is reached only when every field above loaded without an
            ' exception.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables cmbNotaUsoConsulmo only when txt_CME holds a whole number whose active CME for
    ''' Codigo_Empresa has a DS_CFOP_DENTRO_CONTRIBUINTE that, without its dots, is one of the eight
    ''' listed codes.
    ''' </summary>
    Private Sub VisibilidadeCampoNotaUsoConsumo()

        ' An empty or non-numeric CME disables the combo before any query, and TryParse also means
        ' only a parsed Long reaches the SQL below.
        If (txt_CME.Text = "") Then
            cmbNotaUsoConsulmo.Enabled = False
            Exit Sub
        End If

        Dim codigoCme As Long
        If Not Long.TryParse(txt_CME.Text, codigoCme) Then
            cmbNotaUsoConsulmo.Enabled = False
            Exit Sub
        End If

        Dim parameters As New StringBuilder
        ' REPLACE strips the dots so that a stored "2.551" compares equal to "2551" in the list.
        parameters.AppendLine("SELECT REPLACE(DS_CFOP_DENTRO_CONTRIBUINTE, '.', '')")
        parameters.AppendLine("FROM DBO.SEL_CME")
        parameters.AppendLine($"WHERE CD_EMPRESA = {Codigo_Empresa}")
        parameters.AppendLine("   AND X_ATIVO = 1")
        parameters.AppendLine($"   AND CD_CME = {codigoCme}")

        ' The result is requested as a String and compared whole against the list, so a value with
        ' extra spaces or text does not match and the combo stays disabled.
        Dim cfopUso = New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of String)(parameters.ToString())
        Dim listCfop = New String() {"2551", "2552", "2553", "2554", "2555", "2556", "2557", "5949"}
        Dim existeCfop = listCfop.Contains(cfopUso)
        cmbNotaUsoConsulmo.Enabled = existeCfop
    End Sub

    ''' <summary>
    ''' Comando selects the path. A value of 0 checks the buttons and may offer to save, 2 closes
    ''' the recordset, and any other value only resets the form and buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                ' The test reads as (btn_Editar.Enabled = False) = True, so the save prompt
                ' appears only while btn_Editar is disabled.
                If btn_Editar.Enabled = False = True Then
                    ' MsgBox style 36 is Yes/No with a question icon, and 6 is the Yes result.
                    ' Gravar(0) runs only on Yes, and either answer then goes on to reset the
                    ' form.
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then Gravar(0)
                End If
            End If

            If Comando = 2 Then
                ' Only path 2 closes TbTipoDoc here. Path 0 leaves it open, and Localizar closes
                ' it before its next query.
                If TbTipoDoc.State = 1 Then TbTipoDoc.Close()
            End If

            Type_Cast(Me)

            ' Button state 1 follows a reset, while Localizar sets state 4 after a successful
            ' load.
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed only if open, since Close on a closed ADODB recordset raises an
    ''' error. Each is then set to Nothing before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTipoDoc.State = 1 Then TbTipoDoc.Close()
            TbTipoDoc = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
