' Validates the accounting table code typed on the requisition and works out the default lot and
' warehouse for the current product. The Validating handler looks up the table description with an
' ADODB recordset, then either fills the label or flags the textbox and keeps focus in it. The two
' functions each try a repository lookup keyed by product, company and branch. When that lookup
' yields nothing usable, each falls back to company lot settings or the form's default warehouse.
Imports System.ComponentModel
Imports dalroLor.ConexaoBd
Imports dalroLor.Crypt
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports dalroLor.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Clientes
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Interfaces.IIntegracaoDeskManager
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.DBO
Imports System.Linq
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    Private Sub txt_TabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_TabelaContabil.Validating
        Dim Rst_TabelaContabil As New ADODB.Recordset
        Try
            ' Returns at once when the text equals Variaveis.txt_DescCampo, leaving the label and
            ' error icon as they were.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only numeric text is concatenated into the WHERE clause; empty or non-numeric text
            ' takes the Else branch instead.
            If IsNumeric(txt_TabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                With Rst_TabelaContabil
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount reliable for the empty-result test
                    ' below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Query_Sql As String = "SELECT DS_TABELA_CONTABIL " & _
                                              "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " & _
                                              "WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text

                    Abrir_RecordSet(
                        Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing,
                        Rst_TabelaContabil,
                        Query_Sql
                    )
                    Query_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the textbox until a code
                        ' that exists is entered.
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        ' An empty message clears any earlier error icon on the textbox.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_TabelaContabil = Nothing
                End With
            Else 'Caso o Usuário Apague o Texto mas mande Consultar, Limpa o Label
                lbl_TabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' On an exception the recordset is closed and the error reported, but e.Cancel stays
            ' False, so focus may leave the field.
            Fechar_Recordset(Rst_TabelaContabil)
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Function ObterCodigoLotePadrao() As Integer
        Dim CodigoLotePadraoProduto As Integer

        CodigoLotePadraoProduto = MaterialRepositorio.OterCodigoLotePadraoMaterial(txt_Produto.Text, Codigo_Empresa, Codigo_Filial)

        ' Any nonzero lot from the material repository is used directly, skipping the company
        ' lot-control check.
        If (CodigoLotePadraoProduto <> 0) Then
            Return CodigoLotePadraoProduto
        ElseIf (CodigoLotePadraoProduto = 0 AndAlso RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}")) Then
            Dim CodigoLoteRequisicao As Integer = 0
            Dim DataValidadeLote As String = ""
            Dim CodigoRequisicao As String = txt_Codigo.Text
            Dim CodigoProduto As String = txt_Produto.Text
            ' CodigoLote starts as "0", taken from CodigoLoteRequisicao, before CarregarDadosLote
            ' runs.
            Dim CodigoLote As String = CodigoLoteRequisicao
            Dim CodigoLote_Query As List(Of Produto) = LotesIndisponiveis
            Dim TabelaOrigem As String = "TBL_REQUISICAO_ITENS"
            Dim VerificarTabelaItemOrigens = True
            Dim AtualizarDataValidadeLote As Boolean = False
            Dim DataLote As Date? = Nothing

            CarregarDadosLote(CodigoRequisicao, CodigoProduto, CodigoLote, DataValidadeLote, CodigoLote_Query, TabelaOrigem, VerificarTabelaItemOrigens, AtualizarDataValidadeLote, DataLote)

            ' The result is read back from CodigoLote; if it is still "0", the function returns 0.
            CodigoLoteRequisicao = CInt(CodigoLote)
            Return CodigoLoteRequisicao
        Else
            ' Nothing in an Integer function returns 0, so callers see 0 for no default lot.
            Return Nothing
        End If
    End Function

    Private Function ObterCodigoAlmoxarifadoPadrao() As Integer
        Dim CodigoAlmoxarifadoPadraoRequisitante As Integer

        ' A non-numeric product and an empty seller are both sent as 0.
        CodigoAlmoxarifadoPadraoRequisitante = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0), If(txt_Vendedor.Text = "", 0, txt_Vendedor.Text), Codigo_Empresa, Codigo_Filial)

        If (CodigoAlmoxarifadoPadraoRequisitante > 0) Then
            Return CodigoAlmoxarifadoPadraoRequisitante
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            ' If the repository gives 0 or less, the form's Cod_Almoxarifado_Padrao is used when
            ' numeric; otherwise Nothing returns 0.
            Return Cod_Almoxarifado_Padrao
        Else
            Return Nothing
        End If
    End Function

End Class
