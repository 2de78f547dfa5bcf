' Loads an order's totals and the user, company and branch settings into this form's fields and
' controls, and works out three withholding tax rates for a service. Each method opens an ADODB
' recordset on the shared connection CnBanco through Abrir_RecordSet, reads one row, copies values
' into form-level variables or text boxes, then closes it. Any exception goes to Trata_Erros along
' with the method name. Carrega_Totais_NF reuses the form-level TbPedidos_Total recordset.
' Verifica_Itens reads the product total that Carrega_Totais_NF writes, so its answer reflects the
' last totals refresh.
Imports ADODB
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.IO.FileSystem
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Security
Imports System.Data.OleDb
Imports AutoMapper
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo.DTO
Imports Mivorio.Empresarial.TalsaRo.DTO.Consulta
Imports Mivorio.Empresarial.TalsaRo.DTO.Interface
Imports Mivorio.Empresarial.TalsaRo.Mapper
Imports Mivorio.Empresarial.TalsaRo.Service
Imports Mivorio.Empresarial.TalsaRo.ViewModel
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.IntegracaoNfseConfiguracaoRepositorio
Imports Mivorio.Empresarial.Repositorio.NfeTerceiro
Imports Mivorio.Empresarial.Repositorio.ProdutoRepositorio
Imports Mivorio.Empresarial.Repositorio.TratamentoNfRepositorio
Imports Mivorio.Empresarial.UI.Telas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the order's product total is zero or negative, meaning no goods have been
    ''' added yet.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try

            ' The text is converted implicitly to a number for the comparison, so "0" gives True
            ' and "15.5" gives False. Text that cannot be converted throws and ends up in the
            ' Catch block.
            If ed_VlProdutos.Text <= 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' After an error no Return runs, so the function yields Boolean's default, False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sets Aliquota_INSS, Aliquota_IRRF and Aliquota_CSLL in two steps. First, TBL_CME flags say
    ''' which taxes apply to the given CME. Then the company's rates are used for each flagged tax,
    ''' and INSS and IRRF may be replaced by a per-service rate. Example: flags INSS on and IRRF
    ''' off, company INSS 11, service PR_INSS 3.5 gives INSS 3.5 and IRRF 0.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(Cd_CME As String, Cd_Servico As String)
        Try
            Dim CBC_INSS As Boolean = False
            Dim CBC_IRRF As Boolean = False
            Dim CBC_CSLL As Boolean = False

            ' The rates are reset first so that values from an earlier call do not survive when a
            ' query finds no row or fails before assignment.
            Aliquota_INSS = 0
            Aliquota_IRRF = 0
            Aliquota_CSLL = 0

            Dim R_Alt As New ADODB.Recordset
            Dim Comando As String
            With R_Alt
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Cd_CME is appended without quotes, so it must be numeric text.
                Comando = "SELECT X_CSLL, X_INSS, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " & Cd_CME
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, R_Alt, Comando)
                Comando = String.Empty

                ' If no CME row is found, all three flags stay False and every rate ends at zero.
                If .RecordCount > 0 Then
                    CBC_INSS = .Fields("X_INSS").Value
                    CBC_CSLL = .Fields("X_CSLL").Value
                    CBC_IRRF = .Fields("X_IRRF").Value
                Else
                    CBC_INSS = False
                    CBC_IRRF = False
                    CBC_CSLL = False
                End If
                .Close()
                R_Alt = Nothing
            End With

            Dim R_ALiq As New ADODB.Recordset
            With R_ALiq
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Only the first TBL_IMPOSTOS row for the company is read.
                Comando = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, R_ALiq, Comando)
                Comando = String.Empty

                If .RecordCount > 0 Then

                    Dim ds_config As New DataSet
                    ' The per-service configuration is loaded only when a company tax row exists.
                    ' The empty DataSet created above is replaced by the returned one.
                    ds_config = Get_Configuracoes_Materiais_Servicos(Cd_Servico)

                    If CBC_INSS = False Then
                        Aliquota_INSS = 0
                    Else
                        Aliquota_INSS = .Fields("PR_INSS_SERVICO").Value
                        ' The service rate replaces the company rate only when a table and a row
                        ' exist and PR_INSS is numeric and greater than zero. A blank or zero
                        ' service rate keeps the company rate.
                        If ds_config.Tables.Count > 0 AndAlso ds_config.Tables(0).Rows.Count > 0 AndAlso IsNumeric(ds_config.Tables(0).Rows(0)("PR_INSS").ToString()) AndAlso ds_config.Tables(0).Rows(0)("PR_INSS").ToString() > 0 Then
                            Aliquota_INSS = ds_config.Tables(0).Rows(0)("PR_INSS").ToString()
                        End If
                    End If

                    If CBC_IRRF = False Then
                        Aliquota_IRRF = 0
                    Else
                        Aliquota_IRRF = .Fields("PR_IRRF_SERVICO").Value
                        ' Follows the same override rule as INSS, using the service's PR_IRRF
                        ' column.
                        If ds_config.Tables.Count > 0 AndAlso ds_config.Tables(0).Rows.Count > 0 AndAlso IsNumeric(ds_config.Tables(0).Rows(0)("PR_IRRF").ToString()) AndAlso ds_config.Tables(0).Rows(0)("PR_IRRF").ToString() > 0 Then
                            Aliquota_IRRF = ds_config.Tables(0).Rows(0)("PR_IRRF").ToString()
                        End If
                    End If

                    If CBC_CSLL = False Then
                        Aliquota_CSLL = 0
                    Else
                        ' CSLL has no per-service override and always uses the company rate when
                        ' its flag is on.
                        Aliquota_CSLL = .Fields("PR_CSSL_SERVICO").Value
                    End If

                Else
                    ' With no company tax row, all rates are zero whatever the CME flags say.
                    Aliquota_CSLL = 0
                    Aliquota_INSS = 0
                    Aliquota_IRRF = 0
                End If
                .Close()
                R_ALiq = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the TBL_PEDIDOS rows of the order shown in lbl_Cod and writes each total into its text
    ''' box. The total fields are then formatted. Loading_Inicia and Loading_Fim bracket the work.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais do Pedido."

            Application.DoEvents()
            Loading_Inicia(False)

            Dim Comando As String
            Dim R_Total As ADODB.Recordset

            R_Total = TbPedidos_Total
            ' The shared recordset is closed only when its State is 1 (adStateOpen), so that
            ' Abrir_RecordSet can reopen the same object with the new command.
            If R_Total.State = 1 Then R_Total.Close()

            ' Each SUM is wrapped in ISNULL, so null columns give 0. Because of GROUP BY, an order
            ' code with no rows returns no row, and the field reads below then throw into
            ' Trata_Erros. VL_FCP_ST comes from a correlated subquery over TBL_PEDIDOS_ITENS for
            ' the same order. NR_QUANTIDADE is exposed as NR_VOLUMES, and VL_PRODUTOS as
            ' VL_MATERIAIS.
            Comando = "SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, " _
             & "ISNULL(SUM(NR_QUANTIDADE),0) AS NR_VOLUMES, " _
             & "ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS, " _
             & "ISNULL(SUM(VL_DESCONTO_SERVICO),0) AS VL_DESCONTO_SERVICO, " _
             & " ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO, " _
             & "ISNULL(SUM(VL_PRE_EMPREGO),0) AS VL_PRE_EMPREGO, " _
             & "ISNULL(SUM(VL_FRETE),0) AS VL_FRETE, " _
             & "ISNULL(SUM(VL_OUTRAS),0) AS VL_OUTRAS, " _
             & "ISNULL(SUM(VL_PRODUTOS),0) AS VL_MATERIAIS, " _
             & "ISNULL(SUM(VL_SERVICOS),0) AS VL_SERVICOS, " _
             & "ISNULL(SUM(VL_BASE_ICMS),0) AS VL_BASE_ICMS, " _
             & "ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, " _
             & "ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, " _
             & "ISNULL(SUM(VL_IPI),0) AS VL_IPI, " _
             & "ISNULL(SUM(VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST, " _
             & "ISNULL(SUM(VL_TOTAL),0) AS VL_TOTAL, " _
             & "ISNULL(SUM(VL_DESCONTO_PIS_COFINS),0) AS VL_DESCONTO_PIS_COFINS, " _
             & "ISNULL((Select sum(VL_FCP_ST) from TBL_PEDIDOS_ITENS where TBL_PEDIDOS_ITENS.CD_PEDIDO = TBL_PEDIDOS.CD_PEDIDO), 0) AS VL_FCP_ST, " _
                 & "ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO, " _
                 & "ISNULL(SUM(VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO, " _
                 & "ISNULL(SUM(VL_BASE_CBS),0) AS VL_BASE_CBS, " _
                 & "ISNULL(SUM(VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL, " _
                 & "ISNULL(SUM(VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL, " _
                 & "ISNULL(SUM(VL_CBS),0) AS VL_CBS " _
             & "FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") GROUP BY TBL_PEDIDOS.CD_PEDIDO"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, TbPedidos_Total, Comando)
            Comando = String.Empty

            R_Total = TbPedidos_Total
            ' Requery runs the command again, so the fields read below hold current database
            ' values.
            R_Total.Requery()
            ' The item discount is also kept in a form-level variable, separate from the displayed
            ' discount, which adds PIS/COFINS.
            Vl_Desconto_Itens = R_Total.Fields("VL_DESCONTO_ITENS").Value
            ed_VlBase_ICMS.Text = R_Total.Fields("VL_BASE_ICMS").Value
            ed_VlBase_ICMS_Subst.Text = R_Total.Fields("VL_BASE_ICMS_SUBST").Value
            ed_VlICMS.Text = R_Total.Fields("Vl_ICMS").Value
            ed_VlICMS_Subst.Text = R_Total.Fields("Vl_ICMS_SUBST").Value
            ed_VlIPI.Text = R_Total.Fields("Vl_IPI").Value
            ed_VlProdutos.Text = R_Total.Fields("VL_MATERIAIS").Value
            ed_VlServicos.Text = R_Total.Fields("VL_SERVICOS").Value
            ed_VlTotalNF.Text = R_Total.Fields("VL_TOTAL").Value
            ' The product discount shown is the item discount plus the PIS/COFINS discount, for
            ' example 10 + 2.5 = 12.5. CDbl forces numeric addition of the two field values.
            ed_Vl_Desconto_Produto.Text = R_Total.Fields("VL_DESCONTO_ITENS").Value + CDbl(R_Total.Fields("VL_DESCONTO_PIS_COFINS").Value)
            ed_Vl_Desconto_Servico.Text = R_Total.Fields("VL_DESCONTO_SERVICO").Value
            ed_NrItens.Text = R_Total.Fields("NR_ITENS").Value
            Vl_Pre_Emprego = R_Total.Fields("VL_PRE_EMPREGO").Value
            txt_NrVolumes.Text = R_Total.Fields("NR_VOLUMES").Value
            txt_VlFrete.Text = R_Total.Fields("VL_FRETE").Value
            edVlFcpSt.Text = R_Total.Fields("VL_FCP_ST").Value
            ed_ValorBaseImpostoSeletivo.Text = R_Total.Fields("VL_BASE_IMPOSTO_SELETIVO").Value
            ed_ValorBaseIbsCbs.Text = R_Total.Fields("VL_BASE_CBS").Value
            Dim vlImpostoSeletivo = R_Total.Fields("VL_IMPOSTO_SELETIVO").Value
            ed_ValorIbsMunicipal.Text = R_Total.Fields("VL_IBS_MUNICIPAL").Value
            ed_ValorIbsEstadual.Text = R_Total.Fields("VL_IBS_ESTADUAL").Value
            ed_ValorCbs.Text = R_Total.Fields("VL_CBS").Value
            ed_ValorImpostoSeletivo.Text = vlImpostoSeletivo
            R_Total = Nothing
            ' Formatting runs only after every total box has been filled, so all values get the
            ' same display format.
            Formata_Campos()

            Loading_Fim(False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current user's permission flags, such as changing order values, CME, ICMS, lot
    ''' entry and warehouse selection, into form-level variables. Other code can then check them
    ''' without querying again.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            Dim Comando As String
            Dim R_Usuarios As New ADODB.Recordset
            With R_Usuarios
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Comando = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, " _
                     & "X_ALTERA_VALOR_PEDIDOS, X_COMISSAO_NF, X_ALTERAR_CME, " _
                     & "X_ALTERAR_ICMS, X_DIGITA_LOTE " _
                 & "FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, R_Usuarios, Comando)
                Comando = String.Empty

                ' There is no RecordCount check. If the user row is missing, reading a field
                ' throws into Trata_Erros, and flags not yet assigned keep their earlier values.
                X_Comissao_NF = .Fields("X_COMISSAO_NF").Value
                X_Altera_ICMS = .Fields("X_ALTERAR_ICMS").Value
                X_Altera_CME = .Fields("X_ALTERAR_CME").Value
                X_Digita_Lote = .Fields("X_DIGITA_LOTE").Value
                X_Altera_Valor_Pedido = .Fields("X_ALTERA_VALOR_PEDIDOS").Value
                X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value

                .Close()
                R_Usuarios = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads company settings and turns each boolean column into an integer flag of 1 or 0, plus
    ''' the company type code.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Comando As String
            Dim R_Empresa As New ADODB.Recordset
            With R_Empresa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Comando = "SELECT NR_TIPO_EMPRESA, " _
                     & "X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, " _
                       & "X_USA_TIPO_EMBALAGEM, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, R_Empresa, Comando)
                Comando = String.Empty

                ' A True column gives 1. Any other value, including False, gives 0.
                If .Fields("X_USA_TIPO_EMBALAGEM").Value = True Then
                    Usa_Tipo_Embalagem = 1
                Else
                    Usa_Tipo_Embalagem = 0
                End If

                If .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                ' Like the other reads, this assumes the company row exists. If it does not, the
                ' field access throws into Trata_Erros.
                Cod_Tipo_Empresa = .Fields("NR_TIPO_EMPRESA").Value

                .Close()
                R_Empresa = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the branch's decimal places for quantities and unit prices and its default warehouse.
    ''' It then applies the decimal places to the detail grid columns and loads the flag for showing
    ''' the sale name on product NF-e.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim Comando As String
            Dim R_Filiais As New ADODB.Recordset
            With R_Filiais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Comando = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, R_Filiais, Comando)
                Comando = String.Empty

                ' With a matching row, each value is copied only when numeric, so a null column
                ' leaves the current value in place. With no row, both decimal settings fall back
                ' to 2.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If

                    ' The warehouse description is taken only together with a numeric warehouse
                    ' code, which keeps the two values in step.
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                If Numero_Casas_Decimais_Quantidade > 0 Then
                    ' The column format is "n" plus the digit count. For example, 3 gives "n3",
                    ' which shows three decimal places. A count of zero or less leaves the grid's
                    ' existing format unchanged.
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                ' VL_UNITARIO_LIQUIDO uses the same unit-price precision as VL_UNITARIO, so gross
                ' and net unit prices line up.
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO_LIQUIDO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                ' This runs whether or not a branch row was found. Codigo_Filial must convert to
                ' Integer, or CInt throws into Trata_Erros.
                _exibirNomeVendaProdutoNfe = _repositorioFilial.BuscarValidacaoNomeVendaProdutoNfe(CInt(Codigo_Filial))

                .Close()
                R_Filiais = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
