' Rebuilds the consumption rows of a production entry from its produced products and their
' technical-sheet materials, and lets the user mark the entry finished. Atualizar_Produto_Consumo
' deletes the entry's existing consumption rows and walks each produced product. For each product
' it walks the sheet materials and inserts one consumption row per material. When a sheet row
' carries a rule expression, it calls Get_Regra_Consumo_Sem_Tabela, which fills the rule with
' product dimensions and has the database evaluate it. All statements go through the shared
' ConexaoBd.CnBanco connection, and the status bar is refreshed with Application.DoEvents between
' steps.
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Math
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports MRG.Controls.UI
Imports nMivorio.Business
Imports jalneMex.Arquivo
Imports Mivorio.Business


Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits System.Windows.Forms.Form


#Region "DECLARAÇÃO DE VARIAVÉIS"
    ''' <summary>
    ''' Holds the entry code, material code and item code of one produced item as three public
    ''' integers, set by the constructor in parameter order.
    ''' </summary>
    Public Class Item_Produzido
        Public CD_ENTRADA As Integer
        Public CD_MATERIAL As Integer
        Public CD_ITEM As Integer
        Public Sub New(_CD_ENTRADA As Integer,
                       _CD_MATERIAL As Integer,
                       _CD_ITEM As Integer)
            CD_ENTRADA = _CD_ENTRADA
            CD_MATERIAL = _CD_MATERIAL
            CD_ITEM = _CD_ITEM
        End Sub
    End Class

#End Region

#Region "Atualizar_Produto_Consumo"

    Private Sub Atualizar_Produto_Consumo()
        ' Becomes True once BeginTrans runs and False after each commit, so the Catch block rolls
        ' back only a transaction that is still open.
        Dim Em_Transacao As Boolean = False
        ' The recordsets are declared outside the Try so the Catch block can close whichever ones
        ' were opened before a failure.
        Dim Rs_Consumo_Ft_Ja_Existe As Recordset = Nothing
        Dim Rs_Produto_Produzido As Recordset = Nothing
        Dim Ft_Consumo_Qtd As Recordset = Nothing
        Try
            Dim SQL As String = String.Empty
            Dim CD_MATERIAL As Integer = 0
            Dim CD_ITEM As String = String.Empty
            Dim NR_QUANTIDADE As String = String.Empty
            Dim VL_CUSTO_MEDIO As String = String.Empty
            Dim NR_QUANTIDADE_FT_QTDADE_PRODUZIDA As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Consumo Anterior."
            Application.DoEvents()

            Rs_Consumo_Ft_Ja_Existe = New Recordset
            With Rs_Consumo_Ft_Ja_Existe
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' This lookup filters on txt_Codigo, while the deletes, reads and inserts below use
            ' lbl_Cod, so both controls must hold the same entry code for the rebuild to match
            ' what was checked.
            SQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE CD_ENTRADA = " & Val(txt_Codigo.Text) & ""
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                            Me.Name,
                            0,
                            Rs_Consumo_Ft_Ja_Existe,
                            SQL)

            SQL = String.Empty

            ' The transaction starts after the read, so the deletion and all later inserts commit
            ' or roll back as one unit.
            ConexaoBd.CnBanco.BeginTrans()
            Em_Transacao = True

            If Rs_Consumo_Ft_Ja_Existe.RecordCount > 0 Then
                While Not Rs_Consumo_Ft_Ja_Existe.EOF
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Consumo Anterior."
                    Application.DoEvents()

                    ' The DELETE removes every consumption row of the entry at once, so the passes
                    ' after the first find nothing left and only repeat the statement.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE CD_ENTRADA = " & Val(lbl_Cod.Text))
                    Rs_Consumo_Ft_Ja_Existe.MoveNext()
                End While
            End If

            Rs_Consumo_Ft_Ja_Existe.Close()
            Rs_Consumo_Ft_Ja_Existe = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos a Serem Produzidos."
            Application.DoEvents()

            Rs_Produto_Produzido = New Recordset
            With Rs_Produto_Produzido
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Val(lbl_Cod.Text)

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                            Me.Name,
                            0,
                            Rs_Produto_Produzido,
                            SQL)

            SQL = String.Empty

            If Rs_Produto_Produzido.RecordCount > 0 Then
                While Not Rs_Produto_Produzido.EOF
                    ' Values are read into string variables and later multiplied, which relies on
                    ' VB converting the numeric text back to Double.
                    CD_MATERIAL = Rs_Produto_Produzido("CD_MATERIAL").Value
                    CD_ITEM = Rs_Produto_Produzido("CD_ITEM").Value
                    NR_QUANTIDADE = Rs_Produto_Produzido("NR_QUANTIDADE_PRODUZIDA").Value
                    ' Despite its name, VL_CUSTO_MEDIO carries this product's CD_LOTE, or the
                    ' literal text NULL when the lot is not numeric. It is later written to the
                    ' CD_LOTE column and passed to the stock check.
                    VL_CUSTO_MEDIO = IIf(IsNumeric(Rs_Produto_Produzido("CD_LOTE").Value), Rs_Produto_Produzido("CD_LOTE").Value, "NULL")

                    Ft_Consumo_Qtd = New Recordset
                    With Ft_Consumo_Qtd
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Only technical-sheet materials of this product flagged X_USADO_PRODUCAO = 1
                    ' become consumption rows.
                    SQL = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & CD_MATERIAL
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                    Me.Name,
                                    0,
                                    Ft_Consumo_Qtd,
                                    SQL)

                    SQL = String.Empty

                    If Ft_Consumo_Qtd.RecordCount > 0 Then

                        Ft_Consumo_Qtd.MoveFirst()

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                        Application.DoEvents()

                        ' Numbering continues after the rows already present for this entry and
                        ' produced item. Earlier rows were deleted in this transaction, so the
                        ' count sees only rows inserted in this run. Example: a first product with
                        ' item 1 and three sheet rows gets 1, 2, 3; a later produced row with the
                        ' same item 1 would start at 4.
                        Dim CD_ITEM_CONSUMO As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA  = " & Val(lbl_Cod.Text) & " AND CD_ITEM_PRODUZIDO = " & CD_ITEM) + 1
                        Dim CD_ALMOXARIFADO As String = ""

                        While Not Ft_Consumo_Qtd.EOF

                            ' The per-unit quantity falls back to 1 when the sheet quantity is not
                            ' numeric.
                            NR_QUANTIDADE_FT_QTDADE_PRODUZIDA = IIf(IsNumeric(Ft_Consumo_Qtd("NR_QUANTIDADE").Value), Ft_Consumo_Qtd("NR_QUANTIDADE").Value, 1)

                            If Not IsDBNull(Ft_Consumo_Qtd("DS_REGRA_TABELA").Value) Then
                                ' A rule expression overrides the sheet quantity. The produced
                                ' quantity is passed only as the value returned if the rule cannot
                                ' be evaluated, and the result is still multiplied by the produced
                                ' quantity below.
                                NR_QUANTIDADE_FT_QTDADE_PRODUZIDA = Get_Regra_Consumo_Sem_Tabela(Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value, Ft_Consumo_Qtd("DS_REGRA_TABELA").Value, NR_QUANTIDADE)
                            End If

                            If IsNumeric(Ft_Consumo_Qtd("CD_ALMOXARIFADO").Value) Then
                                CD_ALMOXARIFADO = Ft_Consumo_Qtd("CD_ALMOXARIFADO").Value
                            Else
                                CD_ALMOXARIFADO = ""
                            End If

                            Dim VL_CUSTO_MEDIO_FT As String = "0"
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value
                            Application.DoEvents()
                            ' Commas are turned into dots so the average cost can be placed in the
                            ' INSERT as a SQL numeric literal.
                            VL_CUSTO_MEDIO_FT = Replace(Busca_CustoMedio(Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")

                            ' Materials flagged as services skip the stock check. Other materials
                            ' are checked for the total need, per-unit quantity times produced
                            ' quantity.
                            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", " CD_MATERIAL = " & Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value)) Then
                                Verifica_Estoque_Material_Sem_Natureza(Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value,
                                                                       Codigo_Filial,
                                                                       CDbl(NR_QUANTIDADE_FT_QTDADE_PRODUZIDA * NR_QUANTIDADE),
                                                                       VL_CUSTO_MEDIO)
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value
                            Application.DoEvents()
                            ' CD_LOTE receives the produced row's lot and VL_CUSTO_MEDIO receives
                            ' the sheet material's average cost. NR_QUANTIDADE_FT is the per-unit
                            ' quantity and NR_QUANTIDADE_APONTADA is that quantity times the
                            ' produced quantity; both costs multiply VL_CUSTO the same way.
                            ' Example: per-unit 2.5, produced 4 and VL_CUSTO 3 give 10 apontada
                            ' and 30 total cost. Text values have quotes doubled, and numbers have
                            ' commas swapped for dots.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO (" &
                                                      "    CD_ENTRADA,
                    CD_MATERIAL,
                    CD_ITEM,
                    CD_ITEM_PRODUZIDO,
                    CD_LOTE,
                    CD_ALMOXARIFADO,
                    CD_USUARIO,
                    CD_USUARIOAT,
                    DS_MATERIAL,
                    DS_UNIDADE,
                    VL_CUSTO_MEDIO,
                    NR_QUANTIDADE_FT,
                    VL_CUSTO_TOTAL_QUANTIDADE_FT,
                    NR_QUANTIDADE_APONTADA,
                    VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" &
                        "VALUES 
                                    (" & Val(lbl_Cod.Text) & ", " &
                                    Ft_Consumo_Qtd("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                    CD_ITEM_CONSUMO & ", " &
                                    CD_ITEM & ", " &
                                    IIf(IsNumeric(VL_CUSTO_MEDIO), VL_CUSTO_MEDIO, "NULL") & ", " &
                                    IIf(IsNumeric(CD_ALMOXARIFADO), CD_ALMOXARIFADO, "NULL") & ", " &
                                    Codigo_Usuario & ", " &
                                    Codigo_Usuario & ", '" &
                                    Replace(Ft_Consumo_Qtd("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', '" &
                                    Replace(Ft_Consumo_Qtd("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                    VL_CUSTO_MEDIO_FT & ", " &
                                    Replace(CDbl(NR_QUANTIDADE_FT_QTDADE_PRODUZIDA), ",", ".") & ", " &
                                    Replace(CDbl(Ft_Consumo_Qtd("VL_CUSTO").Value), ",", ".") & ", " &
                                    Replace(NR_QUANTIDADE_FT_QTDADE_PRODUZIDA * NR_QUANTIDADE, ",", ".") & ", " &
                                    Replace(CDbl(Ft_Consumo_Qtd("VL_CUSTO").Value * (NR_QUANTIDADE_FT_QTDADE_PRODUZIDA * NR_QUANTIDADE)), ",", ".") & ")")

                            ' Advances the item number so each sheet material of the same produced
                            ' product gets its own item code.
                            CD_ITEM_CONSUMO += 1

                            Ft_Consumo_Qtd.MoveNext()

                        End While

                    End If

                    ' A recordset is opened for every product even when the sheet has no rows, so
                    ' it is closed unconditionally here.
                    Ft_Consumo_Qtd.Close()
                    Ft_Consumo_Qtd = Nothing
                    Ft_Consumo_Qtd = Nothing


                    Rs_Produto_Produzido.MoveNext()
                End While

                ' The commit and the success message happen only when at least one produced
                ' product exists.
                ConexaoBd.CnBanco.CommitTrans()
                Em_Transacao = False
                MsgBox("Produtos de Consumo Atualizados Com Sucesso!")
                frm_Principal.st_Status.Text = "Pronto."
            End If

            ' Reached with the transaction still open only when there were no produced products.
            ' The deletions are then committed without any message.
            If Em_Transacao Then
                ConexaoBd.CnBanco.CommitTrans()
                Em_Transacao = False
            End If

            Rs_Produto_Produzido.Close()
            Rs_Produto_Produzido = Nothing
            Rs_Produto_Produzido = Nothing

        Catch ex As Exception
            Fechar_Recordset(Ft_Consumo_Qtd)
            Fechar_Recordset(Rs_Produto_Produzido)
            Fechar_Recordset(Rs_Consumo_Ft_Ja_Existe)
            ' Rollback undoes both the deletion and any rows inserted before the failure, leaving
            ' the previous consumption intact.
            If Em_Transacao Then ConexaoBd.CnBanco.RollbackTrans()
            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Regras_Consumo_Sem_Tabela"

    ''' <summary>
    ''' Returns the consumption quantity given by a rule expression for one material, or
    ''' Nr_Quantidade unchanged when nothing is computed or an error occurs. It loads the material's
    ''' dimensions, substitutes them for the @ placeholders in the rule, and lets the database
    ''' evaluate the resulting arithmetic.
    ''' </summary>
    Private Function Get_Regra_Consumo_Sem_Tabela(Cod_Material As String, Ds_Regra As String, Nr_Quantidade As String) As String
        Dim Retorno As String
        Retorno = Nr_Quantidade
        Dim RS_DADOS_PRODUTO As Recordset = Nothing
        Dim Rs_Quantidade_Consumo_Sem_Tabela As Recordset = Nothing

        Try

            ' All values are kept as text starting at "0", so a placeholder whose value is not
            ' loaded is replaced by 0 in the expression.
            Dim NR_LARGURA As String = 0
            Dim NR_ALTURA As String = 0
            Dim NR_INDICE_CALCULO_QUANTIDADE_PESO As String = 0
            Dim NR_COMPRIMENTO As String = 0
            Dim NR_DENSIDADE As String = 0
            Dim NR_ESPESSURA As String = 0
            Dim NR_INDICE As String = 0
            Dim NR_QUANTIDADE_TABELA As String = 0
            Dim NR_ALTURA_ITEM As String = 0
            Dim NR_LARGURA_ITEM As String = 0
            Dim SQL As String = String.Empty

            RS_DADOS_PRODUTO = New Recordset
            With RS_DADOS_PRODUTO
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT NR_LARGURA, NR_ALTURA, NR_INDICE_CALCULO_QUANTIDADE_PESO, NR_COMPRIMENTO, NR_DENSIDADE, NR_ESPESSURA, " &
                "NR_INDICE " &
                "FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Material & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                            Me.Name,
                            0,
                            RS_DADOS_PRODUTO,
                            SQL)

            SQL = String.Empty

            ' When the material is not found, every product dimension stays "0".
            If RS_DADOS_PRODUTO.RecordCount > 0 Then
                NR_LARGURA = RS_DADOS_PRODUTO("NR_LARGURA").Value
                NR_ALTURA = RS_DADOS_PRODUTO("NR_ALTURA").Value
                NR_INDICE_CALCULO_QUANTIDADE_PESO = RS_DADOS_PRODUTO("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                NR_COMPRIMENTO = RS_DADOS_PRODUTO("NR_COMPRIMENTO").Value
                NR_DENSIDADE = RS_DADOS_PRODUTO("NR_DENSIDADE").Value
                NR_ESPESSURA = RS_DADOS_PRODUTO("NR_ESPESSURA").Value
                NR_INDICE = RS_DADOS_PRODUTO("NR_INDICE").Value
            End If

            RS_DADOS_PRODUTO.Close()
            RS_DADOS_PRODUTO = Nothing
            RS_DADOS_PRODUTO = Nothing

            ' NR_QUANTIDADE_TABELA, NR_ALTURA_ITEM and NR_LARGURA_ITEM are never reassigned, so
            ' these three placeholders are always replaced with 0.
            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA" _
                , NR_QUANTIDADE_TABELA)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM" _
                , NR_ALTURA_ITEM)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM" _
                , NR_LARGURA_ITEM)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO" _
                , NR_LARGURA)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO" _
                , NR_ALTURA)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO" _
                , NR_INDICE_CALCULO_QUANTIDADE_PESO)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO" _
                , NR_COMPRIMENTO)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO" _
                , NR_DENSIDADE)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO" _
                , NR_ESPESSURA)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO" _
                , NR_INDICE)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            Application.DoEvents()

            Rs_Quantidade_Consumo_Sem_Tabela = New Recordset
            With Rs_Quantidade_Consumo_Sem_Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filled rule runs as a one-column SELECT, with every comma turned into a dot so
            ' that decimal values written with commas parse as SQL numbers. Example:
            ' "@NR_LARGURA_PRODUTO * @NR_ALTURA_PRODUTO" with width 1,5 and height 2 becomes
            ' SELECT 1.5 * 2 AS NR_CALCULO, giving 3. Because all commas are replaced, a rule
            ' cannot use commas as function argument separators.
            SQL = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                            Me.Name,
                            0,
                            Rs_Quantidade_Consumo_Sem_Tabela,
                            SQL)

            SQL = String.Empty

            If Rs_Quantidade_Consumo_Sem_Tabela.RecordCount > 0 Then
                ' If the SELECT returns no row, Retorno keeps the quantity passed in.
                Retorno = Rs_Quantidade_Consumo_Sem_Tabela("NR_CALCULO").Value
            End If

            Rs_Quantidade_Consumo_Sem_Tabela.Close()
            Rs_Quantidade_Consumo_Sem_Tabela = Nothing
            Rs_Quantidade_Consumo_Sem_Tabela = Nothing

            Return Retorno

        Catch ex As Exception
            Fechar_Recordset(RS_DADOS_PRODUTO)
            Fechar_Recordset(Rs_Quantidade_Consumo_Sem_Tabela)
            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
            ' After the error is reported, the caller still receives the original quantity, so
            ' consumption is written with the fallback value instead of stopping.
            Return Retorno
        End Try
    End Function

#End Region

#Region "Finalizar"

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Produção - Terceiros."
            Application.DoEvents()

            ' Sets the entry's status code to 2 and records the current user in a single
            ' statement, outside any transaction.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_TERCEIROS SET CD_STATUS = 2, CD_USUARIOAT = " & Codigo_Usuario &
                                      " WHERE CD_ENTRADA = " & Val(txt_Codigo.Text))


            Codigo_Pesquisado = txt_Codigo.Text
            ' Localizar runs after the update, with Codigo_Pesquisado already set to this entry's
            ' code.
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
