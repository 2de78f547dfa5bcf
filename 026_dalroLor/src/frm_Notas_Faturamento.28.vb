' Validates an invoice record on this form and, once every check passes, issues its electronic
' invoice and runs the follow-on integrations. A single click handler drives the flow: record
' lock, carrier, client and series checks, saving the record if needed, matching multi-currency
' receipts to the total, then a per-item pass over lot and serial-number rules. Documento_NFE and
' the awaited TransmitirIntegracoesApiSiga then run in that order. The status in _statusNfe and
' the integration settings decide whether EnviarEDoc runs afterwards.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Dao
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.SuporteOnline
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xaml.Permissions
Imports Microsoft.Web.WebView2.WinForms
Imports System.Security.Cryptography
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check that fails ends the click early, so issuing only happens after every earlier step
    ''' has passed.
    ''' </summary>
    Private Async Sub btn_Requisicao_Click(sender As Object, e As EventArgs) Handles btn_NFE.Click
        Try
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) Then
                Exit Sub
            End If

            If Not ValidarTransportadora(txt_Codigo.Text, txt_Transportador.Text) Then
                Exit Sub
            End If

            If Not ValidaRegistroMunicaoCliente(txt_Codigo.Text) Then
                Exit Sub
            End If

            Dim serie = _bancoContexto.BuscarTodosRegistros(Of SerieNota)().FirstOrDefault(Function(x) x.Codigo = txt_SerieNF.Text)

            ' Series of kind NFS or NFSE are blocked unless the configured service API is Siga or
            ' LaboresPro; a series code with no match gives Nothing, so this block is skipped.
            If (serie?.Especie = "NFS" OrElse serie?.Especie = "NFSE") AndAlso Not { ETipoApiNfse.Siga, ETipoApiNfse.LaboresPro}.Contains(_configuracaoNfse.UtilizaApi) Then
                MsgBox(RetornarTextoApiDescontinuada, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'verificar se esta marcado utiliza talrolix para verificar se Informou a cotação do Dolar
            If _UtilizaTalroLix Then
                ' OrElse skips CDbl on non-numeric text, so input like "abc" shows the message
                ' instead of raising a conversion error.
                If Not IsNumeric(txt_VlCotacao.Text) OrElse CDbl(txt_VlCotacao.Text) = 0 Then
                    MsgBox("Informe a Cotação do Dolar", vbInformation, "Atenção")
                    Exit Sub
                End If
            End If

            btn_NFE.Visible = False

            '### VALIDAR ITENS DE SERVICO ###
            If Not Validar_Itens_Servico_NF(lbl_Cod.Text) Then
                Exit Sub
            End If

            If Funcoes.validarVendaEntidade(txt_Cliente.Text) Then
                MsgBox(String.Format("Bloquear Faturamento NF ativado no cadastro da entidade: {0}", txt_Cliente.Text), vbInformation, "Atenção")
                Exit Sub
            End If

            ' An empty code field is passed as 0 rather than as an empty string.
            AtualizarDataHoraSaida(If(String.IsNullOrEmpty(txt_Codigo.Text), 0, txt_Codigo.Text))

            ' ### Validar e Gravar Regras de Impostos ###
            Verifica_Regra_Impostos(Me, lbl_Cod.Text, 1)

            ' A non-numeric code means the record has not been saved yet. After Gravar, the label
            ' is checked again, and if it is still not numeric the save did not produce a code, so
            ' the click stops.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

            Else

                If (TbPermissoes.Fields("X_ALTERAR").Value = True) AndAlso Not btn_Editar.Enabled Then
                    ' Style 36 is Yes/No with a question icon (4 + 32), and 6 is the Yes result.
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                        Gravar(0)
                    Else
                        Exit Sub
                    End If
                End If

            End If

            ' The total check runs only when conversion rows exist for this entry.
            If Not Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONVERSAO", "TBL_NOTAS_FATURAMENTO_CONVERSAO", String.Format("CD_LANCAMENTO = {0}", lbl_Cod.Text), "", "") = "" Then

                ' The summed converted values are rounded to two decimals before comparing, so a
                ' sum of 100.004 becomes 100.00 and matches a total of 100.00.
                If CDbl(Format(CDbl(Sum_Campo_Tabela("VL_CONVERTIDO", "TBL_NOTAS_FATURAMENTO_CONVERSAO", String.Format("CD_LANCAMENTO = {0}", lbl_Cod.Text))), "0.00")) <> CDbl(ed_VlTotalNF.Text) Then
                    MsgBox("Valor de Recebimento Diversas Moeda é diferentes do total da nota...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            gbxRecebimentoDiversasMoedas.Visible = False
            Call HabilitaCamposRecebimentoMoeda(2)

            If ValidarRegistroArmamento() Then
                Exit Sub
            End If

            Dim tbSQL As ADODB.Recordset
            Dim sSql, _lote As String
            Dim TbAux As New ADODB.Recordset

            ' tbSQL and TbAux point to the same recordset, so TbAux.MoveNext moves the loop that
            ' tests tbSQL.EOF.
            tbSQL = TbAux
            tbSQL.ActiveConnection = ConexaoBd.CnBanco
            tbSQL.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            sSql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, sSql)

            sSql = String.Empty
            _lote = ""

            If tbSQL.RecordCount > 0 Then

                Do While Not tbSQL.EOF
                    ' A null lot becomes an empty string, which the lot-control check below treats
                    ' as no lot.
                    _lote = If(tbSQL.Fields("CD_LOTE").Value IsNot DBNull.Value, tbSQL.Fields("CD_LOTE").Value, "")
                    Dim tbMaterial As New ADODB.Recordset
                    Dim CdMaterial = tbSQL.Fields("CD_MATERIAL").Value
                    Dim tbSqlMaterial As ADODB.Recordset = tbMaterial
                    tbSqlMaterial.ActiveConnection = ConexaoBd.CnBanco
                    tbSqlMaterial.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sSql = String.Format("SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", CdMaterial)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbMaterial, sSql)
                    ' Materials flagged for lot stock control cannot be invoiced without a lot on
                    ' the item.
                    If tbSqlMaterial.Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True And _lote = "" Then
                        MessageBox.Show("O item " & tbSqlMaterial.Fields("CD_MATERIAL").Value & " - '" & tbSqlMaterial.Fields("DS_MATERIAL").Value & "'" & vbNewLine & "está configurado para controle de lote, porém está sem Lote informado.", "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    If (ValidarProdutoControleArmamento(tbSqlMaterial.Fields("CD_MATERIAL").Value)) Then
                        ' When no serial numbers exist for this item yet, the serial-number form
                        ' opens once before the count check below.
                        If (RetornarInseriuNumeroSerie(txt_Codigo.Text, tbSqlMaterial.Fields("CD_MATERIAL").Value, TbAux.Fields("CD_ITEM").Value).Count = 0) Then
                            MsgBox("Produto com controle de número de série. Necessário informá-lo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ' The item code and form names are set before the serial-number detail
                            ' form is opened.
                            codigoItemVenda = TbAux.Fields("CD_ITEM").Value
                            frm_Nome = Me.Name
                            frm_Chamou = Me.Name
                            Call Centra_Detalhamento(frm_Notas_Faturamento_Itens_Numero_Serie, 1)
                            ' The user is prompted until the number of serials equals the item
                            ' quantity. For example, with quantity 3 and 2 serials entered, the
                            ' prompt repeats, and answering No cancels the whole click.
                            While RetornarInseriuNumeroSerie(txt_Codigo.Text, tbSqlMaterial.Fields("CD_MATERIAL").Value, TbAux.Fields("CD_ITEM").Value).Count <> TbAux.Fields("NR_QUANTIDADE").Value
                                If MsgBox($"Para o produto {tbSqlMaterial.Fields("CD_MATERIAL").Value}, é obrigatório o preenchimento Do número de série. Deseja inseri-lo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    frm_Chamou = Me.Name
                                    Call Centra_Detalhamento(frm_Notas_Faturamento_Itens_Numero_Serie, 1)
                                Else
                                    Exit Sub
                                End If
                            End While
                        End If
                    End If
                    tbSqlMaterial = Nothing
                    TbAux.MoveNext()
                Loop

            End If
            tbSQL = Nothing

            Documento_NFE()

            Await TransmitirIntegracoesApiSiga()

            ' If dadosIntegracao is Nothing, the condition is not True, so EnviarEDoc runs only
            ' for status 100 with automatic integration enabled.
            If _statusNfe = 100 AndAlso dadosIntegracao?.integrarAutomaticamente Then
                EnviarEDoc()
            End If

            btn_NFE.Visible = True

            Call Funcoes.Atualizar_Menu_Status("Pronto.")

        Catch ex As Exception
            ' The issue button is shown again before the exception is handled, since it was hidden
            ' while processing.
            btn_NFE.Visible = True
            Call TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub


End Class
