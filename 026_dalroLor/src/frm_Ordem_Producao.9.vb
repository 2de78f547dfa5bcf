' Rebuilds and checks the consumption list of the production order whose code is shown in lbl_Cod.
' After the user confirms, one routine deletes the order's rows in TBL_ORDEM_PRODUCAO_CONSUMO and
' regenerates them from the technical sheet of each produced item, scaling quantities and costs by
' the quantity to produce. Another routine reads those consumption rows back and writes into
' TMP_ORDEM_PRODUCAO each material whose available stock at the current company and branch is
' below the pointed quantity. The stock check therefore sees whatever rows the last regeneration
' wrote. All database work uses the shared CnBanco connection, and errors go to Trata_Erros.
Imports System.Drawing.Text
Imports MRG.Controls.UI
Imports ADODB
Imports System
Imports System.Data.SqlClient
Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the temporary shortage table for the current order, adding one row per consumption
    ''' item whose pointed quantity exceeds available stock.
    ''' </summary>
    Private Sub Carregar_Estoque_Ordem_Producao_TMP()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

            Application.DoEvents()

            ' Only the current user's temporary rows are cleared, so other users' rows stay in
            ' place while this user's list is rebuilt.
            CnBanco.Execute("DELETE FROM DBO.TMP_ORDEM_PRODUCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim Rst_DC, RST_GENERICO As New ADODB.Recordset

            Dim c_sql As String

            Dim c_Quantidade_Estoque_Disponivel As String

            ' Client-side cursors give a usable RecordCount, which the check below relies on
            ' before walking the rows.
            RST_GENERICO.ActiveConnection = CnBanco
            RST_GENERICO.CursorLocation = CursorLocationEnum.adUseClient

            c_Quantidade_Estoque_Disponivel = ""

            Rst_DC.ActiveConnection = CnBanco
            Rst_DC.CursorLocation = CursorLocationEnum.adUseClient

            c_sql = "SELECT CD_ENTRADA, CD_ITEM, DS_UNIDADE, DS_MATERIAL, CD_MATERIAL, CD_USUARIO, NR_QUANTIDADE_APONTADA FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Me.lbl_Cod.Text & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_DC, c_sql)
            c_sql = String.Empty

            If Rst_DC.RecordCount > 0 Then

                Rst_DC.MoveFirst()

                While Not Rst_DC.EOF

                    ' Stock is read per material and scoped to the current company and branch.
                    c_Quantidade_Estoque_Disponivel = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_ESTOQUE_DISPONIVEL", "TBL_MATERIAIS_ESTOQUE", "CD_MATERIAL = " & Rst_DC!CD_MATERIAL & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                    ' A blank or missing stock value counts as zero, so the CDbl comparison below
                    ' cannot fail on text.
                    If Not IsNumeric(c_Quantidade_Estoque_Disponivel) Then
                        c_Quantidade_Estoque_Disponivel = 0
                    End If

                    'Operação utilizada para verificar se o que a pessoa está apontando tem em estoque.

                    With RST_GENERICO
                        ' State 1 means open; the recordset is reopened inside the loop for each
                        ' shortage, so any earlier open must be closed first.
                        If .State = 1 Then .Close()
                    End With

                    ' With stock 5 and pointed quantity 8, a row is added; with stock 10 and
                    ' pointed 8, the item is skipped.
                    If CDbl(c_Quantidade_Estoque_Disponivel) < CDbl(Rst_DC!NR_QUANTIDADE_APONTADA) Then
                        c_sql = "SELECT * FROM DBO.TMP_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & Me.lbl_Cod.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                        ' A dynamic, pessimistic cursor allows the AddNew and Update below to
                        ' write the new row.
                        RST_GENERICO.Open(c_sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        c_sql = String.Empty

                        With RST_GENERICO
                            ' The row stores the pointed quantity next to the available stock,
                            ' with the stock formatted to two decimals and a dot separator, so 5
                            ' is written as 5.00.
                            .AddNew()
                            !CD_USUARIO = Codigo_Usuario
                            !CD_EMPRESA = Codigo_Empresa
                            !CD_FILIAL = Codigo_Filial
                            !CD_ENTRADA = Rst_DC!CD_ENTRADA
                            !CD_MATERIAL = Rst_DC!CD_MATERIAL
                            !CD_ITEM = Rst_DC!CD_ITEM
                            !NR_QUANTIDADE = Rst_DC!NR_QUANTIDADE_APONTADA
                            !DS_UNIDADE = Rst_DC!DS_UNIDADE
                            !DS_MATERIAL = Rst_DC!DS_MATERIAL
                            !NR_ESTOQUE_DISPONIVEL = Replace(Format(CType(c_Quantidade_Estoque_Disponivel, Double), "##0.00"), ",", ".")
                            .Update()
                        End With
                    End If

                    ' Yields to the message loop on each item so the form stays responsive during
                    ' long orders.
                    Application.DoEvents()

                    Rst_DC.MoveNext()

                End While

            End If

            ' The colon places both statements under the If, so the variable is set to Nothing
            ' only when the recordset was open.
            If RST_GENERICO.State = 1 Then RST_GENERICO.Close() : RST_GENERICO = Nothing

            Rst_DC.Close()
            Rst_DC = Nothing

        Catch ex As Exception

            ' The method name is added to the message so the handler can report where the failure
            ' happened.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Atualizar_Produtos_Consumo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Atualizar_Produtos_Consumo.Click

        ' Does nothing unless an order code is loaded; regeneration replaces the existing
        ' consumption rows, so the user must confirm first.
        If IsNumeric(Me.lbl_Cod.Text) Then
            If MsgBox("Os Produtos de Consumo serão excluídos e gerados conforme Ficha Técnica Atual." & vbCrLf & "Prosseguir?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Atualizar_Produto_Consumo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the order's consumption rows with rows derived from the current technical sheets of
    ''' its produced items.
    ''' </summary>
    Private Sub Atualizar_Produto_Consumo()

        Try

            Dim RST_CONSUMO, RST_MRP As ADODB.Recordset
            Dim c_Sql_Verifica As String = String.Empty
            Dim c_Codigo As Integer = 0
            Dim c_Seq As String = String.Empty
            Dim c_Qtd_a_Produzir As String = String.Empty
            Dim c_Lote As String = String.Empty
            Dim c_Qtd_Ficha As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Consumo Anterior."
            Application.DoEvents()

            RST_CONSUMO = New ADODB.Recordset

            With RST_CONSUMO
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cmd_Consumo As New ADODB.Command
            Cmd_Consumo.ActiveConnection = CnBanco
            Cmd_Consumo.CommandType = CommandTypeEnum.adCmdText
            c_Sql_Verifica = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = ?"
            Cmd_Consumo.CommandText = c_Sql_Verifica
            ' ADO needs a positive size for a variable-length text parameter, so an empty code
            ' still gets size 1.
            Cmd_Consumo.Parameters.Append(Cmd_Consumo.CreateParameter("CD_ENTRADA", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Me.lbl_Cod.Text.Length), Me.lbl_Cod.Text))
            ' A static, read-only snapshot is enough, because it is only used to learn whether
            ' consumption rows exist.
            RST_CONSUMO.Open(Cmd_Consumo, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            c_Sql_Verifica = String.Empty

            If RST_CONSUMO.RecordCount > 0 Then

                While Not RST_CONSUMO.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Consumo Anterior."
                    Application.DoEvents()

                    ' The DELETE removes every consumption row of the order, not only the current
                    ' one. The static snapshot keeps its rows, so the loop still reaches EOF.
                    CnBanco.Execute("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & Me.lbl_Cod.Text)
                    RST_CONSUMO.MoveNext()

                End While

            End If

            With RST_CONSUMO
                .Close()
            End With

            RST_CONSUMO = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos a Serem Produzidos."
            Application.DoEvents()

            RST_MRP = New ADODB.Recordset

            With RST_MRP
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Each produced item of the order drives one pass through its technical sheet.
            c_Sql_Verifica = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Me.lbl_Cod.Text
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RST_MRP, c_Sql_Verifica)
            c_Sql_Verifica = String.Empty

            If RST_MRP.RecordCount > 0 Then

                While Not RST_MRP.EOF

                    c_Codigo = RST_MRP.Fields("CD_MATERIAL").Value
                    c_Seq = RST_MRP.Fields("CD_ITEM").Value
                    c_Qtd_a_Produzir = RST_MRP.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                    ' A non-numeric lot becomes the literal text NULL, so it can be placed
                    ' straight into the INSERT.
                    c_Lote = IIf(IsNumeric(RST_MRP.Fields("CD_LOTE").Value), RST_MRP.Fields("CD_LOTE").Value, "NULL")

                    Dim RST_Ficha_Tecnica As New ADODB.Recordset

                    With RST_Ficha_Tecnica
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Only technical-sheet components flagged as used in production are consumed.
                    c_Sql_Verifica = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & c_Codigo
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RST_Ficha_Tecnica, c_Sql_Verifica)
                    c_Sql_Verifica = String.Empty

                    If RST_Ficha_Tecnica.RecordCount > 0 Then

                        RST_Ficha_Tecnica.MoveFirst()

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                        Application.DoEvents()

                        ' Item numbers continue after the rows already stored for this produced
                        ' item. After the delete above this count is normally zero, so numbering
                        ' starts at 1.
                        Dim c_Codigo_Item_Consumo As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Me.lbl_Cod.Text & " AND CD_ITEM_PRODUZIDO = " & c_Seq) + 1
                        Dim C_Almox As String = ""

                        While Not RST_Ficha_Tecnica.EOF

                            ' A missing or non-numeric sheet quantity defaults to 1 unit per
                            ' produced unit.
                            c_Qtd_Ficha = IIf(IsNumeric(RST_Ficha_Tecnica.Fields("NR_QUANTIDADE").Value), RST_Ficha_Tecnica.Fields("NR_QUANTIDADE").Value, 1)

                            If Not IsDBNull(RST_Ficha_Tecnica.Fields("DS_REGRA_TABELA").Value) Then
                                ' When the component has a table rule, the rule result replaces
                                ' the sheet quantity and is computed from the quantity to produce.
                                c_Qtd_Ficha = Get_Regra_Consumo_Sem_Tabela(RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, RST_Ficha_Tecnica.Fields("DS_REGRA_TABELA").Value, c_Qtd_a_Produzir)
                            End If

                            ' Only a numeric warehouse code is kept; anything else is stored as
                            ' NULL in the INSERT.
                            If IsNumeric(RST_Ficha_Tecnica.Fields("CD_ALMOXARIFADO").Value) Then
                                C_Almox = RST_Ficha_Tecnica.Fields("CD_ALMOXARIFADO").Value
                            Else
                                C_Almox = ""
                            End If

                            Dim C_VLR_UNIT_SAIDA = "0"

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                            Application.DoEvents()

                            ' The average cost is converted to a dot decimal so it can be used as
                            ' a SQL numeric literal.
                            C_VLR_UNIT_SAIDA = Replace(Busca_CustoMedio(RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")


                            ' Service materials skip the stock check. For other materials, the
                            ' total required quantity (sheet quantity times quantity to produce)
                            ' is checked against the lot.
                            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", " CD_MATERIAL = " & RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, "", "")) Then
                                Verifica_Estoque_Material_Sem_Natureza(RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial, CDbl(c_Qtd_Ficha * c_Qtd_a_Produzir), c_Lote)
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                            Application.DoEvents()

                            ' Quantities and costs are built from text values that VB converts to
                            ' numbers; commas are then replaced by dots for SQL. With a sheet
                            ' quantity of 2, a quantity to produce of 10 and VL_CUSTO 3.5, the row
                            ' stores 2 as NR_QUANTIDADE_FT, 3.5 as VL_CUSTO_TOTAL_QUANTIDADE_FT,
                            ' 20 as the pointed quantity and 70 as its total cost. Single quotes
                            ' in text fields are doubled so they stay inside the literal.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                            "(    " &
                                            "CD_ENTRADA, " &
                                            "CD_MATERIAL, " &
                                            "CD_ITEM, " &
                                            "CD_ITEM_PRODUZIDO, " &
                                            "CD_LOTE,  " &
                                            "CD_ALMOXARIFADO, " &
                                            "CD_USUARIO, " &
                                            "CD_USUARIOAT, " &
                                            "DS_MATERIAL, " &
                                            "DS_UNIDADE, " &
                                            "VL_CUSTO_MEDIO, " &
                                            "NR_QUANTIDADE_FT, " &
                                            "VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                            "NR_QUANTIDADE_APONTADA, " &
                                            "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) " &
                                            "VALUES " &
                                            "(" & Me.lbl_Cod.Text & ", " &
                                            RST_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                            c_Codigo_Item_Consumo & ", " &
                                            c_Seq & ", " &
                                            IIf(IsNumeric(c_Lote), c_Lote, "NULL") & ", " &
                                            IIf(IsNumeric(C_Almox), C_Almox, "NULL") & ", " &
                                            Codigo_Usuario & ", " &
                                            Codigo_Usuario & ", " &
                                            "'" & Replace(RST_Ficha_Tecnica.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " &
                                            "'" & Replace(RST_Ficha_Tecnica.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                            C_VLR_UNIT_SAIDA & ", " &
                                            Replace(CDbl(c_Qtd_Ficha), ",", ".") & ", " &
                                            Replace(CDbl(RST_Ficha_Tecnica.Fields("VL_CUSTO").Value), ",", ".") & ", " &
                                            Replace(c_Qtd_Ficha * c_Qtd_a_Produzir, ",", ".") & ", " &
                                            Replace(CDbl(RST_Ficha_Tecnica.Fields("VL_CUSTO").Value * (c_Qtd_Ficha * c_Qtd_a_Produzir)), ",", ".") & ")")

                            ' Each component of the same produced item gets the next item number.
                            c_Codigo_Item_Consumo += 1

                            RST_Ficha_Tecnica.MoveNext()

                        End While

                    End If

                    RST_Ficha_Tecnica.Close()
                    RST_Ficha_Tecnica = Nothing
                    RST_MRP.MoveNext()

                End While

                ' Reached only when the order has produced items; with none, the method ends
                ' without a message and the status bar text is left unchanged.
                MsgBox("Produtos de Consumo Atualizados Com Sucesso!", MsgBoxStyle.OkOnly)

                frm_Principal.st_Status.Text = "Pronto."

            End If

            RST_MRP.Close()
            RST_MRP = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
