' Turns the quote selected in dgv_Pesquisa into a billing note (nota fiscal), but only once the
' quote has reached the last step of the company's situation flow. The click handler first copies
' the quote's items into TMP_IMPORTAR_LANCAMENTOS, a staging table whose rows are separated by
' CD_USUARIO. It then writes a header in TBL_NOTAS_FATURAMENTO and one note item per staged row,
' merges items that repeat a material, moves the quote to its finishing status, adds the quote's
' discount, freight and other values, and copies its installments. The steps must run in this
' order, because later steps read the new header's identity (Codigo_Lancamento) and the staged
' rows. After Transacao_Iniciar, every early exit calls Transacao_Cancelar first, and so does the
' outer Catch.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.[Shared]
Imports Mivorio.ServicosBancarios.Webtef
Imports System.IO.Ports

Partial Public Class frm_Busca_Orcamentos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything is read from dgv_Pesquisa.CurrentRow. If no row is selected, the first access to
    ''' it throws, and control goes to the Catch.
    ''' </summary>
    Private Sub btn_Gerar_Nota_Fiscal_Click(sender As System.Object, e As System.EventArgs) Handles btn_Gerar_Nota_Fiscal.Click
        Try
            ' Each step writes a progress message to the main form's status bar and calls DoEvents
            ' so the label repaints before the blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma para Faturamento."
            Application.DoEvents()
            ' A company with no rows in the flow table cannot be invoiced at all. This check runs
            ' before anything is written, so leaving here needs no undo.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then
                MsgBox("Fluxograma de Situações de Orçamentos não Configurado!" & vbNewLine & "Processo não Pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situação de Orçamento."
            Application.DoEvents()
            ' Finds the position (CD_ITEM) in the company's flow of the quote's current CD_STATUS.
            ' The status is placed unquoted in the WHERE clause, so it is expected to be numeric.
            Dim Codigo_Situacao_Item As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " And CD_STATUS  = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_STATUS").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Orçamento."
            Application.DoEvents()
            ' The finishing position is the count of flow rows minus one. With 5 configured
            ' situations, for example, the quote qualifies only when its position is 4.
            Dim Codigo_Item_Finalizacao As String = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1

            frm_Principal.st_Status.Text = "Verificando se Situação Permite Faturamento Fluxograma do Orçamento."
            Application.DoEvents()
            ' Both sides go through CDbl, so the comparison is numeric rather than textual.
            If CDbl(Codigo_Situacao_Item) <> CDbl(Codigo_Item_Finalizacao) Then
                ' Reached only on a mismatch. It reads the description of the finishing situation
                ' from the SEL_ view, so the message can name the situation the quote must be in.
                Dim Descricao_Situacao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_STATUS", "SEL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " And CD_ITEM = " & Codigo_Item_Finalizacao, "", "")

                MsgBox("Status do Orçamento não Permite Gerar Faturamento." & vbNewLine & "Para Faturar o Orçamento Situação deve ser igual à [ " & Descricao_Situacao & " ]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' The confirmation shows the quote number and the client from the grid. Answering
                ' No leaves everything untouched, since nothing has been written yet.
                If MsgBox("Confirma Faturar Orçamento Nr.: " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value & "?" & vbNewLine & vbNewLine & "CLIENTE: " & dgv_Pesquisa.CurrentRow.Cells.Item("DS_ENTIDADE").Value, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Kept as a Long for the discount, freight and other lookups in the second pass; the
            ' status update there uses CD_IMPORTACAO from the staged rows instead.
            Dim Codigo_Orcamento As Long = dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value
            Dim Codigo_Lancamento As String

            Dim Numero_Volumes As String
            Dim Valor_Outras As String
            Dim Valor_Frete As String

            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Volumes."
            Application.DoEvents()
            ' The quote's NR_QUANTIDADE is the number of volumes. It is copied to the header's
            ' NR_QUANTIDADE at the very end, but only when it is numeric and greater than zero.
            Numero_Volumes = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_QUANTIDADE", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Outras."
            Application.DoEvents()
            ' Freight and other values read here are read again per quote in the second pass,
            ' before being added to the header.
            Valor_Frete = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Frete."
            Application.DoEvents()
            Valor_Outras = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Clearing this user's staged rows first keeps leftovers from an earlier run of the
            ' same user from ending up on this note.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens do Orçamento."
            Application.DoEvents()
            ' Rows are staged only if the quote has items. With none, the header is still created
            ' but receives no items, no status change and no installments, because both staging
            ' reads below come back empty.
            If Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value) > 0 Then
                ' Each staged row gets the quote number in both CD_LANCAMENTO and CD_IMPORTACAO,
                ' and the current user in CD_USUARIO. CD_IMPORTACAO is what later identifies the
                ' source quote.
                CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO,                                           " &
                                "CD_ITEM, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, AL_ICMS, AL_IPI, " &
                                "PR_REDUCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_OBS, CD_TIPO_EMBALAGEM, CD_TIPO_DOCUMENTO, CD_ENTIDADE_VENDA_ORDEM)" &
                                "SELECT                                " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value &
                                ", CD_ITEM, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORCAMENTO,     AL_ICMS, " &
                                "AL_IPI, PR_REDUCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_OBS, CD_TIPO_EMBALAGEM, CD_TIPO_DOCUMENTO, CD_ENTIDADE_VENDA_ORDEM " &
                                "FROM DBO.SEL_ORCAMENTOS_ITENS " &
                                "WHERE CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value)
            End If

            Dim Rst As New ADODB.Recordset
            Dim Rst_Aliquotas As New ADODB.Recordset

            Rst.ActiveConnection = CnBanco
            ' CursorLocation 3 is ADO's client-side cursor. It fetches the rows up front, so the
            ' RecordCount tests below see a real count.
            Rst.CursorLocation = 3
            Rst_Aliquotas.ActiveConnection = CnBanco
            Rst_Aliquotas.CursorLocation = 3

            ' If the transaction cannot start, the handler returns without a message of its own.
            ' The staged rows stay until the next run clears them.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            'Inicio Cabeçalho
            '----------------
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Nota Fiscal."
            Application.DoEvents()
            ' The header copies client, wallet, payment form, freight mode, seller and carriers
            ' from the quote view, with status 1 and the current user as both creator and updater.
            ' Style 112 gives yyyymmdd, eight characters, so SUBSTRING(...,1,10) keeps all of it.
            ' In SQL, the CD_ORCAMENTO after the literal is a column alias, so DS_OBS receives
            ' only the text 'Orçamento Nr. ' here; the number itself is appended by the DS_OBS
            ' update in the second pass.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " &
                            "(   CD_EMPRESA,             CD_FILIAL,         CD_CLIENTE,   CD_STATUS, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO,     " &
                            "CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_CADASTRO, DT_ATUALIZACAO, DS_OBS)" &
                            "SELECT                                " & Codigo_Empresa & ", " & Codigo_Filial & ", CD_ENTIDADE,  1,         CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, " &
                            "" & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),      DS_OBS + 'Orçamento Nr. ' " & "CD_ORCAMENTO " &
                            "FROM DBO.SEL_ORCAMENTOS " &
                            "WHERE CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value)

            'Obtém o Identity inserido.
            Codigo_Lancamento = Busca_Identity("TBL_NOTAS_FATURAMENTO")

            'Calcula MD5
            GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Lancamento), "TBL_NOTAS_FATURAMENTO", "")

            ' Codigo_Lancamento, set just above from Busca_Identity on the new header, is the key
            ' for every later item, update and installment. Codigo_Importacao stays empty until
            ' the second pass reads a staged row, and the installment step runs only if it became
            ' numeric.
            Dim Codigo_Importacao As String = ""
            Dim SQL As String = ""

            ' Items, merging and the quote's status change all need a numeric header key.
            If IsNumeric(Codigo_Lancamento) = True Then

                'Inicio Itens
                '------------
                With Rst
                    ' Ordering by CD_IMPORTACAO keeps rows of the same quote together. The second
                    ' pass relies on the same order to act once per quote.
                    SQL = "SELECT CD_LANCAMENTO, " &
                                "CD_ITEM, " &
                                "CD_IMPORTACAO, " &
                                "CD_TIPO_DOCUMENTO, " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "DS_MATERIAL, " &
                                "CD_MATERIAL, " &
                                "X_SERVICO " &
                          "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                          "ORDER BY CD_IMPORTACAO"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        ' Item numbers on the note start at 1 and rise by one per staged row,
                        ' independent of the quote's own CD_ITEM values.
                        Dim Contador_Itens As Integer = 1
                        Dim Codigo_Aliquota As String
                        Dim Tipo_Documento As String
                        Dim Codigo_UF_Cliente As String
                        Dim Codigo_UF_Filial As String
                        Dim Codigo_Vendedor As String

                        Dim Codigo_Material_Ficha_Tecnica As String
                        Dim Descricao_Material As String
                        Dim Descricao_Unidade As String
                        Dim Quantidade As String
                        Dim Custo As String
                        Dim Total As String

                        .MoveFirst()
                        Codigo_Aliquota = ""
                        Tipo_Documento = ""
                        ' The client's and branch's UF codes are looked up once for the new
                        ' header. They decide below whether a material's _DUF or _FUF fields
                        ' apply.
                        Codigo_UF_Cliente = Busca_UF_Cliente(Codigo_Lancamento)
                        Codigo_UF_Filial = Busca_UF_Filial(Codigo_Lancamento)
                        Codigo_Vendedor = ""

                        Dim Rst_AliquotaICMS As New ADODB.Recordset

                        Rst_AliquotaICMS.ActiveConnection = CnBanco
                        Rst_AliquotaICMS.CursorLocation = 3

                        Codigo_Material_Ficha_Tecnica = ""
                        Descricao_Material = ""
                        Descricao_Unidade = ""
                        Quantidade = 0
                        Custo = 0
                        Total = 0

                        ' For each staged row the loop resolves the CME, the billed material, the
                        ' ICMS rate, the seller, the description and the values, then inserts one
                        ' note item.
                        While .EOF <> True

                            frm_Principal.st_Status.Text = "Aguarde... Natureza Estoque."
                            Application.DoEvents()
                            ' CD_CME and DS_CME are re-read from the staged row matched by
                            ' material, quote, item and user, because the Rst query does not
                            ' select them.
                            Codigo_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & .Fields.Item("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & .Fields.Item("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst.Fields.Item("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            Tipo_Documento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & .Fields.Item("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & .Fields.Item("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst.Fields.Item("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                            ' A staged row without a numeric CME falls back to the material's
                            ' registration.
                            If IsNumeric(Codigo_Aliquota) = False Then

                                With Rst_Aliquotas
                                    ' State 1 means open. The recordset is closed before reopening
                                    ' because ADO refuses to open an object that is already open.
                                    If .State = 1 Then
                                        .Close()
                                    End If
                                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                          "FROM DBO.SEL_MATERIAIS " &
                                          "WHERE (CD_MATERIAL = " & Rst.Fields.Item("CD_MATERIAL").Value & ")"

                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Aliquotas, SQL)
                                    SQL = String.Empty

                                    ' A client and branch in the same UF use the _DUF pair;
                                    ' different UFs use the _FUF pair. A NULL field becomes an
                                    ' empty string, which then fails the numeric test below. If
                                    ' SEL_MATERIAIS returns no row, reading .Fields throws into
                                    ' the Catch.
                                    If Codigo_UF_Cliente = Codigo_UF_Filial Then
                                        If IsDBNull(.Fields("CD_CME_DUF").Value) = False Then
                                            Codigo_Aliquota = .Fields("CD_CME_DUF").Value
                                        Else
                                            Codigo_Aliquota = ""
                                        End If
                                        If IsDBNull(.Fields("DS_CME_DUF").Value) = False Then
                                            Tipo_Documento = .Fields("DS_CME_DUF").Value
                                        Else
                                            Tipo_Documento = ""
                                        End If

                                    Else
                                        If IsDBNull(.Fields("CD_CME_FUF").Value) = False Then
                                            Codigo_Aliquota = .Fields("CD_CME_FUF").Value
                                        Else
                                            Codigo_Aliquota = ""
                                        End If
                                        If IsDBNull(.Fields("DS_CME_FUF").Value) = False Then
                                            Tipo_Documento = .Fields("DS_CME_FUF").Value
                                        Else
                                            Tipo_Documento = ""
                                        End If
                                    End If
                                    ' Closed here so the same Rst_Aliquotas object can be reopened
                                    ' for the technical-sheet query further down.
                                    .Close()
                                End With

                            End If

                            ' Reached when neither the staged row nor the material supplies a
                            ' numeric CME. The transaction is cancelled before the message, and
                            ' the staging recordset is closed before leaving.
                            If IsNumeric(Codigo_Aliquota) = False Then
                                Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & .Fields.Item("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações.",
                                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                .Close() : Rst = Nothing
                                Exit Sub
                            End If

                            ' Staged rows carry the quote number in CD_IMPORTACAO, so for them the
                            ' billed material and its ICMS rate come from the technical sheet.
                            ' Rows without a numeric CD_IMPORTACAO get the rate "0,00".
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) = True Then

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Produto Ficha Técnica."
                                Application.DoEvents()

                                ' The billed material is the technical-sheet entry for the staged
                                ' material flagged X_PRODUTO_NF = 1 and X_USADO_PRODUCAO = 0. It
                                ' replaces CD_MATERIAL on the note item; when it equals the staged
                                ' material, nothing changes.
                                Codigo_Material_Ficha_Tecnica = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL_FICHA_TECNICA", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & .Fields.Item("CD_MATERIAL").Value, "", "")

                                ' With no such entry the product cannot be billed, so the
                                ' transaction is cancelled and the handler leaves.
                                If IsNumeric(Codigo_Material_Ficha_Tecnica) = False Then
                                    Transacao_Cancelar(Me)
                                    MsgBox("Nenhum Produto configurado para gerar Nota Fiscal na Ficha Técnica do Produto: " & .Fields.Item("DS_MATERIAL").Value & vbNewLine & "Favor Verificar a Ficha Técnica do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                ElseIf Codigo_Material_Ficha_Tecnica = .Fields.Item("CD_MATERIAL").Value Then
                                    'faz nada.
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota ICMS."
                                Application.DoEvents()
                                ' The rate is computed for the billed material, the new header and
                                ' the chosen CME. Aliquota_ICMS is not declared in this method, so
                                ' its value lives outside it.
                                Aliquota_ICMS = Get_Aliquota_ICMS_Nota(Codigo_Material_Ficha_Tecnica, Codigo_Lancamento, Codigo_Aliquota, False)
                            Else
                                ' The text "0,00" uses a decimal comma; CDbl and the comma-to-dot
                                ' Replace in the insert write it as 0.
                                Aliquota_ICMS = "0,00"
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                            Application.DoEvents()
                            ' The vendor is looked up by this row's CD_ITEM.
                            Codigo_Vendedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORCAMENTO").Value & " AND CD_ITEM = " & Rst.Fields.Item("CD_ITEM").Value, "", "")
                            ' A missing or non-numeric seller is written as the SQL literal NULL,
                            ' because the value goes unquoted into the insert.
                            If IsNumeric(Codigo_Vendedor) = False Then Codigo_Vendedor = "NULL"

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Valores da Ficha Técnica."
                            Application.DoEvents()
                            With Rst_Aliquotas
                                If .State = 1 Then
                                    .Close()
                                End If
                                ' The technical-sheet row supplies only the description and unit
                                ' shown on the note; quantity and unit price remain those of the
                                ' staged quote item. If no row matches, reading .Fields throws and
                                ' the Catch cancels the transaction.
                                SQL = "SELECT NR_QUANTIDADE, " &
                                             "VL_CUSTO, " &
                                             "DS_MATERIAL_FICHA_TECNICA, " &
                                             "DS_UNIDADE " &
                                      "FROM DBO.SEL_MATERIAIS_FICHA_TECNICA " &
                                      "WHERE (CD_MATERIAL = " & Rst.Fields.Item("CD_MATERIAL").Value & ") AND X_USADO_PRODUCAO = 0 AND (CD_MATERIAL_FICHA_TECNICA = " & Codigo_Material_Ficha_Tecnica & ")"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Aliquotas, SQL)
                                SQL = String.Empty

                                Descricao_Material = .Fields.Item("DS_MATERIAL_FICHA_TECNICA").Value
                                Descricao_Unidade = .Fields.Item("DS_UNIDADE").Value
                                Quantidade = Rst.Fields.Item("NR_QUANTIDADE").Value
                                Custo = CDbl(Rst.Fields.Item("VL_UNITARIO").Value)
                                ' Total is quantity times unit price; for example, 3 × 12.5 =
                                ' 37.5. All three are held as strings and converted again with
                                ' CDbl in the insert.
                                Total = Quantidade * Custo

                                .Close()
                            End With

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()
                            ' Numbers pass through CDbl and then have their comma replaced by a
                            ' dot, because a decimal-comma culture renders 37.5 as "37,5" while
                            ' SQL needs "37.5". Text fields double their single quotes. Packaging,
                            ' lot, reduction, IPI rate, the row's DS_OBS (stored as
                            ' DS_INFO_ADICIONAL_NFE) and CD_ENTIDADE_VENDA_ORDEM are copied from
                            ' the staged row selected by user and CD_ITEM.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                            "(CD_LANCAMENTO,          CD_ITEM,         CD_VENDEDOR,          CD_MATERIAL,               CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      " &
                                            "CD_TIPO_EMBALAGEM, CD_LOTE,     NR_QUANTIDADE,                                        AL_ICMS,                                    PR_REDUCAO, AL_IPI,     VL_UNITARIO,     " &
                                            "                                   VL_TOTAL,                                         DS_MATERIAL,                DS_UNIDADE,                    DS_INFO_ADICIONAL_NFE, " &
                                            "DT_ATUALIZACAO, CD_ENTIDADE_VENDA_ORDEM)" &
                                            "SELECT                                   " & Codigo_Lancamento &
                                            ", " & Contador_Itens &
                                            ", " & Codigo_Vendedor &
                                            ", " & Codigo_Material_Ficha_Tecnica &
                                            ", " & Codigo_Usuario &
                                            ", " & Codigo_Usuario &
                                            ", " & Codigo_Aliquota &
                                            ", '" & Replace(Tipo_Documento, "'", "''") & "', " &
                                            "CD_TIPO_EMBALAGEM, CD_LOTE, " &
                                            Replace(CDbl(Quantidade), ",", ".") &
                                            ", " & Replace(CDbl(Aliquota_ICMS), ",", ".") &
                                            ", PR_REDUCAO, AL_IPI, " &
                                            Replace(CDbl(Custo), ",", ".") &
                                            ", " & Replace(CDbl(Total), ",", ".") &
                                            ", '" & Replace(Descricao_Material, "'", "''") &
                                            "', '" & Replace(Descricao_Unidade, "'", "''") &
                                            "', DS_OBS, " &
                                            "               GETDATE(),      CD_ENTIDADE_VENDA_ORDEM " &
                            "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst.Fields.Item("CD_ITEM").Value)

                            System.Windows.Forms.Application.DoEvents()

                            Contador_Itens = Contador_Itens + 1

                            .MoveNext()
                        End While
                        'Calcula MD5
                        GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Lancamento), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                        'Verificando se existe produto duplicado.
                        'Caso exists soma as quantidades.
                        'Caso não exists executa normalmente.
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Agrupamento."
                        ' Once all items are written and hashed, note items that repeat a material
                        ' are merged into one.
                        Application.DoEvents()

                        ' Material_Referencia holds the previous row's material, so each row can
                        ' be compared with the one before it.
                        Dim rst_Agrupar As New ADODB.Recordset
                        Dim Material_Referencia As Long = 0

                        With rst_Agrupar
                            .ActiveConnection = CnBanco
                            .CursorLocation = 3
                            If .State = 1 Then
                                .Close()
                            End If
                            ' Window functions give every row its material's total quantity and
                            ' the plain mean of its unit prices (sum divided by count, not
                            ' weighted by quantity). Example: material 10 on item 1 (2 at 5.00)
                            ' and item 3 (4 at 7.00) returns both rows with quantity 6 and price
                            ' 6.00. Ordering by material, then item, puts each material's lowest
                            ' item first.
                            SQL = "SELECT CD_ITEM, CD_MATERIAL, SUM(NR_QUANTIDADE) OVER (PARTITION BY CD_MATERIAL) AS NR_QUANTIDADE, SUM(VL_UNITARIO) OVER (PARTITION BY CD_MATERIAL) / COUNT(CD_MATERIAL) OVER (PARTITION BY CD_MATERIAL) AS VL_UNITARIO " &
                                  "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                                  "WHERE (CD_LANCAMENTO = " & Codigo_Lancamento & ") " &
                                  "ORDER BY CD_MATERIAL, CD_ITEM"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Agrupar, SQL)
                            SQL = String.Empty
                            ' RecordCount is used directly as the condition, so any non-zero count
                            ' counts as True.
                            If .RecordCount Then
                                While .EOF <> True

                                    ' A row is a duplicate when its material equals the previous
                                    ' row's. The first row of each material only sets
                                    ' Material_Referencia. Because of the <> 0 test, material code
                                    ' 0 is never treated as a duplicate.
                                    If Material_Referencia <> 0 And Material_Referencia = .Fields.Item("CD_MATERIAL").Value Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Agrupamento."
                                        Application.DoEvents()
                                        ' The UPDATE hits every row of the material, so the
                                        ' surviving row gets the summed quantity, the mean price
                                        ' and their product; in the example, 6 × 6.00 = 36.00.
                                        ' With three or more rows of one material, it runs once
                                        ' per extra row with the same values, and the rows are
                                        ' then re-hashed.
                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                                        "SET NR_QUANTIDADE = " & Replace(CDbl(.Fields.Item("NR_QUANTIDADE").Value), ",", ".") &
                                                        ", VL_UNITARIO = " & Replace(CDbl(.Fields.Item("VL_UNITARIO").Value), ",", ".") &
                                                        ", VL_TOTAL = " & Replace(CDbl(.Fields.Item("NR_QUANTIDADE").Value) * CDbl(.Fields.Item("VL_UNITARIO").Value), ",", ".") &
                                                        " WHERE CD_LANCAMENTO = " & Codigo_Lancamento &
                                                        " AND CD_MATERIAL = " & .Fields.Item("CD_MATERIAL").Value)
                                        'Calcula MD5
                                        GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_MATERIAL = {1}", Codigo_Lancamento, rst_Agrupar.Fields.Item("CD_MATERIAL").Value), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto Duplicado."
                                        Application.DoEvents()
                                        ' Only the current, later item is deleted, so the lowest
                                        ' CD_ITEM of each material survives (item 1 in the
                                        ' example). The remaining items are not renumbered, so
                                        ' gaps such as 1, 2, 4 can remain. The loop reads the
                                        ' already-fetched client-side rows, so these deletes do
                                        ' not change what it iterates.
                                        CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                                        "WHERE CD_LANCAMENTO = " & Codigo_Lancamento &
                                                        " AND CD_MATERIAL = " & .Fields.Item("CD_MATERIAL").Value &
                                                        " AND CD_ITEM = " & .Fields.Item("CD_ITEM").Value)
                                    End If

                                    ' Updated on every row, duplicate or not, so each row is
                                    ' compared with the one just before it.
                                    Material_Referencia = .Fields.Item("CD_MATERIAL").Value
                                    .MoveNext()
                                End While
                            End If
                            .Close()
                        End With
                        'Fim Itens
                        '---------

                    End If
                End With

                ' A second pass over the same staged rows, this time per source quote rather than
                ' per item. Rst is closed first because the first pass leaves it open.
                With Rst
                    If .State = 1 Then
                        .Close()
                    End If
                    SQL = "SELECT CD_LANCAMENTO, " &
                                                "CD_ITEM, " &
                                                "CD_IMPORTACAO, " &
                                                "CD_TIPO_DOCUMENTO, " &
                                                "NR_QUANTIDADE, " &
                                                "DS_MATERIAL, " &
                                                "CD_MATERIAL, " &
                                                "X_SERVICO " &
                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                   "ORDER BY CD_IMPORTACAO"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        Dim Valor_Desconto As String = ""

                        .MoveFirst()
                        While .EOF <> True
                            ' Codigo_Importacao starts empty, so the first row always triggers
                            ' this block. Later rows trigger it only when CD_IMPORTACAO changes,
                            ' which, given the ORDER BY, means once per quote. After the loop it
                            ' holds the last quote seen, which the installment step uses.
                            If Codigo_Importacao <> .Fields.Item("CD_IMPORTACAO").Value.ToString Then

                                Codigo_Importacao = .Fields.Item("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Orçamento."
                                Application.DoEvents()

                                ' With a configured flow, the quote moves to the status of the
                                ' last flow item. Otherwise a status flagged X_FINALIZACAO = 1 in
                                ' TBL_STATUS_ORDEM_SERVICO is used.
                                If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then

                                    frm_Principal.st_Status.Text = "Buscando Item Finalização Fluxograma do Orçamento."
                                    Application.DoEvents()
                                    ' Busca_MaxItem gives the highest CD_ITEM plus one, so the quote
                                    ' moves to the last item: with items up to 6, item 6.
                                    Dim Item_Finalizacao_Fluxograma As String = Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1

                                    frm_Principal.st_Status.Text = "Buscando Situação Finalização Fluxograma do Orçamento."
                                    Application.DoEvents()
                                    ' Reads the CD_STATUS at that final item. The value is placed
                                    ' unquoted in the UPDATE that follows.
                                    Dim Codigo_Status As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & Item_Finalizacao_Fluxograma, "", "")

                                    frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Orçamento."
                                    Application.DoEvents()

                                    ' The status change is followed by GravarMD5 on the quote row.
                                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = " & Codigo_Status & " WHERE CD_ORCAMENTO = " & Codigo_Importacao)
                                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Importacao), "TBL_ORCAMENTOS", "")
                                Else
                                    'Busca Cadastro de Status de Finalização.
                                    frm_Principal.st_Status.Text = "Buscando Situação de Finalização."
                                    Application.DoEvents()

                                    ' With no flow and no finishing status registered, the
                                    ' transaction is cancelled before the message, and the handler
                                    ' leaves.
                                    If Busca_Count("TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1") <= 0 Then
                                        Transacao_Cancelar(Me) : MsgBox("Nenhuma Situação de de Finalização Configurado!" & vbNewLine & "Verifique o Cadastro de Situação.",
                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                    Dim Codigo_Status_Finalizacao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", "", "")

                                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = " & Codigo_Status_Finalizacao & " WHERE CD_ORCAMENTO = " & Codigo_Importacao)
                                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Importacao), "TBL_ORCAMENTOS", "")
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Desconto."
                                Application.DoEvents()
                                ' Discount, freight and other values are read by Codigo_Orcamento,
                                ' the selected quote. Every staged row came from that quote, so
                                ' this is the same quote as Codigo_Importacao.
                                Valor_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_DESCONTO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Orcamento, "", "")

                                ' Only positive amounts are added, and they are added to whatever
                                ' the header already holds; a zero or non-numeric value leaves the
                                ' header field unchanged.
                                If IsNumeric(Valor_Desconto) AndAlso Valor_Desconto > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Desconto."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(Valor_Desconto), ",", ".") & " WHERE CD_LANCAMENTO = " & Codigo_Lancamento)
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Frete."
                                Application.DoEvents()
                                Valor_Frete = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Orcamento, "", "")

                                If IsNumeric(Valor_Frete) AndAlso Valor_Frete > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Frete."
                                    Application.DoEvents()
                                    ' Same pattern as the discount: a freight of "15,50" becomes
                                    ' "VL_FRETE = VL_FRETE + 15.5".
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = VL_FRETE + " & Replace(CDbl(Valor_Frete), ",", ".") & " WHERE CD_LANCAMENTO = " & Codigo_Lancamento)
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Outros Valores."
                                Application.DoEvents()
                                Valor_Outras = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Orcamento, "", "")

                                If IsNumeric(Valor_Outras) AndAlso Valor_Outras > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(Valor_Outras), ",", ".") & " WHERE CD_LANCAMENTO = " & Codigo_Lancamento)
                                End If

                                ' Appends the quote number, with spaces around it, to the header's
                                ' DS_OBS, completing the 'Orçamento Nr. ' text written when the
                                ' header was inserted.
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Codigo_Importacao & " ' WHERE CD_LANCAMENTO = " & Codigo_Lancamento)

                            End If

                            ' After the loop, the header is re-hashed once, covering the discount,
                            ' freight, other and DS_OBS updates.
                            .MoveNext()
                        End While
                        'Calcula MD5
                        GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Lancamento), "TBL_NOTAS_FATURAMENTO", "")
                    End If
                End With
                'Fim Itens
                '---------

                'Fim Cabeçalho
                '-------------

            End If

            'Inicio Parcelas
            '---------------
            If IsNumeric(Codigo_Importacao) = True Then
                ' Runs only when the second pass read at least one staged row and so set
                ' Codigo_Importacao to the quote number. The quote's installments are then copied
                ' to the note.
                frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
                Application.DoEvents()
                Dim Rst_Parcelas As New ADODB.Recordset

                With Rst_Parcelas
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    SQL = "SELECT * " &
                      "FROM DBO.TBL_ORCAMENTOS_PARCELAS " &
                      "WHERE (CD_ORCAMENTO = " & Codigo_Importacao & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Parcelas, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                        Application.DoEvents()
                        .MoveFirst()
                        While .EOF <> True
                            ' Each installment keeps its number, due date and values, and a NULL
                            ' wallet becomes the NULL literal. The due date is formatted
                            ' yyyy-MM-dd so the text does not depend on the machine's date format,
                            ' and the values get their decimal comma replaced by a dot, as in the
                            ' item insert.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_PARCELAS " &
                                        "(    CD_LANCAMENTO,          CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, CD_CARTEIRA, " &
                                        "                                                                               " &
                                        "NR_PARCELA,                     DT_VENCIMENTO,                                " &
                                        "                                                 VL_PARCELA,                    " &
                                        "                         VL_PARCELA_MOEDA)" &
                                        "VALUES                                         (" & Codigo_Lancamento &
                                        ", " & Codigo_Usuario &
                                        ", " & Codigo_Usuario &
                                        ", GETDATE(),  " & IIf(IsDBNull(.Fields.Item("CD_CARTEIRA").Value) = True, "NULL", .Fields.Item("CD_CARTEIRA").Value) & ", " &
                                        .Fields.Item("NR_PARCELA").Value &
                                        ", CONVERT(DATETIME, '" & Format(CDate(.Fields.Item("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                        "" & Replace(.Fields.Item("VL_PARCELA").Value, ",", ".") & ", " &
                                        Replace(.Fields.Item("VL_PARCELA_MOEDA").Value, ",", ".") & ")")

                            System.Windows.Forms.Application.DoEvents()

                            .MoveNext()
                        End While
                    End If
                    ' Closed and released whether or not any installment existed.
                    .Close() : Rst_Parcelas = Nothing
                End With
            End If
            'Fim Parcelas
            '------------

            If IsNumeric(Numero_Volumes) AndAlso Numero_Volumes > 0 Then
                ' The quote's volume count overwrites the header's NR_QUANTIDADE. CDbl plus
                ' Replace turn "2,5", for example, into 2.5.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores/Volumes."
                Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_QUANTIDADE = " & Replace(CDbl(Numero_Volumes), ",", ".") & " WHERE CD_LANCAMENTO = " & Codigo_Lancamento)
            End If
            ' frm_Nome is set just before CentraMDIFilho shows frm_Notas_Faturamento inside
            ' frm_Principal.
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)

            MsgBox("NOTA FISCAL GERADA COM SUCESSO!" & vbNewLine & "Lançamento Número: " & Codigo_Lancamento, MsgBoxStyle.Information, My.Application.Info.Title)
            ' The header is hashed once more because the volume update ran after the previous
            ' hash.
            GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Lancamento), "TBL_NOTAS_FATURAMENTO", "")

            ' The status bar is reset only here and on the unconfigured-flow exit near the top.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any error ends up here. The transaction is cancelled, and any failure of that cancel
            ' is swallowed, so Trata_Erros still receives the original message along with the
            ' method's name.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
