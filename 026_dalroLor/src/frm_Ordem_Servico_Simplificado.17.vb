' Turns the service order shown on this form into one or more production orders, writing header,
' produced-item and consumption rows through ADODB on the shared CnBanco connection.
' Gera_Ordem_Producao first checks the preconditions: no production order exists yet for lbl_Cod,
' the order has products or services, and its status is not grouped. It then opens a transaction
' and writes one of two layouts, chosen by the service quantity. It commits and either opens the
' new order or lists the generated numbers. Codigo_Numerico turns the status text into a SQL-ready
' integer literal for the grouping lookup.
Imports ADODB
Imports System.Windows.Forms.ListView
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MRG.Controls.UI
Imports System.Data.SqlClient

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds production orders from the current service order. If the service quantity is 1 or
    ''' less, it writes one header holding every item and service plus their consumption rows.
    ''' Otherwise it writes one header per unit of quantity, and each header holds every service
    ''' with quantity 1. Every INSERT between Transacao_Iniciar and Transacao_Finalizar runs on
    ''' CnBanco, so any exception lands in the Catch and the transaction is cancelled.
    ''' </summary>
    Private Sub Gera_Ordem_Producao()
        Try
            ' DoEvents after each status text lets the main form repaint the label before the next
            ' blocking database call. The same pattern repeats before every lookup and insert
            ' below.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Ordem de Serviço já Gerou Ordem de Produção."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------
            Dim Rst As New ADODB.Recordset
            ' A single Sql variable is reused for every SELECT in the method and is cleared after
            ' each recordset is opened.
            Dim Sql As String = ""
            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, so the "> 0"
                ' tests below can be trusted.
                .CursorLocation = CursorLocationEnum.adUseClient
                '---------------------------------------------------------------------------------------------
                Sql = "SELECT CD_ENTRADA, CD_ORDEM_SERVICO FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                ' Abrir_RecordSet receives the calling method and form names along with the
                ' recordset and the query, and fills Rst. Only RecordCount and CD_ENTRADA are read
                ' from it.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty
                '--------------------------------------------------------------------------------------
                If .RecordCount > 0 Then
                    ' Any existing row stops generation, so a service order never gets a second
                    ' production order from this method. The message shows CD_ENTRADA of the row
                    ' the cursor is on.
                    MsgBox("Atenção! Ordem de Produção Já Gerada." & vbNewLine &
                           "Código da Ordem de Produção: " & .Fields("CD_ENTRADA").Value, vbExclamation, My.Application.Info.Title)
                    ' The recordset is closed on this early exit as well, before the method
                    ' returns.
                    .Close()
                    Rst = Nothing
                    Exit Sub
                End If
                .Close()
            End With
            Rst = Nothing
            '-------------------------------------------------------------------------------------------------
            If CDbl(ed_VlProdutos.Text) <= 0 And CDbl(ed_VlServicos.Text) <= 0 Then
                ' Both totals are converted with CDbl, so non-numeric text in either box raises an
                ' exception and goes to the Catch. VB's And evaluates both sides, so both
                ' conversions always run.
                Transacao_Cancelar(Me)
                MsgBox("Nenhum Produto/Serviço Existente na Ordem de Serviço Atual!" & vbNewLine &
                       "Impossível Gerar Ordem de Produção.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            '-----------------------------------------------------------------------------------
            Dim Status_Agrupado As String = String.Empty
            '--------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            ' The grouping flag is read from TBL_STATUS for the status typed in ed_Status.
            ' Codigo_Numerico makes sure the WHERE clause gets either an integer or the literal
            ' NULL.
            Application.DoEvents()
            '--------------------------------------------------------------------------------
            'BUSCA STATUS DE AGRUPAMENTO
            '-----------------------------------------------------------------------------
            Status_Agrupado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 "X_AGRUPAMENTO",
                                                 "TBL_STATUS",
                                                 "CD_STATUS = " & Codigo_Numerico(ed_Status.Text),
                                                 "",
                                                 "")
            '----------------------------------------------------------------------------
            If Not Trim(Status_Agrupado) = "" Then
                ' The text is converted to Boolean for this comparison, so "True" or a non-zero
                ' number blocks generation. Text that cannot be converted raises an exception into
                ' the Catch. A blank value skips the check entirely.
                If Status_Agrupado = True Then
                    MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Ordem de Produção!", vbExclamation, My.Application.Info.Title)
                    ' This exit happens before any transaction is started, so no data has been
                    ' written yet.
                    Loading_Fim(False)
                    Exit Sub
                End If
            End If
            '-----------------------------------------------------------------------------------
            Dim Qtd_Serv_Os As String = String.Empty
            '--------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Quantidade Serviço Ordem Serviço."
            ' The service quantity decides between the single-order and the per-unit layout
            ' further down.
            Application.DoEvents()
            ' NR_QUANTIDADE comes back as text from SEL_ORDEM_SERVICO_SERVICOS for this service
            ' order. The two branches below force it to "0" when it is blank or not numeric, so
            ' the later "<= 1" test and CInt always get a number.
            Qtd_Serv_Os = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                             Me.Name,
                         "NR_QUANTIDADE",
                         "SEL_ORDEM_SERVICO_SERVICOS",
                         "CD_ORDEM = " & lbl_Cod.Text,
                         "",
                         "")
            '----------------------------------------------------------------------------------------------------------
            If Not Trim(Qtd_Serv_Os) = "" Then
                ' Example: "abc" becomes "0", "" becomes "0", and "3" stays "3".
                If Not IsNumeric(Qtd_Serv_Os) Then
                    Qtd_Serv_Os = "0"
                End If
            Else
                Qtd_Serv_Os = "0"
            End If
            '--------------------------------------------------------------------------------------------------------
            Dim Id_Entrada As String = ""
            ' Lista_Entrada collects the summary text of every header created in the per-unit
            ' branch. It stays empty in the single-order branch.
            Dim Lista_Entrada As String = ""
            '-------------------------------------------------------------
            Loading_Inicia(False)
            '-----------------------------------------------------------------------------------------------------------------------------
            If Transacao_Iniciar(Me) = False Then
                ' If the transaction cannot be opened, nothing is written and the method returns.
                Exit Sub
            End If
            '----------------------------------------------------------------------------------------------------------
            If Qtd_Serv_Os <= 1 Then
                '-----------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
                ' The string Qtd_Serv_Os is compared numerically here. "0" and "1" take this
                ' single-order path, and "2" or more take the per-unit loop.
                Application.DoEvents()
                ' Writes the header with status 1. CD_OBRA is the numeric text of txt_Obra, or
                ' NULL otherwise. DS_OBS is the typed note plus a space, then the import marker.
                ' For example, note "Urgente" on order 150 gives "Urgente IMPORTADO ORDEM DE
                ' SERVICO NR. 150", and an empty note gives only the marker. Single quotes are
                ' doubled, and both dates are sent as yyyy/MM/dd under CONVERT style 102. CLng on
                ' txt_Cliente raises an exception if the client code is not numeric.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                          "(    CD_USUARIO, " &
                                          "     CD_USUARIOAT, " &
                                          "     CD_EMPRESA, " &
                                          "     CD_FILIAL, " &
                                          "     CD_STATUS, " &
                                          "     CD_CLIENTE, " &
                                          "     CD_OBRA, " &
                                          "     CD_ORDEM_SERVICO, " &
                                          "     DS_OBS, " &
                                          "     DT_ENTREGA, " &
                                          "     DT_ENTRADA, " &
                                          "     DT_CADASTRO, " &
                                          "     DT_ATUALIZACAO)" &
                                          "VALUES " &
                                          "(" & Codigo_Usuario & ", " &
                                          "" & Codigo_Usuario & ", " &
                                          "" & Codigo_Empresa & ", " &
                                          "" & Codigo_Filial & ", 1, " &
                                          "    " & CLng(txt_Cliente.Text) & ", " &
                                          "" & IIf(IsNumeric(txt_Obra.Text), txt_Obra.Text, "NULL") & ", " &
                                          "" & lbl_Cod.Text & ", '" &
                                          "" & IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") & "IMPORTADO ORDEM DE SERVICO NR. " & lbl_Cod.Text & "', " &
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "',102), " &
                                          "GETDATE(), " &
                                          "  GETDATE())")
                ' The value returned by Busca_Identity for TBL_ORDEM_PRODUCAO is used as
                ' CD_ENTRADA for every child row. When it is not numeric, all item writing is
                ' skipped and the flow goes straight to the commit step.
                Id_Entrada = Busca_Identity("TBL_ORDEM_PRODUCAO")
                If IsNumeric(Id_Entrada) Then
                    '------------------------------------------------------------------------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Ordem Serviço."
                    Application.DoEvents()
                    ' x numbers the produced items of this header. Products take 1..n and services
                    ' continue from n+1. For example, two products and one service get CD_ITEM 1,
                    ' 2 and 3. The consumption rows of a product store the same x as
                    ' CD_ITEM_PRODUZIDO.
                    Dim x As Long = 1
                    Dim Cd_Item_Consumo As Long = 0
                    ' Rst_Itens walks SEL_ORDEM_SERVICO_ITENS. Each row becomes one produced item
                    ' and, optionally, up to two banda consumption rows.
                    Dim Rst_Itens As ADODB.Recordset = New ADODB.Recordset
                    With Rst_Itens
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        '---------------------------------------------------------------------------------------------
                        Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Itens, Sql)
                        Sql = String.Empty
                        '--------------------------------------------------------------------------------------
                        If .RecordCount > 0 Then

                            ' These three variables live outside the loop and are reused by both
                            ' the desenho and the coxim branch. Each branch overwrites them before
                            ' it uses them.
                            Dim CustoMedio_ConsumoDesenho As String = ""
                            Dim X_Cd_Material_Preparacao_Banda As String = ""

                            Dim Qtd_Consumo_Banda As String = ""
                            While Not .EOF
                                ' Declared inside the loop so it resets to empty for each item. It
                                ' stays empty, and so is written as NULL, unless warehouse control
                                ' is on, in which case the default warehouse is used.
                                Dim Cd_Almoxarifado_ItemProducao As String = ""
                                If X_Usa_Controle_Almoxarifado = True Then
                                    Cd_Almoxarifado_ItemProducao = Cd_Almoxarifado_Padrao
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Ordem Produção."
                                Application.DoEvents()

                                ' Requested and produced quantities both get NR_QUANTIDADE.
                                ' Replace turns the culture-formatted Double into a SQL decimal
                                ' literal, for example 2.5 shown as "2,5" is sent as 2.5. Text
                                ' fields have their single quotes doubled, and appending "" turns
                                ' a Null value into an empty string.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                                          "(    CD_ENTRADA, " &
                                                          "     CD_MATERIAL, " &
                                                          "     CD_ITEM, " &
                                                          "     CD_USUARIO, " &
                                                          "     CD_USUARIOAT, " &
                                                          "     DS_MATERIAL, " &
                                                          "     DS_UNIDADE, " &
                                                          "     NR_QUANTIDADE_PRODUZIDA, " &
                                                          "     NR_QUANTIDADE_SOLICITADA, " &
                                                          "     DT_CADASTRO, " &
                                                          "     DT_ATUALIZACAO, " &
                                                          "     CD_ALMOXARIFADO  )" &
                                                          "VALUES " &
                                                          "(" & Id_Entrada & ", " &
                                                          "" & .Fields("CD_MATERIAL").Value & ", " &
                                                          "" & x & ", " &
                                                          "" & Codigo_Usuario & ", " &
                                                          "" & Codigo_Usuario & ", " &
                                                          "'" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                                          "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                          "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                          "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                          "GETDATE(), " &
                                                          "GETDATE(), " &
                                                          "" & IIf(Trim(Cd_Almoxarifado_ItemProducao) = "", "NULL", Cd_Almoxarifado_ItemProducao) & "  )")
                                '----------------------------------------------------------------------------------------------------------------------------------------
                                If IsNumeric(.Fields("CD_DESENHO_PREPARACAO_BANDA").Value) Then
                                    ' A numeric desenho code on the item adds one consumption row
                                    ' for that material.
                                    X_Cd_Material_Preparacao_Banda = .Fields("CD_DESENHO_PREPARACAO_BANDA").Value
                                    ' The consumed quantity is length times the weight index. For
                                    ' example, 2.5 × 0.8 gives 2.
                                    Qtd_Consumo_Banda = CDbl((.Fields("NR_COMPRIMENTO_PREPARACAO_BANDA").Value * .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO_DESENHO_PREPARACAO_BANDA").Value))

                                    '-----------------------------------------------------------------------------------------
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Item Consumo - Desenho"
                                    Application.DoEvents()
                                    'BUSCANDO CÓDIGO ITEM DE CONSUMO - DESENHO
                                    '------------------------------------------------------------------------------------------------
                                    Cd_Item_Consumo = (Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Id_Entrada) + 1)
                                    '-----------------------------------------------------------------------------------------

                                    'BUSCA CUSTO MEDIO CONSUMO DESENHO (CASO EXISTA)
                                    '--------------------------------------------------------------------------------------------
                                    CustoMedio_ConsumoDesenho = Busca_CustoMedio(X_Cd_Material_Preparacao_Banda, Codigo_Filial)

                                    '----------------------------------------------------------------------------------------------
                                    If Not Trim(CustoMedio_ConsumoDesenho) = "" Then
                                        If Not IsNumeric(CustoMedio_ConsumoDesenho) Then
                                            CustoMedio_ConsumoDesenho = "0"
                                        End If
                                    Else
                                        CustoMedio_ConsumoDesenho = "0"
                                    End If
                                    '---------------------------------------------------------------------------------------------------------------------

                                    '----------------------------------------------------------------------------
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Consumo Desenho - " & X_Cd_Material_Preparacao_Banda
                                    Application.DoEvents()
                                    ' Writes the desenho consumption row linked to produced item
                                    ' x. Both the technical-sheet quantity and the reported
                                    ' quantity get the computed banda quantity. The reported total
                                    ' is average cost times that quantity, for example cost 10 × 2
                                    ' gives 20.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                                              "(    CD_ENTRADA, " &
                                                              "     CD_MATERIAL, " &
                                                              "     CD_ITEM, " &
                                                              "     CD_ITEM_PRODUZIDO, " &
                                                              "     CD_USUARIO, " &
                                                              "     CD_USUARIOAT, " &
                                                              "     DS_MATERIAL, " &
                                                              "     DS_UNIDADE, " &
                                                              "     VL_CUSTO_MEDIO, " &
                                                              "     NR_QUANTIDADE_FT, " &
                                                              "     VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                              "     NR_QUANTIDADE_APONTADA, " &
                                                              "     VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" &
                                                              "VALUES " &
                                                              "(" & Id_Entrada & ", " &
                                                              "" & X_Cd_Material_Preparacao_Banda & ", " &
                                                              "" & Cd_Item_Consumo & ", " &
                                                              "" & x & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "'" & Replace(.Fields("DS_DESENHO_PREPARACAO_BANDA").Value & "", "'", "''") & "', " &
                                                              "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                              "" & Replace(CDbl(CustoMedio_ConsumoDesenho), ",", ".") & ", " &
                                                              "" & Replace(CDbl(Qtd_Consumo_Banda), ",", ".") & ", " &
                                                              "" & Replace(CDbl(CustoMedio_ConsumoDesenho), ",", ".") & ", " &
                                                              "" & Replace(CDbl(Qtd_Consumo_Banda), ",", ".") & ", " &
                                                              "" & Replace(CDbl(CustoMedio_ConsumoDesenho) * CDbl(Qtd_Consumo_Banda), ",", ".") & ")")
                                    '-----------------------------------------------------------------------------------------
                                End If
                                '------------------------------------------------------------------------------------------------
                                If IsNumeric(.Fields("CD_COXIM_PREPARACAO_BANDA").Value) Then
                                    ' The coxim branch repeats the desenho steps with the coxim
                                    ' fields. It can run for the same item as the desenho branch,
                                    ' which then gives two consumption rows.
                                    X_Cd_Material_Preparacao_Banda = .Fields("CD_COXIM_PREPARACAO_BANDA").Value
                                    Qtd_Consumo_Banda = CDbl((.Fields("NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA").Value * .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO_COXIM_PREPARACAO_BANDA").Value))

                                    '-----------------------------------------------------------------------------------------
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Item Consumo - Coxim"
                                    Application.DoEvents()
                                    'BUSCANDO CÓDIGO ITEM DE CONSUMO - COXIM
                                    '------------------------------------------------------------------------------------------------
                                    Cd_Item_Consumo = (Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Id_Entrada) + 1)
                                    '------------------------------------------------------------------------------------------------

                                    'BUSCA CUSTO MEDIO CONSUMO COXIM (CASO EXISTA)
                                    '--------------------------------------------------------------------------------------------
                                    CustoMedio_ConsumoDesenho = Busca_CustoMedio(X_Cd_Material_Preparacao_Banda, Codigo_Filial)

                                    '----------------------------------------------------------------------------------------------
                                    If Not Trim(CustoMedio_ConsumoDesenho) = "" Then
                                        If Not IsNumeric(CustoMedio_ConsumoDesenho) Then
                                            CustoMedio_ConsumoDesenho = "0"
                                        End If
                                    Else
                                        CustoMedio_ConsumoDesenho = "0"
                                    End If
                                    '----------------------------------------------------------------------------------------

                                    '----------------------------------------------------------------------------
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Consuomo Coxim - " & X_Cd_Material_Preparacao_Banda
                                    Application.DoEvents()
                                    ' Same layout as the desenho INSERT. Only the material code,
                                    ' description and computed quantity come from the coxim
                                    ' fields.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                                              "(    CD_ENTRADA, " &
                                                              "     CD_MATERIAL, " &
                                                              "     CD_ITEM, " &
                                                              "     CD_ITEM_PRODUZIDO, " &
                                                              "     CD_USUARIO, " &
                                                              "     CD_USUARIOAT, " &
                                                              "     DS_MATERIAL, " &
                                                              "     DS_UNIDADE, " &
                                                              "     VL_CUSTO_MEDIO, " &
                                                              "     NR_QUANTIDADE_FT, " &
                                                              "     VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                              "     NR_QUANTIDADE_APONTADA, " &
                                                              "     VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" &
                                                              "VALUES " &
                                                              "(" & Id_Entrada & ", " &
                                                              "" & X_Cd_Material_Preparacao_Banda & ", " &
                                                              "" & Cd_Item_Consumo & ", " &
                                                              "" & x & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "'" & Replace(.Fields("DS_COXIM_PREPARACAO_BANDA").Value & "", "'", "''") & "', " &
                                                              "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                              "" & Replace(CDbl(CustoMedio_ConsumoDesenho), ",", ".") & ", " &
                                                              "" & Replace(CDbl(Qtd_Consumo_Banda), ",", ".") & ", " &
                                                              "" & Replace(CDbl(CustoMedio_ConsumoDesenho), ",", ".") & ", " &
                                                              "" & Replace(CDbl(Qtd_Consumo_Banda), ",", ".") & ", " &
                                                              "" & Replace(CDbl(CustoMedio_ConsumoDesenho) * CDbl(Qtd_Consumo_Banda), ",", ".") & ")")
                                    '-----------------------------------------------------------------------------------------
                                End If
                                '--------------------------------------------------------------------------------------------
                                x = x + 1
                                ' x is advanced after both optional consumption branches, so they
                                ' share the produced item number of the current row.
                                .MoveNext()
                            End While
                        End If
                        .Close()
                    End With
                    Rst_Itens = Nothing

                    ' When the products-only setting is on, services are left out of this
                    ' production order.
                    If Not X_Gerar_Ordem_Producao_Somente_Produtos Then
                        'SERVIÇOS -----------------------------------------------
                        Dim Rst_Obra As New ADODB.Recordset
                        With Rst_Obra
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            '----------------------------------------------------------------------------------------------------------------------------------------
                            Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Obra, Sql)
                            Sql = String.Empty
                            '-------------------------------------------------------------------------------------------------------------------------------------
                            If .RecordCount > 0 Then
                                While Not .EOF
                                    ' Services go into the same produced-item table, with
                                    ' CD_SERVICO as CD_MATERIAL and x continuing after the
                                    ' products. No warehouse column is written for them.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                                              "(    CD_ENTRADA, " &
                                                              "     CD_MATERIAL, " &
                                                              "     CD_ITEM, " &
                                                              "     CD_USUARIO, " &
                                                              "     CD_USUARIOAT, " &
                                                              "     DS_MATERIAL, " &
                                                              "     DS_UNIDADE, " &
                                                              "     NR_QUANTIDADE_PRODUZIDA, " &
                                                              "     NR_QUANTIDADE_SOLICITADA, " &
                                                              "     DT_CADASTRO, " &
                                                              "     DT_ATUALIZACAO)" &
                                                              "VALUES " &
                                                              "(" & Id_Entrada & ", " &
                                                              "" & .Fields("CD_SERVICO").Value & ", " &
                                                              "" & x & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "'" & Replace(.Fields("DS_SERVICO").Value & "", "'", "''") & "', " &
                                                              "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                              "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                              "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                              "GETDATE(), " &
                                                              "  GETDATE())")
                                    x = x + 1
                                    .MoveNext()
                                End While
                            End If
                            .Close()
                        End With
                        Rst_Obra = Nothing
                    End If
                    '---------------------------------------------------------------------------------------------------------

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
                    Application.DoEvents()
                    '--------------------------------------------------------------------------------------------
                    If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                "X_GERA_MSG_CONSUMO_OP",
                                                "TBL_EMPRESAS",
                                                "CD_EMPRESA = " & Codigo_Empresa,
                                                "",
                                                "") = True) Then
                        '--------------------------------------------------------------------------
                        Dim Cd_Material = ""
                        Dim Qtd_Produzida = ""
                        Dim Cd_ItemProdutoProduzido = ""
                        Dim Quantidade_Consumo As String = String.Empty

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                        Application.DoEvents()
                        Dim Rst_ProdProd As New ADODB.Recordset
                        ' Re-reads the produced rows of this header, services included, because
                        ' they share the table. Each material code is then looked up in the
                        ' technical-sheet view.
                        With Rst_ProdProd
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            '-----------------------------------------------------------------------
                            Sql = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Id_Entrada
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_ProdProd, Sql)
                            Sql = String.Empty
                            '--------------------------------------------------------------------------
                            If .RecordCount > 0 Then
                                While Not .EOF
                                    Cd_Material = .Fields("CD_MATERIAL").Value
                                    Qtd_Produzida = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                                    Cd_ItemProdutoProduzido = .Fields("CD_ITEM").Value

                                    ' Only numeric material codes are looked up. Any other value
                                    ' skips the technical sheet for that row.
                                    If IsNumeric(Cd_Material) Then
                                        '------------
                                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                        Application.DoEvents()
                                        Dim Rst_FichaTecnica As ADODB.Recordset = New ADODB.Recordset
                                        With Rst_FichaTecnica
                                            .ActiveConnection = CnBanco
                                            .CursorLocation = CursorLocationEnum.adUseClient
                                            '---------------------------------------------------------------------------------------------
                                            Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & Cd_Material
                                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_FichaTecnica, Sql)
                                            Sql = String.Empty
                                            '--------------------------------------------------------------------------------------
                                            If .RecordCount > 0 Then
                                                .MoveFirst()
                                                ' Numbering starts after every consumption row
                                                ' already stored for the header, including banda
                                                ' rows and the sheets of earlier materials. It then
                                                ' increases locally by one per sheet line.
                                                Dim Cd_Item_Consumo_Ficha As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Id_Entrada) + 1
                                                While Not .EOF
                                                    '---------------
                                                    Quantidade_Consumo = IIf(IsNumeric(.Fields("NR_QUANTIDADE").Value), .Fields("NR_QUANTIDADE").Value, 1)

                                                    '-------------------------------------------------------------------------------------------------------
                                                    If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                                        ' When the sheet line has a table rule,
                                                        ' Get_Regra_Consumo_Sem_Tabela supplies the quantity
                                                        ' instead. It receives the sheet material, the rule
                                                        ' and the produced quantity.
                                                        Quantidade_Consumo = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, Qtd_Produzida)
                                                    End If
                                                    '------------------------------------------------------------------------------------------------------

                                                    Dim Cd_Almoxarifado_Consumo = ""
                                                    If X_Usa_Controle_Almoxarifado = True Then
                                                        ' With warehouse control off, this stays empty and
                                                        ' the INSERT writes NULL. With it on, the sheet
                                                        ' line's warehouse is written.
                                                        Cd_Almoxarifado_Consumo = .Fields("CD_ALMOXARIFADO").Value
                                                    End If


                                                    '-----------------------------------------------------------------------------------------------------------------------------------
                                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                                    Application.DoEvents()
                                                    Dim Custo As String = Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial)
                                                    '----------------------------------------------------------------------------------------------------------------------------------------
                                                    '---------------------------------------------------------------------------------------------------------------------------
                                                    frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                                    Application.DoEvents()
                                                    ' The technical-sheet quantity is the per-unit
                                                    ' amount. The reported quantity is that amount times
                                                    ' the produced quantity, and its total uses the
                                                    ' sheet's VL_CUSTO. For example, 0.5 per unit × 4
                                                    ' produced gives 2, and cost 3 gives a total of 6.
                                                    ' VL_CUSTO_MEDIO gets the value from
                                                    ' Busca_CustoMedio.
                                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                                                              "(    CD_ENTRADA, " &
                                                                              "     CD_MATERIAL, " &
                                                                              "     CD_ITEM, " &
                                                                              "     CD_ITEM_PRODUZIDO, " &
                                                                              "     CD_USUARIO, " &
                                                                              "     CD_USUARIOAT, " &
                                                                              "     DS_MATERIAL, " &
                                                                              "     DS_UNIDADE, " &
                                                                              "     VL_CUSTO_MEDIO, " &
                                                                              "     NR_QUANTIDADE_FT, " &
                                                                              "     VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                                              "     NR_QUANTIDADE_APONTADA, " &
                                                                              "     VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " &
                                                                              "     CD_ALMOXARIFADO)" &
                                                                              "VALUES " &
                                                                              "(" & Id_Entrada & ", " &
                                                                              "" & .Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                                              "" & Cd_Item_Consumo_Ficha & ", " &
                                                                              "" & Cd_ItemProdutoProduzido & ", " &
                                                                              "" & Codigo_Usuario & ", " &
                                                                              "" & Codigo_Usuario & ", " &
                                                                              "'" & Replace(.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " &
                                                                              "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                                              "" & Replace(CDbl(Custo), ",", ".") & ", " &
                                                                              "" & Replace(CDbl(Quantidade_Consumo), ",", ".") & ", " &
                                                                              "" & Replace(CDbl(.Fields("VL_CUSTO").Value), ",", ".") & ", " &
                                                                              "" & Replace(CDbl(Quantidade_Consumo) * CDbl(Qtd_Produzida), ",", ".") & ", " &
                                                                              "" & Replace(CDbl(.Fields("VL_CUSTO").Value * (CDbl(Quantidade_Consumo) * CDbl(Qtd_Produzida))), ",", ".") & ", " &
                                                                              "" & IIf(Trim(Cd_Almoxarifado_Consumo) = "", "NULL", .Fields("CD_ALMOXARIFADO").Value) & " )")
                                                    ' Advanced per inserted line so sheet rows of the
                                                    ' same material get consecutive numbers.
                                                    Cd_Item_Consumo_Ficha = Cd_Item_Consumo_Ficha + 1
                                                    .MoveNext()
                                                End While
                                            End If
                                            .Close()
                                        End With
                                        Rst_FichaTecnica = Nothing
                                    End If

                                    ' Moves the produced-item cursor. The nested technical-sheet
                                    ' recordset is closed before this.
                                    .MoveNext()
                                End While
                            Else
                                Cd_Material = ""
                                Qtd_Produzida = ""
                                Cd_ItemProdutoProduzido = ""
                            End If
                            .Close()
                        End With
                        Rst_ProdProd = Nothing

                        ' Only a warning. The header and its items stay in the transaction and are
                        ' committed below.
                        If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Id_Entrada) <= 0 Then
                            MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", vbExclamation, My.Application.Info.Title)
                        End If
                    End If
                End If
                '---------------------------------------------------------------------------------------------------------
            Else
                ' x is declared outside the For loop, so item numbers keep rising across headers.
                ' For example, with two services and quantity 3, the headers get items 1–2, 3–4
                ' and 5–6.
                Dim x As Long = 1
                Lista_Entrada = "Ordens de Produção Geradas Com Sucesso!" & vbNewLine
                ' CInt rounds the quantity text, for example "3" gives three headers. A fractional
                ' value such as "2.5" passes the earlier "<= 1" test and then rounds to 2 under
                ' banker's rounding.
                For J As Integer = 1 To CInt(Qtd_Serv_Os)
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
                    Application.DoEvents()
                    ' Same header as in the single-order branch but without CD_OBRA. One header is
                    ' written per unit of service quantity.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                              "(    CD_USUARIO, " &
                                              "     CD_USUARIOAT, " &
                                              "     CD_EMPRESA, " &
                                              "     CD_FILIAL, " &
                                              "     CD_STATUS, " &
                                              "     CD_CLIENTE, " &
                                              "     CD_ORDEM_SERVICO, " &
                                              "     DS_OBS, " &
                                              "     DT_ENTREGA, " &
                                              "     DT_ENTRADA, " &
                                              "     DT_CADASTRO, " &
                                              "     DT_ATUALIZACAO)" &
                                              "VALUES " &
                                              "(" & Codigo_Usuario & ", " &
                                              "" & Codigo_Usuario & ", " &
                                              "" & Codigo_Empresa & ", " &
                                              "" & Codigo_Filial & ", 1, " &
                                              "    " & CLng(txt_Cliente.Text) & ", " &
                                              "" & lbl_Cod.Text & ", '" &
                                              "" & IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") & "IMPORTADO ORDEM DE SERVICO NR. " & lbl_Cod.Text & "', " &
                                              "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                                              "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "',102), " &
                                              "GETDATE(), " &
                                              "  GETDATE())")
                    Id_Entrada = Busca_Identity("TBL_ORDEM_PRODUCAO")
                    If IsNumeric(Id_Entrada) Then
                        ' Each new header number is added as a line to the summary shown after the
                        ' commit.
                        Lista_Entrada = Lista_Entrada & "Ordem de Produção Nr.: " & Id_Entrada & vbNewLine
                        Dim Rst_Obra As New ADODB.Recordset
                        With Rst_Obra
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            '----------------------------------------------------------------------------------------------------------------------------------------
                            Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Obra, Sql)
                            Sql = String.Empty
                            '-------------------------------------------------------------------------------------------------------------------------------------
                            If .RecordCount > 0 Then
                                While Not .EOF
                                    ' Each service is written with quantity 1 for both produced
                                    ' and requested, because every header stands for one unit. No
                                    ' consumption rows are generated in this branch.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                                              "(    CD_ENTRADA, " &
                                                              "     CD_MATERIAL, " &
                                                              "     CD_ITEM, " &
                                                              "     CD_USUARIO, " &
                                                              "     CD_USUARIOAT, " &
                                                              "     DS_MATERIAL, " &
                                                              "     DS_UNIDADE, " &
                                                              "     NR_QUANTIDADE_PRODUZIDA, " &
                                                              "     NR_QUANTIDADE_SOLICITADA, " &
                                                              "     DT_CADASTRO, " &
                                                              "     DT_ATUALIZACAO)" &
                                                              "VALUES " &
                                                              "(" & Id_Entrada & ", " &
                                                              "" & .Fields("CD_SERVICO").Value & ", " &
                                                              "" & x & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "" & Codigo_Usuario & ", " &
                                                              "'" & Replace(.Fields("DS_SERVICO").Value & "", "'", "''") & "', " &
                                                              "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                              "" & 1 & ", " &
                                                              "" & 1 & ", " &
                                                              "GETDATE(), " &
                                                              "  GETDATE())")
                                    x = x + 1
                                    .MoveNext()
                                End While
                            End If
                            .Close()
                        End With
                        Rst_Obra = Nothing
                    End If
                Next
            End If
            '----------------------------------------------------------------------------------------------------
            If Transacao_Finalizar(Me) = False Then
                ' If the commit fails, the method returns without the success message or loading
                ' the new order.
                Exit Sub
            End If
            Loading_Fim(False)
            ' Repeats the earlier quantity test to pick the matching success message.
            If Qtd_Serv_Os <= 1 Then
                MsgBox("Ordem de Produção Gerado com Sucesso." & vbNewLine &
                       "Código da Ordem de Produção: " & Id_Entrada, vbInformation, My.Application.Info.Title)
                ' Codigo_Pesquisado and frm_Nome = "CHAMOU_CADASTRO" are set before
                ' frm_Ordem_Producao is shown through CentraMDIFilho. Id_Entrada is cleared right
                ' after it is copied.
                Codigo_Pesquisado = Id_Entrada
                Id_Entrada = String.Empty
                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    ' Disposes frm_Ordem_Producao if it is still alive, before passing it to
                    ' CentraMDIFilho.
                    If Not frm_Ordem_Producao.IsDisposed Then frm_Ordem_Producao.Dispose()
                    CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 3)
                End If
            Else
                MsgBox(Lista_Entrada, vbInformation, My.Application.Info.Title)
                Id_Entrada = String.Empty
            End If
        Catch Ex As Exception
            Try
                ' The nested Try discards any failure of the cancel itself, so the original
                ' exception is the one passed to Trata_Erros.
                Transacao_Cancelar(Me)
            Catch
            End Try
            ' Trata_Erros receives the exception message with the method name appended, plus the
            ' form name.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed text as a plain integer literal, or "NULL" when it does not parse as a
    ''' Long. Examples: " 12 " gives "12", "007" gives "7", "-5" gives "-5", and "1.5", "abc" or an
    ''' empty string give "NULL". The result is always a complete SQL token for the caller's WHERE
    ''' clause.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Texto As String) As String
        Dim Valor As Long
        ' Long.TryParse accepts only an optional sign and digits here, so decimals and thousands
        ' separators fail the parse.
        If Long.TryParse(Trim(Texto), Valor) Then
            Return CStr(Valor)
        End If
        Return "NULL"
    End Function

End Class
