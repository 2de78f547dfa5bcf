' Recomputes a product's sale price and minimum sale price from an incoming note item when its
' operation code enables markup pricing, then lets the user review the result before anything is
' saved. Gera_Markup gathers the branch markup settings, the item's cost, the tax rates and the
' profit percentages from the database. It prices either by running a configured SQL formula or by
' dividing the cost by the share left after deductions. The results go to frm_Reprocessar_Markup
' as a semicolon-joined string in txt_DescCampo, and what comes back decides whether TBL_MATERIAIS
' and the markup history are written. When the settings ask for it, each price-table row for the
' product in the current company and branch is then recalculated one by one.
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports dalroLor.Global_Contabil
Imports System.Globalization.CultureInfo
Imports dalroLor.NED_Se_Job
Imports dalroLor.NED_Se_Job.NED_Se_Job
Imports dalroLor.BD
Imports System.Linq
Imports System.Security.Cryptography
Imports System.Management
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Negocios.PEDCL
Imports Mivorio.Empresarial.Negocios.PEDCP
Imports Mivorio.DocFiscais.Cancelamento
Imports System.Math
Imports Mivorio.Utilitarios.Constantes
Imports Mivorio.Utilitarios
Imports Mivorio.DocFiscais
Imports Newtonsoft.Json
Imports dalroLor.Negocios.Fiscal.ValidarDadosEntidade
Imports VelmeZa
Imports Mivorio.ViaCep
Imports Mivorio.MercosMobile
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Data.Linq.SqlClient.SqlProvider
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.PlanoDeContas.Enum
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Atributos
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios.SE_Duplicatas.Enum
Imports Mivorio.Empresarial.IntegracaoRepositorio
Imports Mivorio.Empresarial.DownloadXml
Imports Mivorio.Empresarial.Negocios.CNA_Contratos
Imports Mivorio.Empresarial.Jobs
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.UI.ControlesBasicos
Imports Mivorio.Empresarial.Negocios.Contas_Receber
Imports Mivorio.Empresarial.Negocios.SE_Grupos_Duplicatas.Enum
Imports Mivorio.Empresarial.Negocios.CNA_Contratos_Lancamentos
Imports System.Data.Entity.Core.Common.CommandTrees.ExpressionBuilder
Imports Mivorio.Empresarial.Constantes

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codigo_Entrada is used both as the note id (CD_NOTA) and as the Kardex entry id
    ''' (CD_LANCAMENTO). Numero_Documento and Entidade only feed the dialog string and the history
    ''' row. Nothing is returned: results are written straight through CnBanco to TBL_MATERIAIS,
    ''' TBL_MATERIAIS_HISTORICO_MARKUP and TBL_TABELA_PRECOS_ITENS, and the frm_Principal status bar
    ''' is updated between steps.
    ''' </summary>
    Private Sub Gera_Markup(Codigo_Entrada As Int64, Codigo_Item As Int64, Codigo_Produto As Int64, Codigo_Cme As Int64, Numero_Documento As String, Entidade As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Cálculo Markup."
            ' Each status change is followed by DoEvents so the status bar repaints while the form
            ' thread is busy with the queries that follow.
            Application.DoEvents()

            ' The whole calculation depends on the X_CALC_PRECO_VENDA_MARKUP flag of the operation
            ' code. When the flag is off, nothing is read or written, and the method only sets the
            ' status back to "Pronto." at the end.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_CALC_PRECO_VENDA_MARKUP", "TBL_CME", "CD_CME = " & Codigo_Cme, "", "") Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Markup."
                Application.DoEvents()

                ' The branch must have a markup configuration row. Without one, the user is told
                ' which menu to use and the method leaves before touching any price. The status is
                ' reset here because Exit Sub skips the final "Pronto." line.
                If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")") <= 0 Then
                    MsgBox("A Filial Atual não possui Configuração para Calculo do Markup." & vbCrLf & "Entre no Menu Abaixo para Configurar:" & vbCrLf & "[Gerenciador Empresa / Configuração Markup].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' Percentages below are held as whole numbers (18 means 18%), since every formula
                ' divides them by 100. Money values are Doubles that are rounded later and sent to
                ' SQL as text.
                Dim Custo_Operacao As Double = 0
                Dim Custo_Operacao_Item As Double = 0
                Dim Valor_Unitario As Double = 0
                Dim Aliquota_ICMS_Venda As Double = 0
                Dim Aliquota_PIS As Double = 0
                Dim Aliquota_Cofins As Double = 0
                Dim Aliquota_Despesas_Fixas As Double = 0
                Dim Aliquota_Lucro_Estimado As Double = 0
                Dim Aliquota_Lucro_Minimo As Double = 0
                Dim Total_Deduzir As Double = 0
                Dim Valor_Lucro_Estimado As Double = 0
                Dim Total_Deduzir_Minimo As Double = 0
                Dim Valor_Lucro_Minimo As Double = 0
                Dim Valor_Calculo_Markup As Double = 0
                Dim Valor_Minimo_Venda As Double = 0
                Dim Valor_Venda_Produto As Double = 0
                Dim Descricao_Item As String = ""
                Dim Unidade_Item As String = ""
                Dim Mensagem As String

                ' These are the defaults kept when the configuration row has nulls. All update
                ' flags start off, and ICMS stays included in the price unless X_ICMS is
                ' explicitly false.
                Dim Atualiza_Custo_Para_Custo_Operacao_Markup As Boolean = False
                Dim Atualiza_Tabela_Preco_Markup As Boolean = False
                Dim Atualiza_Custo_Tabela_Preco_Markup As Boolean = False
                Dim ICMS_Dentro_UF_Consumidor_Final_Markup As Boolean = True

                ' Rule strings are SQL expressions containing @-tokens. An empty general rule
                ' switches the pricing to the fixed percentage formula further down.
                Dim Forma_Calculo As String = ""
                Dim Regra_Markup As String = ""
                Dim Regra_Markup_Minimo As String = ""
                Dim Regra_Markup_Tabela_Preco As String = ""
                Dim Regra_Markup_Tabela_Preco_Minimo As String = ""

                Dim Arredondamento As String = String.Empty

                ' The entity's state (DS_UF) is looked up from the entity on screen and is later
                ' handed to Get_Regra_Markup_UF together with the rules.
                Dim UF As String = Busca_Campo_Tabela( _
                                                      System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                      Me.Name, "DS_UF", _
                                                      "SEL_ENTIDADES", _
                                                      "(CD_ENTIDADE = " & CLng(txt_Entidade.Text) & ")", _
                                                      "", _
                                                      "")

                Dim RstMarkup As ADODB.Recordset = New ADODB.Recordset
                Dim Sql As String = ""

                ' A client-side cursor makes RecordCount available right after opening, and every
                ' RecordCount > 0 check in this method relies on that.
                RstMarkup.ActiveConnection = CnBanco
                RstMarkup.CursorLocation = CursorLocationEnum.adUseClient

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações Markup."
                Application.DoEvents()

                With RstMarkup
                    If .State <> 0 Then .Close()

                    ' The configuration is read for Codigo_Empresa and Codigo_Filial. If no row
                    ' comes back, every local keeps the default set above.
                    Sql = "SELECT CD_ID, " & _
                                 " X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO, " & _
                                 " X_ATUALIZA_TABELA_PRECO, " & _
                                 " X_CUSTO_ATUALIZA_TABELA_PRECO, " & _
                                 " X_ICMS, " & _
                                 " NR_FORMA_CALCULO, " & _
                                 " DS_REGRA_MARKUP, " & _
                                 " DS_REGRA_MARKUP_MINIMO, " & _
                                 " NR_ARREDONDAMENTO_MARKUP, " & _
                                 " DS_REGRA_MARKUP_TABELA_PRECO, " & _
                                 " DS_REGRA_MARKUP_TABELA_PRECO_MINIMO " & _
                              "FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP " & _
                             "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                               "AND (CD_FILIAL = " & Codigo_Filial & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RstMarkup, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' Each column is copied only when it is not null, so a null leaves the
                        ' default chosen above instead of failing on conversion.
                        If Not IsDBNull(.Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value) Then Atualiza_Custo_Para_Custo_Operacao_Markup = .Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value
                        If Not IsDBNull(.Fields("X_ATUALIZA_TABELA_PRECO").Value) Then Atualiza_Tabela_Preco_Markup = .Fields("X_ATUALIZA_TABELA_PRECO").Value
                        If Not IsDBNull(.Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value) Then Atualiza_Custo_Tabela_Preco_Markup = .Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value
                        If Not IsDBNull(.Fields("X_ICMS").Value) Then ICMS_Dentro_UF_Consumidor_Final_Markup = .Fields("X_ICMS").Value
                        If Not IsDBNull(.Fields("NR_FORMA_CALCULO").Value) Then Forma_Calculo = .Fields("NR_FORMA_CALCULO").Value
                        If Not IsDBNull(.Fields("DS_REGRA_MARKUP").Value) Then Regra_Markup = .Fields("DS_REGRA_MARKUP").Value
                        If Not IsDBNull(.Fields("DS_REGRA_MARKUP_MINIMO").Value) Then Regra_Markup_Minimo = .Fields("DS_REGRA_MARKUP_MINIMO").Value
                        If Not IsDBNull(.Fields("DS_REGRA_MARKUP_TABELA_PRECO").Value) Then Regra_Markup_Tabela_Preco = .Fields("DS_REGRA_MARKUP_TABELA_PRECO").Value
                        If Not IsDBNull(.Fields("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO").Value) Then Regra_Markup_Tabela_Preco_Minimo = .Fields("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO").Value
                        If Not IsDBNull(.Fields("NR_ARREDONDAMENTO_MARKUP").Value) Then Arredondamento = .Fields("NR_ARREDONDAMENTO_MARKUP").Value

                        ' This runs after all fields are copied and before the recordset is
                        ' closed, while CD_ID can still be read. It receives the config id, the
                        ' entity's UF, and both the minimum and general rule strings.
                        Get_Regra_Markup_UF(CInt(.Fields("CD_ID").Value), UF, Regra_Markup_Minimo, Regra_Markup)
                    End If

                    .Close()
                    RstMarkup = Nothing
                End With

                ' Forma_Calculo chooses the cost base. A value of 1 uses the Kardex average cost
                ' of this entry for the product (origin 2), and 2 uses the item's purchase unit
                ' price. A value of 0, or any other value, uses the item's operation cost from
                ' TBL_NOTAS_EMITIDAS_ITENS.
                Select Case Forma_Calculo
                    Case 0
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                        Application.DoEvents()

                        Custo_Operacao = Busca_Campo_Tabela( _
                                                            System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                            Me.Name, "VL_CUSTO_OPERACAO", _
                                                            "TBL_NOTAS_EMITIDAS_ITENS", _
                                                            "(CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", _
                                                            "", _
                                                            "")

                    Case 1
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Médio do Produto."
                        Application.DoEvents()

                        Dim Vl_Custo_Medio As String = Busca_Campo_Tabela( _
                                                         System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                         Me.Name, "VL_CUSTO_MEDIO", _
                                                         "TBL_MATERIAIS_KARDEX_CUSTO", _
                                                         "(CD_LANCAMENTO = " & Codigo_Entrada & ") AND (CD_MATERIAL = " & Codigo_Produto & ") AND (CD_ORIGEM = 2)", _
                                                         "", _
                                                         "")

                        ' A missing or non-numeric Kardex value is treated as zero. The warning
                        ' below only informs the user: the calculation carries on with a zero
                        ' cost, which makes the percentage formula give zero prices.
                        If Not IsNumeric(Vl_Custo_Medio) Then Vl_Custo_Medio = 0
                        Custo_Operacao = Vl_Custo_Medio

                        If Vl_Custo_Medio <= 0 Then MsgBox("ATENÇÃO!!!" & vbCrLf & vbCrLf & "Valor do Custo para Cálculo do Markup Igual a 0 [Zero]!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Case 2
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Unitário de Compra do Produto."
                        Application.DoEvents()

                        Custo_Operacao = Busca_Campo_Tabela( _
                                                            System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                            Me.Name, "VL_UNITARIO", _
                                                            "TBL_NOTAS_EMITIDAS_ITENS", _
                                                            "(CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", _
                                                            "", _
                                                            "")
                    Case Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                        Application.DoEvents()

                        Custo_Operacao = Busca_Campo_Tabela( _
                                                            System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                            Me.Name, "VL_CUSTO_OPERACAO", _
                                                            "TBL_NOTAS_EMITIDAS_ITENS", _
                                                            "(CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", _
                                                            "", _
                                                            "")

                End Select


                frm_Principal.st_Status.Text = "Aguarde... Carregando Custo Operação do Item."
                Application.DoEvents()

                ' This is read separately from Custo_Operacao so that, whatever Forma_Calculo
                ' picked, the item's operation cost is available for the optional VL_CUSTO update
                ' of price-table rows at the end.
                Custo_Operacao_Item = Busca_Campo_Tabela( _
                                                         System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                         Me.Name, "VL_CUSTO_OPERACAO", _
                                                         "TBL_NOTAS_EMITIDAS_ITENS", _
                                                         "(CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", _
                                                         "", _
                                                         "")

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Item " & Codigo_Item & " Markup."
                Application.DoEvents()

                Dim rs_Dados_Markup As Recordset = New Recordset
                Dim Indice_Dados_Markup As String = "0"

                rs_Dados_Markup.ActiveConnection = CnBanco
                rs_Dados_Markup.CursorLocation = CursorLocationEnum.adUseClient

                With rs_Dados_Markup
                    ' Reads the unit price, description, PIS/Cofins rates and NR_INDICE for the
                    ' item from the items view, and a missing unit becomes 'UN'. If no row
                    ' matches, these values keep their zero or empty defaults and the index stays
                    ' "0".
                    Sql = "SELECT VL_UNITARIO, " & _
                                 "DS_MATERIAL, " & _
                                 "AL_PIS, " & _
                                 "AL_COFINS, " & _
                                 "ISNULL(DS_UNIDADE, 'UN') AS DS_UNIDADE, " & _
                                 "NR_INDICE " & _
                              "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                             "WHERE (CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Dados_Markup, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        Valor_Unitario = .Fields("VL_UNITARIO").Value
                        Descricao_Item = .Fields("DS_MATERIAL").Value
                        Unidade_Item = .Fields("DS_UNIDADE").Value
                        Aliquota_PIS = .Fields("AL_PIS").Value
                        Aliquota_Cofins = .Fields("AL_COFINS").Value

                        Indice_Dados_Markup = .Fields("NR_INDICE").Value
                    End If

                    .Close()
                    rs_Dados_Markup = Nothing
                End With

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ICMS Dentro UF do Produto."
                Application.DoEvents()

                Aliquota_ICMS_Venda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Produto & ")", "", "")

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando % Redução ICMS do Produto."
                Application.DoEvents()

                Dim Perc_Reducao_ICMS As String
                Perc_Reducao_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_PERCENTUAL_RED_ICMS", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Produto & ")", "", "")

                ' A blank or non-numeric reduction counts as zero, so no reduction is applied.
                If Not IsNumeric(Perc_Reducao_ICMS) Then Perc_Reducao_ICMS = 0

                ' The reduction applies only when both the rate and the reduction are positive.
                ' Example: 18% with a 50% reduction gives 18 - 18 × 0.5 = 9%.
                If Aliquota_ICMS_Venda > 0 And Perc_Reducao_ICMS > 0 Then Aliquota_ICMS_Venda = Aliquota_ICMS_Venda - ((Aliquota_ICMS_Venda * (Perc_Reducao_ICMS / 100)))

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor de Venda do Produto."
                Application.DoEvents()
                ' This is the product's current sale price. It is shown in the dialog, stored as
                ' the old value in the history row, and decides whether DT_ATUALIZACAO is stamped.
                Valor_Venda_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_VENDA", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Produto & ")", "", "")

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Percentual de Despesas Fixas Markup."
                Application.DoEvents()

                ' The fixed-expense percentage comes from the branch configuration, filtered by
                ' the branch on screen (ed_Filial).
                Aliquota_Despesas_Fixas = Busca_Campo_Tabela( _
                                                             System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                             Me.Name, "NR_PR_DESPESAS_FIXAS", _
                                                             "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", _
                                                             "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")", _
                                                             "", _
                                                             "")

                ' This is done after the reduction, so with X_ICMS off the rate is zero whatever
                ' the product says. That zero then flows into every deduction sum below.
                If Not ICMS_Dentro_UF_Consumidor_Final_Markup Then
                    Aliquota_ICMS_Venda = 0
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Lucro Estimado Material."
                Application.DoEvents()

                Dim rs_Material As Recordset = New Recordset

                rs_Material.ActiveConnection = CnBanco
                rs_Material.CursorLocation = CursorLocationEnum.adUseClient

                With rs_Material
                    ' Profit percentages follow an order of precedence. The product's own estimate
                    ' is used when above zero, otherwise its subgroup's estimate when above zero,
                    ' otherwise the branch configuration. The minimum profit always comes from the
                    ' same source as the estimate, even when that source's minimum is zero.
                    Sql = "SELECT NR_LUCRO_ESTIMADO, " & _
                                 "NR_LUCRO_MINIMO_ESTIMADO, " & _
                                 "NR_LUCRO_ESTIMADO_SUBGRUPO, " & _
                                 "NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO " & _
                                 "FROM DBO.SEL_MATERIAIS " & _
                             "WHERE (CD_MATERIAL = " & Codigo_Produto & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Material, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        If CDbl(.Fields("NR_LUCRO_ESTIMADO").Value) > 0 Then

                            Aliquota_Lucro_Estimado = .Fields("NR_LUCRO_ESTIMADO").Value
                            Aliquota_Lucro_Minimo = .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value

                        ElseIf CDbl(.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value) > 0 Then

                            Aliquota_Lucro_Estimado = .Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value
                            Aliquota_Lucro_Minimo = .Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value

                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Markup."
                            Application.DoEvents()

                            Aliquota_Lucro_Estimado = Busca_Campo_Tabela( _
                                                                         System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                                         Me.Name, "NR_LUCRO_ESTIMADO", _
                                                                         "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", _
                                                                         "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")", _
                                                                         "", _
                                                                         "")

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                            Application.DoEvents()

                            Aliquota_Lucro_Minimo = Busca_Campo_Tabela( _
                                                                       System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                                       Me.Name, "NR_LUCRO_MINIMO_ESTIMADO", _
                                                                       "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", _
                                                                       "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")", _
                                                                       "", _
                                                                       "")
                        End If

                    Else
                        ' With no product row at all, both profit percentages come from the branch
                        ' configuration, as in the last fallback above.
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Markup."
                        Application.DoEvents()

                        Aliquota_Lucro_Estimado = Busca_Campo_Tabela( _
                                                                     System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                                     Me.Name, "NR_LUCRO_ESTIMADO", _
                                                                      "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", _
                                                                      "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")", _
                                                                      "", _
                                                                      "")

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                        Application.DoEvents()

                        Aliquota_Lucro_Minimo = Busca_Campo_Tabela( _
                                                                   System.Reflection.MethodBase.GetCurrentMethod.Name, _
                                                                   Me.Name, "NR_LUCRO_MINIMO_ESTIMADO", _
                                                                   "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", _
                                                                   "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")", _
                                                                   "", _
                                                                   "")

                    End If

                    .Close()
                    rs_Material = Nothing

                End With

                ' One recordset is reused for every formula evaluation, both here and in the
                ' price-table loop. Each use closes it first if it is open, and it is released at
                ' the end of the method.
                Dim RstFormula As ADODB.Recordset = New ADODB.Recordset

                RstFormula.ActiveConnection = CnBanco
                RstFormula.CursorLocation = CursorLocationEnum.adUseClient

                ' With a general rule configured, prices come from evaluating the rule as SQL
                ' against the markup view for this note item. Without one, the percentage formula
                ' in the Else branch is used.
                If Trim(Regra_Markup) <> "" Then
                    Dim Custo_Medio_Sem_Marckup As String = ""

                    ' Takes the latest Kardex average cost for this entry, ordered by CD_CONTADOR
                    ' descending. A non-numeric value becomes "0" so the rule still forms a valid
                    ' expression.
                    Custo_Medio_Sem_Marckup = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_MEDIO", "TBL_MATERIAIS_KARDEX_CUSTO", "(CD_LANCAMENTO = " & Codigo_Entrada & ") AND (CD_MATERIAL = " & Codigo_Produto & ") AND (CD_ORIGEM = 2)", "", " ORDER BY  CD_CONTADOR DESC ")
                    If Not IsNumeric(Custo_Medio_Sem_Marckup) Then Custo_Medio_Sem_Marckup = "0"

                    ' @VL_CUSTO_MEDIO_KARDEX must be replaced before @VL_CUSTO_MEDIO, because the
                    ' shorter token is a prefix of the longer one. Swapped,
                    ' "@VL_CUSTO_MEDIO_KARDEX" would become the cost value followed by "_KARDEX".
                    ' After each substitution, every comma in the rule becomes a dot, so a value
                    ' written as 12,5 reaches SQL as 12.5; this also changes any comma already in
                    ' the rule text. @VL_OUTRAS_DESPESAS is always 0 here.
                    Regra_Markup = Replace(Replace(Regra_Markup, "@VL_CUSTO_MEDIO_KARDEX", Custo_Medio_Sem_Marckup), ",", ".")
                    Regra_Markup = Replace(Replace(Regra_Markup, "@VL_OUTRAS_DESPESAS", 0), ",", ".")
                    Regra_Markup = Replace(Replace(Regra_Markup, "@VL_CUSTO_MEDIO", Custo_Operacao), ",", ".")

                    ' The minimum rule gets the same substitutions in the same token order. When
                    ' it is empty it becomes the literal "0", so the SELECT below still has a
                    ' valid VL_REGRA_MINIMO column.
                    If Trim(Regra_Markup_Minimo) <> "" Then
                        Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, "@VL_CUSTO_MEDIO_KARDEX", Custo_Medio_Sem_Marckup), ",", ".")
                        Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, "@VL_CUSTO_MEDIO", Custo_Operacao), ",", ".")
                        Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, "@VL_OUTRAS_DESPESAS", 0), ",", ".")
                    Else
                        Regra_Markup_Minimo = "0"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup."
                    Application.DoEvents()

                    With RstFormula
                        If .State <> 0 Then .Close()

                        ' Any @-token not replaced above loses its @ and is left for SQL Server to
                        ' resolve as a column of SEL_NOTAS_EMITIDAS_ITENS_MARKUP, so a rule can
                        ' name that view's columns. Example: the rule "@VL_CUSTO_MEDIO * 1.5" with
                        ' a cost of 10 is sent as "SELECT 10 * 1.5 AS VL_REGRA, ...".
                        Sql = "SELECT " & Replace(Regra_Markup, "@", "") & " AS VL_REGRA, " & Replace(Regra_Markup_Minimo, "@", "") & " AS VL_REGRA_MINIMO, VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_MARKUP WHERE (CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RstFormula, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then

                            Valor_Calculo_Markup = .Fields("VL_REGRA").Value

                            ' A positive minimum from the rule wins. Otherwise the minimum is
                            ' derived with the percentage formula using the minimum profit, and it
                            ' stays 0 when that profit is not positive.
                            If CDbl(.Fields("VL_REGRA_MINIMO").Value) > 0 Then
                                Valor_Minimo_Venda = .Fields("VL_REGRA_MINIMO").Value
                            Else
                                If Not IsNumeric(Aliquota_Lucro_Minimo) Then Aliquota_Lucro_Minimo = "0"

                                If Aliquota_Lucro_Minimo > 0 Then
                                    ' Example: cost 100, ICMS 18, PIS 1.65, Cofins 7.6, fixed
                                    ' expenses 10 and minimum profit 15 deduct 52.25%. That leaves
                                    ' 0.4775, so the minimum price is 100 / 0.4775 ≈ 209.42.
                                    Valor_Minimo_Venda = Custo_Operacao / ((100 - (Aliquota_ICMS_Venda + Aliquota_PIS + Aliquota_Cofins + Aliquota_Despesas_Fixas + Aliquota_Lucro_Minimo)) / 100)
                                End If
                            End If

                        Else
                            ' When the markup view has no row for this note item, the rule cannot
                            ' be evaluated and the markup price is set to zero.
                            Valor_Calculo_Markup = "0"

                        End If

                        ' Both prices go through Arredonda_Valor with the configuration's
                        ' NR_ARREDONDAMENTO_MARKUP setting before they are shown or saved.
                        Valor_Calculo_Markup = Arredonda_Valor(Valor_Calculo_Markup, Arredondamento)
                        Valor_Minimo_Venda = Arredonda_Valor(Valor_Minimo_Venda, Arredondamento)

                        Mensagem = ""
                        Mensagem = Mensagem & "Produto:                     " & vbTab & vbTab & vbTab & Codigo_Produto & "-" & Descricao_Item & vbCr
                        Mensagem = Mensagem & "Valor de Venda Produto       " & vbTab & vbTab & vbTab & Format(Valor_Venda_Produto, "STANDARD") & vbCr
                        Mensagem = Mensagem & "Valor de Cálculo Markup      " & vbTab & vbTab & vbTab & Format(Valor_Calculo_Markup, "STANDARD") & vbCr
                    End With
                Else
                    ' The sale price is the cost divided by the share left after taxes, fixed
                    ' expenses and profit. Example: cost 100 with ICMS 18, PIS 1.65, Cofins 7.6,
                    ' fixed expenses 10 and profit 20 deducts 57.25%. That leaves 0.4275, so the
                    ' markup price is 100 / 0.4275 ≈ 233.92. The minimum price below repeats this
                    ' with the minimum profit.
                    Total_Deduzir = Aliquota_ICMS_Venda + Aliquota_PIS + Aliquota_Cofins + Aliquota_Despesas_Fixas + Aliquota_Lucro_Estimado
                    Valor_Lucro_Estimado = 100 - Total_Deduzir
                    Valor_Lucro_Estimado = Valor_Lucro_Estimado / 100
                    Valor_Calculo_Markup = Custo_Operacao / Valor_Lucro_Estimado

                    Total_Deduzir_Minimo = Aliquota_ICMS_Venda + Aliquota_PIS + Aliquota_Cofins + Aliquota_Despesas_Fixas + Aliquota_Lucro_Minimo
                    Valor_Lucro_Minimo = 100 - Total_Deduzir_Minimo
                    Valor_Lucro_Minimo = Valor_Lucro_Minimo / 100
                    Valor_Minimo_Venda = Custo_Operacao / Valor_Lucro_Minimo

                    Valor_Calculo_Markup = Arredonda_Valor(Valor_Calculo_Markup, Arredondamento)
                    Valor_Minimo_Venda = Arredonda_Valor(Valor_Minimo_Venda, Arredondamento)

                    Mensagem = ""
                    Mensagem = Mensagem & "Produto:                     " & vbTab & vbTab & vbTab & Codigo_Produto & "-" & Descricao_Item & vbCr
                    Mensagem = Mensagem & "Aliquota ICMS Produto Venda  " & vbTab & vbTab & vbTab & Format(Aliquota_ICMS_Venda, "STANDARD") & vbCr
                    Mensagem = Mensagem & "Aliquota PIS / Cofins        " & vbTab & vbTab & vbTab & Format(Aliquota_PIS + Aliquota_Cofins, "STANDARD") & vbCr
                    Mensagem = Mensagem & "Valor de Venda Produto       " & vbTab & vbTab & vbTab & Format(Valor_Venda_Produto, "STANDARD") & vbCr
                    Mensagem = Mensagem & "Valor Custo Médio            " & vbTab & vbTab & vbTab & Format(Custo_Operacao, "STANDARD") & vbCr
                    Mensagem = Mensagem & "% Despesas Fixas             " & vbTab & vbTab & vbTab & Format(Aliquota_Despesas_Fixas, "STANDARD") & vbCr
                    Mensagem = Mensagem & "% Lucro Estimado             " & vbTab & vbTab & vbTab & Format(Aliquota_Lucro_Estimado, "STANDARD") & vbCr
                    Mensagem = Mensagem & "Valor de Cálculo Markup      " & vbTab & vbTab & vbTab & Format(Valor_Calculo_Markup, "STANDARD") & vbCr
                    Mensagem = Mensagem & "Valor de Cálculo Mínimo      " & vbTab & vbTab & vbTab & Format(Valor_Minimo_Venda, "STANDARD") & vbCr
                End If

                ' Packs fifteen semicolon-separated fields for the review dialog, in this fixed
                ' order: 0 current sale price, 1 markup price, 2 minimum price, 3 unit price, 4
                ' profit %, 5 fixed expenses %, 6 cost, 7 ICMS %, 8 PIS+Cofins %, 9 document, 10
                ' entity (first 100 characters), 11 product code and description, 12 unit, 13
                ' rule, 14 item index. Only fields 1 and 2 are read back. Because they come before
                ' every free-text field, a semicolon inside a description or rule cannot shift
                ' them.
                txt_DescCampo = CStr(Valor_Venda_Produto) _
                                & ";" & CStr(Valor_Calculo_Markup) _
                                & ";" & CStr(Valor_Minimo_Venda) _
                                & ";" & CStr(Valor_Unitario) _
                                & ";" & CStr(Aliquota_Lucro_Estimado) _
                                & ";" & CStr(Aliquota_Despesas_Fixas) _
                                & ";" & CStr(Custo_Operacao) _
                                & ";" & CStr(Aliquota_ICMS_Venda) _
                                & ";" & Aliquota_PIS + Aliquota_Cofins _
                                & ";" & Numero_Documento _
                                & ";" & Mid(Entidade, 1, 100) _
                                & ";" & Codigo_Produto & " - " & Descricao_Item _
                                & ";" & Unidade_Item _
                                & ";" & Regra_Markup _
                                & ";" & Indice_Dados_Markup

                Loading_Fim(False)
                frm_Nome = Me.Name

                ' The dialog is shown, and when it returns txt_DescCampo is read again. A blank
                ' value ends the method with nothing saved; otherwise fields 1 and 2 are taken as
                ' the prices to store.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Reprocessar_Markup)

                If Trim(txt_DescCampo) = "" Then Exit Sub

                Dim Campos() As String = Split(txt_DescCampo, ";")
                Valor_Calculo_Markup = Campos(1)
                Valor_Minimo_Venda = Campos(2)

                'VALOR DE CALCULO MARKUP MAIOR QUE VALOR DE VENDA
                If Valor_Calculo_Markup > Valor_Venda_Produto Then

                    ' Both branches write the new markup and minimum prices and a history row.
                    ' DT_ATUALIZACAO is also stamped with GETDATE() only when the markup price
                    ' exceeds the sale price read before the dialog. Decimal commas are swapped
                    ' for dots so the numbers are valid SQL literals.
                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(Valor_Minimo_Venda, ",", ".") & ", VL_VENDA = " & Replace(Valor_Calculo_Markup, ",", ".") & ", DT_ATUALIZACAO = GETDATE() WHERE CD_MATERIAL = " & Codigo_Produto)

                    ' In the history row, VL_ANTERIOR is the sale price read before the dialog,
                    ' VL_ATUALIZADO is the markup price and VL_ULTIMA_COMPRA is the item's unit
                    ' price. ICMS, PIS, Cofins, freight and other values are stored as zero, and
                    ' single quotes in the document and entity are doubled.
                    CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP( " & _
                                         "  CD_MATERIAL, " & _
                                         "  CD_USUARIO, " & _
                                         "  DT_ATUALIZACAO, " & _
                                         "  NR_DOCUMENTO, " & _
                                         "  DS_ENTIDADE, " & _
                                         "  VL_ANTERIOR, " & _
                                         "  VL_ATUALIZADO, " & _
                                         "  VL_ULTIMA_COMPRA, " & _
                                         "  VL_ICMS, " & _
                                         "  VL_PIS, " & _
                                         "  VL_COFINS, " & _
                                         "  VL_FRETE, " & _
                                         "  VL_OUTRAS, " & _
                                         "  NR_PR_LUCRO, " & _
                                         "  NR_PR_DESPESAS_FIXAS, " & _
                                         "  DS_MOTIVO) " & _
                                     "VALUES ( " & _
                                         Codigo_Produto & ", " & _
                                         Codigo_Usuario & ", " & _
                                         " GETDATE(),  " & _
                                         "'" & Replace(Numero_Documento, "'", "''") & "', " & _
                                         "'" & Replace(Mid(Entidade, 1, 100), "'", "''") & "', " & _
                                         Replace(Valor_Venda_Produto, ",", ".") & ", " & _
                                         Replace(Valor_Calculo_Markup, ",", ".") & ", " & _
                                         Replace(Valor_Unitario, ",", ".") & "," & _
                                         "   0,    " & _
                                         "   0,    " & _
                                         "   0 , " & _
                                         "   0, " & _
                                         "   0,  " & _
                                         Replace(Aliquota_Lucro_Estimado, ",", ".") & ", " & Replace(Aliquota_Despesas_Fixas, ",", ".") & ", 'GERADO VIA MARKUP')")

                Else
                    ' These are the same writes as above but without DT_ATUALIZACAO, so a price
                    ' that does not rise leaves the material's update date as it was.
                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(Valor_Minimo_Venda, ",", ".") & ", VL_VENDA = " & Replace(Valor_Calculo_Markup, ",", ".") & " WHERE CD_MATERIAL = " & Codigo_Produto)

                    CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP( " & _
                                        "  CD_MATERIAL, " & _
                                        "  CD_USUARIO, " & _
                                        "  DT_ATUALIZACAO, " & _
                                        "  NR_DOCUMENTO, " & _
                                        "  DS_ENTIDADE, " & _
                                        "  VL_ANTERIOR, " & _
                                        "  VL_ATUALIZADO, " & _
                                        "  VL_ULTIMA_COMPRA, " & _
                                        "  VL_ICMS, " & _
                                        "  VL_PIS, " & _
                                        "  VL_COFINS, " & _
                                        "  VL_FRETE, " & _
                                        "  VL_OUTRAS, " & _
                                        "  NR_PR_LUCRO, " & _
                                        "  NR_PR_DESPESAS_FIXAS, " & _
                                        "  DS_MOTIVO) " & _
                                    "VALUES ( " & _
                                        Codigo_Produto & ", " & _
                                        Codigo_Usuario & ", " & _
                                        " GETDATE(), " & _
                                        "'" & Replace(Numero_Documento, "'", "''") & "', " & _
                                        "'" & Replace(Mid(Entidade, 1, 100), "'", "''") & "', " & _
                                        Replace(Valor_Venda_Produto, ",", ".") & ", " & _
                                        Replace(Valor_Calculo_Markup, ",", ".") & ", " & _
                                        Replace(Valor_Unitario, ",", ".") & "," & _
                                        "   0,   " & _
                                        "   0,   " & _
                                        "   0,   " & _
                                        "   0,  " & _
                                        "  0,  " & _
                                        Replace(Aliquota_Lucro_Estimado, ",", ".") & ", " & Replace(Aliquota_Despesas_Fixas, ",", ".") & ", 'GERADO VIA MARKUP')")
                End If

                ' Runs after either branch and clears X_VL_VENDA_EDITADO_MARKUP on the material
                ' row.
                CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET X_VL_VENDA_EDITADO_MARKUP = 0 WHERE CD_MATERIAL = " & Codigo_Produto)

                ' GravarMD5 is called after the last change this method makes to the material's
                ' row, so it sees the final prices and the cleared flag.
                GravarMD5($"CD_MATERIAL = {Codigo_Produto}", "TBL_MATERIAIS", "")

                ' The material and history writes above are already done at this point. Answering
                ' No here, which is the default button, only skips the price tables.
                If Atualiza_Tabela_Preco_Markup Then
                    If MsgBox("Markup Configurado para Atualizar Tabelas de Preço!" & vbCrLf & "Confirma Atualizar Tabelas de Preço?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preços."
                    Application.DoEvents()

                    Dim Rst_Tabela_Precos As Recordset = New Recordset

                    Rst_Tabela_Precos.ActiveConnection = CnBanco
                    Rst_Tabela_Precos.CursorLocation = CursorLocationEnum.adUseClient

                    With Rst_Tabela_Precos
                        ' Selects all price-table items for this product in the current company
                        ' and the branch on screen, and each row is recalculated separately inside
                        ' the loop.
                        Sql = "SELECT CD_ID, " & _
                                     "VL_UNITARIO, " & _
                                     "CD_FORMA_PAGAMENTO, " & _
                                     "PR_TABELA_PRECO_MARKUP , " & _
                                     "PR_LUCRO_ESTIMADO , " & _
                                     "PR_LUCRO_MINIMO_ESTIMADO " & _
                                  "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                 "WHERE (CD_MATERIAL = " & Codigo_Produto & ") " & _
                                   "AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                                   "AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela_Precos, Sql)
                        Sql = String.Empty

                        Dim Regra_Markup_Tabela_Preco_Bk As String
                        Dim Regra_Markup_Tabela_Preco_Minimo_Bk As String
                        Dim Regra_Markup_Bk As String

                        Dim Custo_Medio_Tabela_Preco As Double

                        If .RecordCount > 0 Then

                            ' The rule templates are saved because each row substitutes its own
                            ' percentages and unit price into the rule strings. Restoring from
                            ' these copies at the start of every row keeps one row's values from
                            ' carrying into the next.
                            Regra_Markup_Tabela_Preco_Bk = Regra_Markup_Tabela_Preco
                            Regra_Markup_Tabela_Preco_Minimo_Bk = Regra_Markup_Tabela_Preco_Minimo
                            Regra_Markup_Bk = Regra_Markup

                            Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,##0.00")

                            Do While Not .EOF

                                Custo_Medio_Tabela_Preco = 0
                                Regra_Markup_Tabela_Preco_Minimo = Regra_Markup_Tabela_Preco_Minimo_Bk

                                ' The row's estimated and minimum profit percentages are formatted
                                ' with two decimals and a dot (12,5 becomes 12.50) and replace
                                ' their tokens. The rule is then evaluated against the markup
                                ' view, and the result is stored as the row's VL_MINIMO. An empty
                                ' minimum table rule leaves VL_MINIMO as it was.
                                If Trim(Regra_Markup_Tabela_Preco_Minimo) <> "" Then

                                    Dim Perc_Lucro_Estimado_Item_M As String = Replace(Format(CDbl(.Fields("PR_LUCRO_MINIMO_ESTIMADO").Value), "##0.00"), ",", ".")
                                    Dim Perc_Lucro_Estimado_Item_L As String = Replace(Format(CDbl(.Fields("PR_LUCRO_ESTIMADO").Value), "##0.00"), ",", ".")

                                    Regra_Markup_Tabela_Preco_Minimo = Replace(Regra_Markup_Tabela_Preco_Minimo, "@NR_LUCRO_ESTIMADO_TABELA_PRECO", Perc_Lucro_Estimado_Item_L)
                                    Regra_Markup_Tabela_Preco_Minimo = Replace(Regra_Markup_Tabela_Preco_Minimo, "@NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO", Perc_Lucro_Estimado_Item_M)

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup - Tabela Preço."
                                    Application.DoEvents()

                                    With RstFormula
                                        ' Only an open recordset (State 1) is closed here, so the
                                        ' shared RstFormula can be reopened for this row.
                                        If .State = 1 Then .Close()

                                        Sql = "SELECT " & Replace(Regra_Markup_Tabela_Preco_Minimo, "@", "") & " AS VL_REGRA FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_MARKUP WHERE (CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RstFormula, Sql)
                                        Sql = String.Empty

                                        If .RecordCount > 0 Then
                                            Custo_Medio_Tabela_Preco = .Fields("VL_REGRA").Value
                                        Else
                                            ' When the markup view has no row for this note item,
                                            ' the table row gets a zero minimum.
                                            Custo_Medio_Tabela_Preco = "0"
                                        End If
                                    End With

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Tabela de Preços."
                                    Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_MINIMO = " & Replace(Custo_Medio_Tabela_Preco, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                                End If

                                Regra_Markup_Tabela_Preco = Regra_Markup_Tabela_Preco_Bk

                                ' The row's VL_UNITARIO comes from one of three paths. If the
                                ' price-table rule is configured, that rule is used. Otherwise, if
                                ' no general rule exists, the percentage formula runs on the row's
                                ' own price. Otherwise, the general rule is used with @VL_UNITARIO
                                ' set to the row's price.
                                If Trim(Regra_Markup_Tabela_Preco) <> "" Then

                                    Dim Perc_Lucro_Estimado_Item_M As String = Replace(Format(CDbl(.Fields("PR_LUCRO_MINIMO_ESTIMADO").Value), "##0.00"), ",", ".")
                                    Dim Perc_Lucro_Estimado_Item_L As String = Replace(Format(CDbl(.Fields("PR_LUCRO_ESTIMADO").Value), "##0.00"), ",", ".")

                                    Regra_Markup_Tabela_Preco = Replace(Regra_Markup_Tabela_Preco, "@NR_LUCRO_ESTIMADO_TABELA_PRECO", Perc_Lucro_Estimado_Item_L)
                                    Regra_Markup_Tabela_Preco = Replace(Regra_Markup_Tabela_Preco, "@NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO", Perc_Lucro_Estimado_Item_M)

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup - Tabela Preço."
                                    Application.DoEvents()

                                    With RstFormula
                                        If .State = 1 Then .Close()

                                        Sql = "SELECT " & Replace(Regra_Markup_Tabela_Preco, "@", "") & " AS VL_REGRA FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_MARKUP WHERE (CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RstFormula, Sql)
                                        Sql = String.Empty

                                        If .RecordCount > 0 Then
                                            Valor_Calculo_Markup = .Fields("VL_REGRA").Value
                                        Else
                                            Valor_Calculo_Markup = "0"
                                        End If
                                    End With

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Tabela de Preços."
                                    Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(Valor_Calculo_Markup, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)

                                ElseIf Trim(Regra_Markup) = "" Then
                                    ' With no rule at all, the row's current price stands in as
                                    ' the sale price. Unless X_CUSTO_ATUALIZA_TABELA_PRECO is on,
                                    ' it also replaces the cost, so each row is priced from its
                                    ' own unit price. With the flag on, the cost chosen by
                                    ' Forma_Calculo is kept for every row.
                                    Valor_Venda_Produto = .Fields("VL_UNITARIO").Value
                                    If Not Atualiza_Custo_Tabela_Preco_Markup Then Custo_Operacao = .Fields("VL_UNITARIO").Value

                                    Total_Deduzir = Aliquota_ICMS_Venda + Aliquota_PIS + Aliquota_Cofins + Aliquota_Despesas_Fixas + Aliquota_Lucro_Estimado
                                    Valor_Lucro_Estimado = 100 - Total_Deduzir
                                    Valor_Lucro_Estimado = Valor_Lucro_Estimado / 100
                                    Valor_Calculo_Markup = Custo_Operacao / Valor_Lucro_Estimado

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Tabela de Preços."
                                    Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(Valor_Calculo_Markup, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)

                                Else
                                    ' Starts from the general rule as already substituted earlier
                                    ' in the method, with its cost tokens filled. It then fills
                                    ' @VL_UNITARIO with this row's price written with a dot
                                    ' decimal.
                                    Regra_Markup = Regra_Markup_Bk
                                    Regra_Markup = Replace(Regra_Markup, "@VL_UNITARIO", Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", "."))

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup - Tabela Preço."
                                    Application.DoEvents()

                                    With RstFormula
                                        If .State = 1 Then .Close()

                                        Sql = "SELECT " & Replace(Regra_Markup, "@", "") & " AS VL_REGRA FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_MARKUP WHERE (CD_NOTA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RstFormula, Sql)
                                        Sql = String.Empty

                                        If .RecordCount > 0 Then
                                            Valor_Calculo_Markup = .Fields("VL_REGRA").Value
                                        Else
                                            Valor_Calculo_Markup = "0"
                                        End If
                                    End With


                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Tabela de Preços."
                                    Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(Valor_Calculo_Markup, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                                End If

                                ' An extra per-row percentage is added on top of whichever price
                                ' was computed. Example: 50 with 10% gives 55.
                                If CDbl(.Fields("PR_TABELA_PRECO_MARKUP").Value) > 0 Then
                                    Valor_Calculo_Markup = Valor_Calculo_Markup + (Valor_Calculo_Markup * CDbl(.Fields("PR_TABELA_PRECO_MARKUP").Value) / 100)
                                End If

                                ' Rounds both values to Numero_Casas_Decimais_Vl_Unitario decimals
                                ' by formatting them and converting the text back to Double.
                                ' Counts outside 0–7 leave both values unrounded.
                                ' Custo_Operacao_Item is rounded again on every row, which does
                                ' not change it after the first pass.
                                Select Case Numero_Casas_Decimais_Vl_Unitario
                                    Case 0
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#0")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#0")
                                    Case 1
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,#0.0")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,#0.0")
                                    Case 2
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,##0.00")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,##0.00")
                                    Case 3
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,###0.000")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,###0.000")
                                    Case 4
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,####0.0000")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,####0.0000")
                                    Case 5
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,#####0.00000")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,#####0.00000")
                                    Case 6
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,######0.000000")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,######0.000000")
                                    Case 7
                                        Custo_Operacao_Item = Format(Custo_Operacao_Item, "#,#######0.0000000")
                                        Valor_Calculo_Markup = Format(Valor_Calculo_Markup, "#,#######0.0000000")
                                End Select

                                ' This parameterized update runs last for every row and overwrites
                                ' the VL_UNITARIO written in the branches above. The stored price
                                ' is therefore the one that includes the extra percentage and the
                                ' rounding.
                                Executar_Consulta("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = ? WHERE CD_ID = ?", Valor_Calculo_Markup, CLng(.Fields("CD_ID").Value))

                                ' The row cost written here is the item's operation cost, not the
                                ' Forma_Calculo cost. It is written only when the flag is on and
                                ' the value is above zero.
                                If Atualiza_Custo_Para_Custo_Operacao_Markup Then
                                    If Custo_Operacao_Item > 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Item Tabela de Preço."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_CUSTO = " & Replace(Custo_Operacao_Item, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                                    End If
                                End If

                                .MoveNext()
                            Loop

                        End If

                        .Close()
                        Rst_Tabela_Precos = Nothing
                    End With
                End If

                ' The shared formula recordset is closed once here, after both the material and
                ' the price-table work.
                If RstFormula.State = 1 Then RstFormula.Close()
                RstFormula = Nothing
            End If

            ' Reached both when the operation code has markup turned off and after a complete run.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any exception stops the remaining steps and is passed to Trata_Erros together with
            ' the method name. No transaction is opened here, so statements already run through
            ' CnBanco stay applied.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
            Exit Sub
        End Try
    End Sub

End Class
