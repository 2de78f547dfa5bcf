' Turns an issued outgoing note into a purchase entry at the branch linked to the note's entity,
' when the note's document type is marked as a transfer. The method first runs checks outside any
' transaction: a numeric note code, no entry already linked to the note, a receiving branch that
' exists, and a transfer CME on the document type. Then, inside
' Transacao_Iniciar/Transacao_Finalizar, it inserts the entry header and items and calls the
' database procedures for taxes, totals, status, optional accounting, cost apportionment,
' rounding, final cost and, when configured, stock. It finishes by writing the new entry code into
' grid row 2, reloading it with Get_Dados_NF_Compra, and calling Gera_Nota_Venda when row 1's
' status is not "PENDENTE". Any exception goes to Transacao_Cancelar and then Trata_Erros.
Option Explicit On
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits Form

    Private Sub Gera_Nota_Entrada(Nota_Emitida As Outras_Notas)
        Try
            ' A non-numeric note code ends the method at once, with no message and no change to
            ' the status bar.
            If Not IsNumeric(Nota_Emitida.CD_NOTA) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Entrada Vinculada."
            Application.DoEvents()

            Dim Codigo_Nota_Entrada As String

            ' The duplicate check runs on CD_NOTA_EMITIDA, the same column the header gets later,
            ' so a note already carried into an entry is caught here. Any non-numeric result
            ' counts as "no linked entry".
            Codigo_Nota_Entrada = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTRADA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_NOTA_EMITIDA = " & Nota_Emitida.CD_NOTA, "", "")
            If IsNumeric(Codigo_Nota_Entrada) Then
                MsgBox("Já Existe uma Lançamento de Entrada por Transferência!" & vbCrLf & "Lançamento de Entrada Nr.: " & Codigo_Nota_Entrada, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            Else
                ' Row 2 is the row that later receives the new entry code in CD_LANCAMENTO.
                dgv_Pesquisa.Rows(2).Selected = True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento é Transferência."
            Application.DoEvents()

            Dim X_Transferencia As String

            ' The result stays a String and is compared with True below, so VB converts it to
            ' Boolean at that comparison.
            X_Transferencia = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_TRANSFERENCIA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Nota_Emitida.CD_TIPO_DOCUMENTO, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Finaliza NF Entrada por Transferência."
            Application.DoEvents()

            Dim X_Finaliza_Entrada_Transferencia As String

            ' This configuration is read for the current company and branch from Variaveis, not
            ' for the receiving branch found later.
            X_Finaliza_Entrada_Transferencia = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_FINALIZA_ENTRADA_POR_TRANSFERENCIA_AUTOMATICA", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
            ' A blank configuration counts as True, so stock is updated by default. Assigning True
            ' to the String stores "True", which converts back to True at the test further down.
            If Trim(X_Finaliza_Entrada_Transferencia) = "" Then
                X_Finaliza_Entrada_Transferencia = True
            End If

            ' When the document type is not a transfer, nothing else runs and no message is shown.
            If X_Transferencia = True Then  ' Gera NF Entrada
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Filial a ser Informado na Entrada."
                Application.DoEvents()

                Dim Codigo_Filial_NF As String
                Dim X_Transferencia_Compra_Propria_Filial As String

                ' The receiving branch is the one whose CD_ENTIDADE is the note's entity. It
                ' becomes the entry's CD_FILIAL, selects its default warehouse, and is passed to
                ' accounting.
                Codigo_Filial_NF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_ENTIDADE = " & Nota_Emitida.CD_ENTIDADE, "", "")
                X_Transferencia_Compra_Propria_Filial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_TRANSFERENCIA_COMPRA_PROPRIA_FILIAL", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Nota_Emitida.CD_TIPO_DOCUMENTO, "", "")
                If Not IsNumeric(Codigo_Filial_NF) Then
                    MsgBox("A Entidade Informada não está Vinculada a Nenhuma Filial!" & vbCrLf & "A Nota Fiscal de Entrada por Transferência não será Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    ' A document type that does not allow transfers to its own branch rejects a
                    ' note whose entity resolves to the emitting branch itself. When the flag is
                    ' True, the same branch is accepted.
                    If X_Transferencia_Compra_Propria_Filial = False Then
                        If Codigo_Filial_NF = Nota_Emitida.CD_FILIAL Then
                            MsgBox("A Entidade Informada está Vinculada Filial Atual!" & vbCrLf & "A Nota Fiscal de Entrada por Transferência não será Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                End If

                ' The checks above pass for a zero or negative note code, but only a positive code
                ' goes on to create the entry.
                If Nota_Emitida.CD_NOTA > 0 Then
                    Dim RdoConsulta As New ADODB.Recordset
                    Dim CDTipoNatureza As String
                    Dim CDNatureza As Long
                    Dim DSNatureza As String

                    With RdoConsulta
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando CME do Tipo de Documento."
                    Application.DoEvents()

                    If RdoConsulta.State = 1 Then RdoConsulta.Close()
                    ' The transfer CME and its description on the document type are stamped on
                    ' every item as CD_CME/DS_CME and passed to the tax procedure. A missing code
                    ' stops the process here, before any transaction is opened.
                    CDTipoNatureza = "SELECT CD_CME_TRANSFERENCIA, DS_CME_TRANSFERENCIA FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & Nota_Emitida.CD_TIPO_DOCUMENTO & ")"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoConsulta, CDTipoNatureza)
                    ' CDTipoNatureza is reused as the SQL buffer for every later query and is
                    ' cleared after each use.
                    CDTipoNatureza = String.Empty

                    If IsNumeric(RdoConsulta!CD_CME_TRANSFERENCIA.Value) Then
                        CDNatureza = CLng(RdoConsulta!CD_CME_TRANSFERENCIA.Value)
                        DSNatureza = CStr(RdoConsulta!DS_CME_TRANSFERENCIA.Value)
                    Else
                        MsgBox("Atenção! Natureza não Informada no Cadastro de Tipo de Documento. Operação Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    ' From here on, every write happens after Transacao_Iniciar. A failed start
                    ' exits before anything is inserted.
                    If Transacao_Iniciar(Me) = False Then
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial."
                    Application.DoEvents()

                    Dim Codigo_Entidade_Filial As String

                    ' The entity of the emitting branch becomes the entry's supplier
                    ' (CD_FORNECEDOR). The receiving branch in the header is Codigo_Filial_NF, so
                    ' the two branches appear on opposite sides of the entry.
                    Codigo_Entidade_Filial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Nota_Emitida.CD_FILIAL & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Importando NF para Entrada de Mercadoria - Transferência."
                    Application.DoEvents()

                    ' Inserir NF Entrada Pasta Transferência
                    Dim X_Data_Hora_Servidor As String
                    Dim Codigo_Entrada As Long

                    ' The server date/time is read here, but the header dates below come from the
                    ' issued note.
                    X_Data_Hora_Servidor = CStr(Busca_DataHora_Servidor(4))
                    Codigo_Entrada = 0

                    Dim Rst_Cabecalho As ADODB.Recordset
                    Rst_Cabecalho = New ADODB.RecordsetClass

                    Rst_Cabecalho.ActiveConnection = ConexaoBd.CnBanco
                    Rst_Cabecalho.CursorLocation = CursorLocationEnum.adUseClient

                    ' The header table is opened filtered to CD_ENTRADA = 0, so AddNew builds the
                    ' new row against the table's columns rather than against loaded rows. The
                    ' pessimistic lock and client cursor are what Update uses to save it.
                    CDTipoNatureza = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = 0)"

                    Rst_Cabecalho.Open(CDTipoNatureza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    CDTipoNatureza = String.Empty
                    Rst_Cabecalho.AddNew()

                    Rst_Cabecalho.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    Rst_Cabecalho.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    Rst_Cabecalho.Fields("CD_FILIAL").Value = Codigo_Filial_NF
                    Rst_Cabecalho.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                    Rst_Cabecalho.Fields("CD_FORNECEDOR").Value = Codigo_Entidade_Filial
                    ' New headers start at status 1. The UPDATE after the item loop moves them to
                    ' 2.
                    Rst_Cabecalho.Fields("CD_STATUS").Value = 1
                    Rst_Cabecalho.Fields("CD_ORIGEM_DADOS").Value = 46
                    ' A non-numeric transporter box stores NULL. Carteira, payment form and
                    ' freight below are written as typed, without a check.
                    If IsNumeric(txt_Transportador.Text) = True Then
                        Rst_Cabecalho.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                    Else
                        Rst_Cabecalho.Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                    End If
                    Rst_Cabecalho.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                    Rst_Cabecalho.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                    Rst_Cabecalho.Fields("CD_FRETE").Value = txt_Frete.Text
                    Rst_Cabecalho.Fields("CD_SINTEGRA").Value = "55"
                    Rst_Cabecalho.Fields("DS_ESPECIE").Value = "NFE"
                    ' Entry date equals emission date, and the stock procedure later formats that
                    ' DT_ENTRADA.
                    Rst_Cabecalho.Fields("DT_EMISSAO").Value = Nota_Emitida.DT_EMISSAO
                    Rst_Cabecalho.Fields("DT_ENTRADA").Value = Nota_Emitida.DT_EMISSAO
                    Rst_Cabecalho.Fields("DS_SERIE").Value = Nota_Emitida.NR_SERIE_DANFE
                    If Trim(txt_OBS.Text) <> "" Then
                        Rst_Cabecalho.Fields("DS_OBS").Value = txt_OBS.Text
                    Else
                        Rst_Cabecalho.Fields("DS_OBS").Value = DBNull.Value
                    End If
                    Rst_Cabecalho.Fields("NR_DOCUMENTO").Value = Nota_Emitida.NR_DOCUMENTO
                    ' A blank NF-e key is stored as NULL rather than as an empty string.
                    If Trim(Nota_Emitida.NR_CHAVE_NFE) <> "" Then
                        Rst_Cabecalho.Fields("NR_CHAVE_NFE").Value = Nota_Emitida.NR_CHAVE_NFE
                    Else
                        Rst_Cabecalho.Fields("NR_CHAVE_NFE").Value = DBNull.Value
                    End If

                    ' CDbl throws on an empty or non-numeric box, and that exception sends the
                    ' whole run to the catch block.
                    Rst_Cabecalho.Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                    Rst_Cabecalho.Fields("CD_NOTA_EMITIDA").Value = Nota_Emitida.CD_NOTA

                    Rst_Cabecalho.Update()

                    ' The key is read back from the saved row and then identifies the entry in
                    ' every item insert and procedure call that follows.
                    Codigo_Entrada = CLng(Rst_Cabecalho.Fields("CD_ENTRADA").Value)
                    Rst_Cabecalho.Close()
                    Rst_Cabecalho = Nothing

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Materiais."
                    Application.DoEvents()

                    If RdoConsulta.State = 1 Then RdoConsulta.Close()
                    ' Items come from the issued note's lines, and each keeps its CD_ITEM so the
                    ' entry items line up one-to-one with the note items.
                    CDTipoNatureza = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, CD_LOTE, CD_ALMOXARIFADO, CD_ALMOFARIDAO_DESTINO FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_NOTA = " & Nota_Emitida.CD_NOTA & ")"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoConsulta, CDTipoNatureza)
                    CDTipoNatureza = String.Empty

                    Dim Almoxarifado_Num As String
                    Dim CD_SQL As String
                    Dim CampoSaida As Object

                    If RdoConsulta.RecordCount > 0 Then
                        Almoxarifado_Num = ""

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Almoxarifado Padrão Filial NF Entrada."
                        Application.DoEvents()

                        ' The receiving branch's default warehouse is the fallback. It is read
                        ' once, before the loop. Each item's own destination, when present,
                        ' replaces it for that item only.
                        Almoxarifado_Num = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ALMOXARIFADO_PADRAO", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial_NF, "", "")
                        Dim Almoxarifado_Padrao As String = Almoxarifado_Num

                        frm_Principal.st_Status.Text = "Aguarde... Importando Materiais."
                        Application.DoEvents()

                        ' Each iteration inserts one item, then computes that item's taxes and
                        ' recomputes the header totals. After the last item the totals cover every
                        ' item.
                        While Not RdoConsulta.EOF
                            Dim cnx As ADODB.Connection = ConexaoBd.CnBanco

                            Almoxarifado_Num = Almoxarifado_Padrao
                            If Not IsDBNull(RdoConsulta!CD_ALMOFARIDAO_DESTINO.Value) Then
                                Almoxarifado_Num = CStr(RdoConsulta!CD_ALMOFARIDAO_DESTINO.Value)
                            End If

                            ' Numbers go into the SQL as text. CStr follows the current culture,
                            ' so each decimal comma is replaced with a point: a quantity of 12,5
                            ' becomes 12.5 in the statement. Text values have single quotes
                            ' doubled, so "D'AGUA" is sent as 'D''AGUA'. VL_UNITARIO is written
                            ' both as unit value and as purchase cost.
                            CD_SQL = "INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (" &
                            "    CD_USUARIO, " &
                            "    CD_USUARIOAT, " &
                            "    CD_ENTRADA, " &
                            "    CD_ITEM, " &
                            "    CD_CME, " &
                            "    CD_MATERIAL, " &
                            "    DS_CME, " &
                            "    DS_MATERIAL, " &
                            "    DS_UNIDADE, " &
                            "    NR_QUANTIDADE, " &
                            "    VL_UNITARIO, " &
                            "    VL_CUSTO_COMPRA, " &
                            "    VL_TOTAL, " &
                            "    AL_ICMS, " &
                            "    AL_IPI, " &
                            "    VL_FRETENF, " &
                            "    VL_SEGURO, " &
                            "    VL_OUTROS, " &
                            "    VL_DESCONTO, " &
                            "    CD_LOTE, " &
                            "    CD_ALMOXARIFADO) " &
                            "VALUES " &
                            "(" & Variaveis.Codigo_Usuario & ", " &
                            Variaveis.Codigo_Usuario & "," &
                            Codigo_Entrada & ", " &
                            RdoConsulta!CD_ITEM.Value & ", " &
                            CDNatureza & ", " &
                            RdoConsulta!CD_MATERIAL.Value & ", '" &
                            Replace(DSNatureza, "'", "''") & "', '" &
                            Replace(RdoConsulta!DS_MATERIAL.Value & "", "'", "''") & "', '" &
                            Replace(RdoConsulta!DS_UNIDADE.Value & "", "'", "''") & "', " &
                            Replace(CStr(RdoConsulta!NR_QUANTIDADE.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_UNITARIO.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_UNITARIO.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_TOTAL.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!AL_ICMS.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!AL_IPI.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_FRETE.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_SEGURO.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_OUTRAS.Value), ",", ".") & ", " &
                            Replace(CStr(RdoConsulta!VL_DESCONTO_RATEADO.Value), ",", ".") & ", " &
                            IIf(IsNumeric(RdoConsulta!CD_LOTE.Value), RdoConsulta!CD_LOTE.Value, "NULL") & ", " &
                            IIf(Trim(Almoxarifado_Num) <> "", Almoxarifado_Num, "NULL") &
                            ")"

                            ' Missing.Value fills the optional RecordsAffected argument of
                            ' Execute.
                            CampoSaida = Missing.Value
                            cnx.Execute(CD_SQL, CampoSaida)

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                            Application.DoEvents()

                            Dim cnx1 As ADODB.Connection = ConexaoBd.CnBanco
                            ' The tax procedure gets the entry, the item number, the CME from the
                            ' document type and the material, so it must run after that item's row
                            ' exists.
                            CD_SQL = "SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & CStr(Codigo_Entrada) & "," & RdoConsulta!CD_ITEM.Value & "," _
                                  & CDNatureza & "," & RdoConsulta!CD_MATERIAL.Value

                            CampoSaida = Missing.Value
                            cnx1.Execute(CD_SQL, CampoSaida)

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                            Application.DoEvents()

                            Dim cnx2 As ADODB.Connection = ConexaoBd.CnBanco
                            ' Totals are rebuilt for the whole entry on every pass, not only for
                            ' the current item.
                            CD_SQL = "SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & CStr(Codigo_Entrada)

                            CampoSaida = Missing.Value
                            cnx2.Execute(CD_SQL, CampoSaida)

                            RdoConsulta.MoveNext()
                        End While
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."
                    Application.DoEvents()

                    Dim cnx5 As ADODB.Connection = ConexaoBd.CnBanco
                    ' The status moves to 2 only after all items, taxes and totals are written,
                    ' and it still runs when the note had no items.
                    Dim Dim_Status As String = "UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = 2 WHERE CD_ENTRADA = " & Codigo_Entrada
                    Dim CampoSaida5 As Object = Missing.Value
                    cnx5.Execute(Dim_Status, CampoSaida5)

                    ' This accounting call depends only on the global flag. A second call further
                    ' down also requires a non-zero payment type.
                    If Variaveis.X_Contabilizar = True Then
                        ' Contabilização
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
                        Application.DoEvents()

                        Dim cnx6 As ADODB.Connection = ConexaoBd.CnBanco
                        ' This accounting run uses the receiving branch (Codigo_Filial_NF).
                        Dim Dim_Contabil As String = "SP_CONTABIL_CONTABILIZAR " & CStr(Codigo_Entrada) & ", 30," & Codigo_Filial_NF & ", 1, 1"
                        Dim CampoSaida6 As Object = Missing.Value
                        cnx6.Execute(Dim_Contabil, CampoSaida6)
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Rateando Custo Compras."
                    Application.DoEvents()

                    Dim cnx7 As ADODB.Connection = ConexaoBd.CnBanco
                    ' Cost apportionment runs after the totals and before the four rounding
                    ' procedures, which then adjust discount, other, freight and insurance in that
                    ' order.
                    Dim DimSqlRat As String = String.Format("SP_RATEIO_CUSTO_COMPRAS_NOTAFISCAL_ENTRADA {0}, -1 ", Codigo_Entrada)
                    Dim CampoSaida7 As Object = Missing.Value
                    cnx7.Execute(DimSqlRat, CampoSaida7)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Descontos."
                    Application.DoEvents()

                    Dim cnx12 As ADODB.Connection = ConexaoBd.CnBanco
                    Dim Dim_Cmp As String = "SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_DESCONTO " & CStr(Codigo_Entrada)
                    Dim CampoSaida12 As Object = Missing.Value
                    cnx12.Execute(Dim_Cmp, CampoSaida12)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Outras."
                    Application.DoEvents()

                    Dim cnx13 As ADODB.Connection = ConexaoBd.CnBanco
                    Dim Dim_Cmp1 = "SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_OUTRAS " & CStr(Codigo_Entrada)
                    Dim CampoSaida13 As Object = Missing.Value
                    cnx13.Execute(Dim_Cmp1, CampoSaida13)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Frete."
                    Application.DoEvents()

                    Dim cnx14 As ADODB.Connection = ConexaoBd.CnBanco
                    Dim Dim_Cmp2 = "SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_FRETE " & CStr(Codigo_Entrada)
                    Dim CampoSaida14 As Object = Missing.Value
                    cnx14.Execute(Dim_Cmp2, CampoSaida14)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Seguro."
                    Application.DoEvents()

                    Dim cnx15 As ADODB.Connection = ConexaoBd.CnBanco
                    Dim Dim_Cmp3 = "SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_SEGURO " & CStr(Codigo_Entrada)
                    Dim CampoSaida15 As Object = Missing.Value
                    cnx15.Execute(Dim_Cmp3, CampoSaida15)

                    Dim Rst_Item As New ADODB.Recordset

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Custo Final."
                    Application.DoEvents()

                    With Rst_Item
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Items are re-read from the SEL view after apportionment and rounding, so the
                    ' converted unit value passed on reflects those steps.
                    CDTipoNatureza = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL, X_ATUALIZA_VALOR_REPOSICAO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Codigo_Entrada
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Item, CDTipoNatureza)
                    CDTipoNatureza = String.Empty

                    If Rst_Item.RecordCount > 0 Then
                        With Rst_Item
                            While Not .EOF
                                ' Only items whose final-cost rule is not NULL are passed to
                                ' Atualiza_Custo_Final. The rule, material, item id and converted
                                ' unit value all go as strings.
                                If Not IsDBNull(!DS_REGRA_CUSTO_FINAL.Value) Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
                                    Application.DoEvents()
                                    Atualiza_Custo_Final(CStr(!DS_REGRA_CUSTO_FINAL.Value), Codigo_Entrada, CStr(!CD_MATERIAL.Value), CStr(!CD_ID.Value), CStr(!VL_UNITARIO_CONVERTIDO.Value), 1)
                                End If
                                .MoveNext()
                            End While
                        End With
                    End If
                    Rst_Item.Close()
                    Rst_Item = Nothing

                    ' Stock is recalculated only when the purchase configuration finalises
                    ' transfer entries, and a blank configuration counts as finalising.
                    If X_Finaliza_Entrada_Transferencia = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
                        Application.DoEvents()

                        If RdoConsulta.State = 1 Then RdoConsulta.Close()
                        ' The header and items are joined so each row carries the branch, company
                        ' and entry date that the stock procedures need, alongside the item's lot
                        ' and warehouse.
                        CDTipoNatureza = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & Codigo_Entrada & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoConsulta, CDTipoNatureza)
                        CDTipoNatureza = String.Empty

                        If RdoConsulta.RecordCount > 0 Then
                            While Not RdoConsulta.EOF
                                ' Calcula Estoque
                                Dim cnx3 As ADODB.Connection = ConexaoBd.CnBanco
                                ' The date goes as a two-digit year, month and day string
                                ' ("yyMMdd"), built from the DT_ENTRADA that was set to the note's
                                ' emission date.
                                CD_SQL = "PROCEDURE_CALCULA_ESTOQUE " & RdoConsulta!CD_EMPRESA.Value & ", 1," & RdoConsulta!CD_ENTRADA.Value & ", " & RdoConsulta!CD_ID.Value & ", '" & Format(RdoConsulta!DT_ENTRADA.Value, "yyMMdd") & "', " & RdoConsulta!CD_FILIAL.Value & ", " & RdoConsulta!CD_MATERIAL.Value

                                CampoSaida = Missing.Value
                                cnx3.Execute(CD_SQL, CampoSaida)

                                ' Lot and warehouse balances are recalculated only when the item
                                ' has a numeric lot or warehouse. A NULL lot or warehouse skips
                                ' that call.
                                If IsNumeric(RdoConsulta!CD_LOTE.Value) Then
                                    Dim cnx4 As ADODB.Connection = ConexaoBd.CnBanco
                                    CD_SQL = "SP_CALCULA_ESTOQUE_LOTES " & RdoConsulta!CD_LOTE.Value & ", " & RdoConsulta!CD_MATERIAL.Value

                                    CampoSaida = Missing.Value
                                    cnx4.Execute(CD_SQL, CampoSaida)
                                End If

                                If IsNumeric(RdoConsulta!CD_ALMOXARIFADO.Value) Then
                                    Dim cnx8 As ADODB.Connection = ConexaoBd.CnBanco
                                    CD_SQL = "SP_CALCULA_ESTOQUE_ALMOXARIFADO " & RdoConsulta!CD_ALMOXARIFADO.Value & ", " & RdoConsulta!CD_MATERIAL.Value

                                    CampoSaida = Missing.Value
                                    cnx8.Execute(CD_SQL, CampoSaida)
                                End If

                                RdoConsulta.MoveNext()
                            End While
                        End If
                    End If

                    If Variaveis.X_Contabilizar = True Then
                        Dim X_Forma_Pagamento As Double

                        ' CDbl throws when the lookup is not numeric, for example when the payment
                        ' form has no row, and the run then goes to the catch block.
                        X_Forma_Pagamento = CDbl(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", ""))

                        ' A payment type of 0 skips this second accounting call.
                        If X_Forma_Pagamento <> 0 Then
                            ' Contabilização
                            Dim cnx9 As ADODB.Connection = ConexaoBd.CnBanco
                            ' Like the run above, this one uses the receiving branch
                            ' (Codigo_Filial_NF).
                            Dim Dim_Contabil As String = "SP_CONTABIL_CONTABILIZAR " & CStr(Codigo_Entrada) & ", 30," & Codigo_Filial_NF & ", 1, 1"
                            Dim CampoSaida9 As Object = Missing.Value
                            cnx9.Execute(Dim_Contabil, CampoSaida9)
                        End If
                    End If

                    ' When Transacao_Finalizar fails, the method exits before touching the grid,
                    ' so row 2 keeps its previous entry code.
                    If Not Transacao_Finalizar(Me) Then
                        Exit Sub
                    End If

                    ' The new entry code is written to row 2 and then read back from the same cell
                    ' to load the entry's data with Get_Dados_NF_Compra.
                    dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value = Codigo_Entrada

                    Get_Dados_NF_Compra(CStr(dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value))

                    'Gera Nota Venda
                    X_Gerar_NF_Compras = True

                    ' A sales note is generated only when row 1's status is anything other than
                    ' "PENDENTE".
                    If dgv_Pesquisa.Rows(1).Cells("DS_STATUS").Value <> "PENDENTE" Then
                        Gera_Nota_Venda(True)
                    End If
                End If
            End If

        Catch Ex As Exception
            ' Any exception, including one raised before the transaction began, calls
            ' Transacao_Cancelar. Errors from that call are swallowed, so the original message
            ' always reaches Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch EEx As Exception
            End Try

            ' The message gets the method name appended as "Natureza do Evento" before Trata_Erros
            ' receives it.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
