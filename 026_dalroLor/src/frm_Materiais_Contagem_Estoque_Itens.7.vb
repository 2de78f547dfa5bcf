' Imports spreadsheet and data-collector counts into the items of the stock count whose number is
' in ed_Lancamento. Each file button opens a file dialog and hands the chosen path to
' Importar_Produtos or Importar_Produtos_Coletor. Each importer takes the next item number from
' Busca_MaxItem and looks up current stock for each line. It writes rows through CnBanco and then
' reloads the grid with Carrega_Grid_Itens. If an importer fails, it deletes every item of the
' count from its starting item number upward before reporting through Trata_Erros.
Imports ADODB
Imports System.Reflection
Imports System.IO
Imports System.Data.OleDb

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

    Private Sub btn_LocalizarArquivo_Click(sender As Object, e As EventArgs) Handles btn_LocalizarArquivo.Click
        ' Any failure while building or showing the dialog is reported with this handler's name
        ' through Trata_Erros, so the import is never started.
        Try
            Dim ofd As New OpenFileDialog
            ofd.Title = "Selecione o Arquivo"
            ofd.InitialDirectory = My.Application.Info.DirectoryPath
            ' The *.xls* pattern admits both .xls and .xlsx names, but the import below opens the
            ' file through the Jet provider with Excel 8.0 properties.
            ofd.Filter = "Arquivo Materiais (*.xls*) |*.xls*"
            If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Call Importar_Produtos(ofd.FileName)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ExemploLayout_Click(sender As Object, e As EventArgs) Handles btn_ExemploLayout.Click
        ' Only the column names listed here matter to the import, because Importar_Produtos reads
        ' each field by these headers from the sheet CONTAGEM, not by position.
        MsgBox("Layout Importação Tabela de Preços" & vbNewLine & vbNewLine & _
               "1º Campo: Código do Produto (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine & _
               "2º Campo: Descrição/Nome do Produto (Máximo de Duzentos [ 200 ] Caracteres)." & vbNewLine & _
               "3º Campo: Código do Lote (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine & _
               "4º Campo: Quantidade Contagem (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine & _
               "5º Campo: Valor do Custo (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine & vbNewLine & _
               "Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ]." & vbNewLine & vbNewLine & _
               "Exemplo: " & vbNewLine & _
               "001111111;NOME DO PRODUTO;222222222;3333333,33;4444444,44" & vbNewLine & vbNewLine & _
               "Observação:" & vbNewLine & vbNewLine & _
               "[Nomear a Planilha Excel com o Nome de: CONTAGEM]" & vbNewLine & vbNewLine & _
               "[Nomear as Colunas da Planilha Excel Conforme Abaixo:]" & vbNewLine & vbNewLine & _
               "Coluna A: CODIGO_PRODUTO" & vbNewLine & _
               "Coluna B: NOME_PRODUTO" & vbNewLine & _
               "Coluna C: CODIGO_LOTE" & vbNewLine & _
               "Coluna D: QUANTIDADE" & vbNewLine & _
               "Coluna E: VALOR_CUSTO" & vbNewLine & _
               "Coluna F: CODIGO_ALMOXARIFADO", vbInformation, My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' Loads the CONTAGEM sheet into a DataSet and inserts one count item per valid row. Each item
    ''' stores the counted quantity, the current stock and their difference. The starting item
    ''' number is kept so a failure can delete what this run inserted.
    ''' </summary>
    Private Sub Importar_Produtos(Ds_Arquivo As String)
        Dim NrItem_Inicial As String = ""
        Try

            ' A missing path ends the import before any confirmation, loading screen or database
            ' work.
            If Not System.IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo de Contagem?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Dim Sql As String = ""
            Dim Ds_Dados As New DataSet

            Dim tabela As New BindingSource

            ' The $ suffix makes the OLE DB Excel provider treat CONTAGEM as a worksheet, so a
            ' workbook without a sheet of that name fails in Fill and reaches the catch.
            Sql = "SELECT * FROM [CONTAGEM$]"
            st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim strProvider As String = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & Ds_Arquivo & ";Extended Properties=Excel 8.0;"

            Dim comando As OleDbDataAdapter = New OleDbDataAdapter(Sql, strProvider)
            ' Fill puts every sheet row into Ds_Dados.Tables(0); the first row is taken as the
            ' header that supplies the column names used below.
            comando.Fill(Ds_Dados, 0)

            tabela.DataSource = Ds_Dados

            ' When Busca_MaxItem returns nothing numeric, for example on a count with no items
            ' yet, numbering starts at 1.
            Dim NrItem As String = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", "CD_LANCAMENTO = " & ed_Lancamento.Text)

            If Not IsNumeric(NrItem) Then
                NrItem = 1
            End If

            Dim strNome1 As String = ""
            Dim strNome2 As String = ""
            Dim Lote As String = ""
            Dim CD_ALMOXARIFADO As String = ""
            Dim NR_QUANTIDADE As String = ""
            ' These counters are Strings, so numeric results assigned later are stored as text and
            ' converted back with CDbl when used.
            Dim NR_QUANTIDADE_ESTOQUE As String = 0
            Dim NR_ESTOQUE As String = 0
            Dim VL_CUSTO As String = ""

            st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ds_Data_Filtro As String = ""

            ' The optional date is passed only to the lot-specific stock query. Answering No
            ' leaves it empty, and an invalid date closes the loading screen and stops before
            ' anything is written.
            If MsgBox("Deseja Filtrar a Data de Estoque dos Lotes?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Ds_Data_Filtro = InputBox("Digite a Data a Filtrar [dd/mm/aaaa]: ", "Data Filtro Lote")

                If Not IsDate(Ds_Data_Filtro) Then
                    MsgBox("A Data Informada é Inválida!")
                    Call Loading_Fim(False)
                    Exit Sub
                End If

            End If

            ' Saved before the loop so the catch block knows the lowest item number this run could
            ' have inserted.
            NrItem_Inicial = NrItem
            Dim Codigo_Almoxarifado As Boolean = False

            If Ds_Dados.Tables(0).Rows.Count > 0 Then
                ' The warehouse column is read only when the first row has at least six fields.
                ' Otherwise CD_ALMOXARIFADO stays empty and every item is written with NULL.
                If Ds_Dados.Tables(0).Rows(0).ItemArray.Length >= 6 Then
                    Codigo_Almoxarifado = True
                End If
            End If

            For Linha As Integer = 0 To Ds_Dados.Tables(0).Rows.Count - 1

                ' A missing CODIGO_PRODUTO, NOME_PRODUTO, QUANTIDADE, CODIGO_LOTE or VALOR_CUSTO
                ' header raises here, outside the inner Try, and sends the run to the rollback in
                ' the outer catch.
                strNome1 = Ds_Dados.Tables(0).Rows(Linha)("CODIGO_PRODUTO").ToString
                strNome2 = Ds_Dados.Tables(0).Rows(Linha)("NOME_PRODUTO").ToString
                NR_QUANTIDADE = Ds_Dados.Tables(0).Rows(Linha)("QUANTIDADE").ToString
                Lote = Ds_Dados.Tables(0).Rows(Linha)("CODIGO_LOTE").ToString
                VL_CUSTO = Ds_Dados.Tables(0).Rows(Linha)("VALOR_CUSTO").ToString
                ' A failure reading the optional warehouse column is swallowed so the row still
                ' imports.
                Try
                    If Codigo_Almoxarifado Then
                        CD_ALMOXARIFADO = Ds_Dados.Tables(0).Rows(Linha)("CODIGO_ALMOXARIFADO").ToString
                    End If
                Catch ex As Exception

                End Try

                st_Status.Text = "Aguarde... Gravando Produto " & strNome1 & "."
                Application.DoEvents()

                ' Blank or text cells in cost and quantity become 0, so CDbl and the INSERT always
                ' get a number.
                If Not IsNumeric(VL_CUSTO) Then
                    VL_CUSTO = 0
                End If

                If Not IsNumeric(NR_QUANTIDADE) Then
                    NR_QUANTIDADE = 0
                End If

                ' A lot that is not numeric, or is exactly "0", becomes empty, which routes the
                ' row to the product-level stock lookup and stores CD_LOTE as NULL.
                If Not IsNumeric(Lote) Then
                    Lote = ""
                End If

                If Lote = "0" Then
                    Lote = ""
                End If

                Dim Ds_Dados_Lote As New DataSet

                ' A numbered lot gets its stock from the lot query, using the branch from
                ' frm_Materiais_Contagem_Estoque and the optional date. Other rows use the product
                ' stock for Codigo_Filial and the row's warehouse.
                If IsNumeric(Lote) Then
                    Ds_Dados_Lote = Get_Estoque_Produto_Lotes_Contagem(strNome1, Lote, frm_Materiais_Contagem_Estoque.ed_Filial.Text, Ds_Data_Filtro)
                Else
                    Ds_Dados_Lote = Get_Estoque_Produto(strNome1, Codigo_Filial, CD_ALMOXARIFADO)
                End If

                ' Only the first returned row's NR_ESTOQUE is used, and an empty or non-numeric
                ' result counts as zero stock.
                NR_ESTOQUE = ""
                If Ds_Dados_Lote.Tables.Count > 0 Then
                    If Ds_Dados_Lote.Tables(0).Rows.Count > 0 Then
                        NR_ESTOQUE = Ds_Dados_Lote.Tables(0).Rows(0)("NR_ESTOQUE").ToString
                    End If
                End If

                If Not IsNumeric(NR_ESTOQUE) Then
                    NR_ESTOQUE = 0
                End If

                ' The stored difference is counted minus system stock; for example, counted 10 and
                ' stock 7 gives 3, and counted 4 and stock 6 gives -2.
                NR_QUANTIDADE_ESTOQUE = CDbl(NR_QUANTIDADE) - CDbl(NR_ESTOQUE)

                ' Rows whose product code is longer than nine characters or not numeric are
                ' skipped silently but still consume an item number.
                If Len(strNome1) <= 9 Then
                    If IsNumeric(strNome1) Then
                        ' Values are joined into the SQL text. Apostrophes are stripped from the
                        ' name, and each decimal comma becomes a period so SQL Server reads 3,5 as
                        ' 3.5. Lot and warehouse become NULL when not numeric.
                        CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS (CD_LANCAMENTO,                 CD_ITEM,          CD_MATERIAL,          DS_MATERIAL,                           CD_LOTE,                                            CD_ALMOXARIFADO,                                                    CD_USUARIO,             CD_USUARIOAT,        DS_OBS,                          NR_QUANTIDADE_CONTAGEM,                            NR_QUANTIDADE_ESTOQUE,                            NR_ESTOQUE_ATUAL,                            VL_CUSTO,                        DT_CADASTRO, DT_ATUALIZACAO)SELECT                                            " & ed_Lancamento.Text & ", " &
                                                                                               NrItem & ", " &
                                                                                               strNome1 & ", '" & Replace(strNome2, "'", "") & "', " &
                                                                                              IIf(IsNumeric(Lote), Lote, "NULL") & ", " &
                                                                                              IIf(IsNumeric(CD_ALMOXARIFADO), CD_ALMOXARIFADO, "NULL") & ", " &
                                                                                               Codigo_Usuario & ", " &
                                                                                               Codigo_Usuario & ", " &
                                                                                               "'Importado Via Arquivo xls.', " &
                                                                                               Replace(NR_QUANTIDADE, ",", ".") & ", " &
                                                                                               Replace(NR_QUANTIDADE_ESTOQUE, ",", ".") & ", " &
                                                                                               Replace(NR_ESTOQUE, ",", ".") & ", " &
                                                                                               Replace(VL_CUSTO, ",", ".") & ", " & _
                                                                                              "GETDATE(), " & _
                                                                                               "  GETDATE()")
                    End If

                End If

                ' Cleared per row so a value never carries into the next row's status message or
                ' INSERT.
                VL_CUSTO = ""
                strNome1 = ""
                Lote = ""
                strNome2 = ""
                ' NrItem is text, so this relies on VB late conversion; "5" + 1 yields 6. It
                ' advances for every sheet row, including skipped ones.
                NrItem = NrItem + 1
            Next


            Call Loading_Fim(False)

            MsgBox("Importação Executada com Sucesso!", vbInformation, My.Application.Info.Title)

            ' The grid is reloaded only after a run completes, so the user sees the new items.
            Call Carrega_Grid_Itens()

        Catch ex As Exception
            Try
                ' The rollback deletes every item of this count numbered at or above the starting
                ' number, with parameters rather than concatenation. An error inside it is ignored
                ' so the original error is still reported.
                If IsNumeric(NrItem_Inicial) Then
                    Executar_Consulta("DELETE FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE CD_LANCAMENTO = ? AND CD_ITEM >= ?", CLng(ed_Lancamento.Text), CLng(NrItem_Inicial))
                End If
            Catch Exe As Exception

            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Imports a collector text file line by line. Each code is resolved to an active material of
    ''' the current branch, and its quantity is merged into the count. A material already counted
    ''' has its total increased instead of getting a new row.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(Ds_Arquivo As String)
        Dim NrItem_Inicial As String = ""
        Dim objReader As StreamReader = Nothing
        Try

            If Not System.IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo do Coletor?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Item numbering starts the same way as the spreadsheet import, with 1 when no numeric
            ' maximum is returned.
            Dim NrItem As String = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", "CD_LANCAMENTO = " & ed_Lancamento.Text)

            If Not IsNumeric(NrItem) Then
                NrItem = 1
            End If

            Dim strNome1 As String = ""
            Dim strNome2 As String = ""
            Dim NR_QUANTIDADE As String = ""
            Dim NR_QUANTIDADE_ESTOQUE As String = 0
            Dim NR_ESTOQUE As String = 0

            st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' One recordset is reused for every product lookup. A client-side cursor (location 3)
            ' makes RecordCount report the real number of matches.
            Dim fs As RecordsetClass = New RecordsetClass
            Dim Sql As String = ""

            fs.ActiveConnection = CnBanco
            fs.CursorLocation = 3

            NrItem_Inicial = NrItem
            ' The reader is opened after NrItem_Inicial is set and is closed in Finally, whether
            ' the loop ends or fails.
            objReader = File.OpenText(Ds_Arquivo)
            Dim Arquivo_Texto As String
            Arquivo_Texto = objReader.ReadLine()

            Dim Rst As Recordset

            While Not Arquivo_Texto Is Nothing

                ' Two line formats are accepted. "7891234567890,2.5" splits on the comma, and the
                ' dot becomes a comma before CDbl. A line without a comma is fixed width: the
                ' first four characters, spaces removed, are the quantity, and the next thirteen
                ' are the code; "0012789123456789" gives quantity 0012 and code 789123456789.
                If Arquivo_Texto.Contains(",") Then
                    Dim Valores() As String = Split(Arquivo_Texto, ",")
                    strNome1 = Valores(0)
                    NR_QUANTIDADE = Valores(1)
                    NR_QUANTIDADE = CDbl(Replace(NR_QUANTIDADE, ".", ","))
                Else
                    NR_QUANTIDADE = Replace(Mid(Arquivo_Texto, 1, 4), " ", "")
                    strNome1 = Mid(Arquivo_Texto, 5, 13)
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Rst = fs
                ' State 1 means the recordset is still open from the previous line, and it must be
                ' closed before Abrir_RecordSet can reuse it.
                With Rst
                    If .State = 1 Then
                        .Close()
                    End If
                End With

                ' The code can match the material number when numeric, the barcode, the
                ' identification, or the extra clause from Get_Materiais_Codigo_Identificacao. The
                ' branch test accepts an empty branch or a semicolon list containing
                ' Codigo_Filial; branch 3 matches "3", "3;5", "1;3" and "1;3;5".
                Sql = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & IIf(IsNumeric(strNome1), strNome1, "NULL") & " OR CD_CODBARRA = '" & Replace(strNome1, "'", "''") & "' OR CD_IDENTIFICACAO = '" & Replace(strNome1, "'", "''") & "'" & Get_Materiais_Codigo_Identificacao(strNome1, False, False) & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, fs, Sql)
                Sql = String.Empty

                ' Unknown codes are skipped without a message, and when several materials match,
                ' only the first record is used.
                If Rst.RecordCount > 0 Then
                    strNome1 = Rst.Fields("CD_MATERIAL").Value
                    strNome2 = Rst.Fields("DS_MATERIAL").Value

                    If Not IsNumeric(NR_QUANTIDADE) Then
                        NR_QUANTIDADE = 0
                    End If

                    Dim Ds_Dados_Lote As New DataSet

                    ' Stock is always taken at product level for the warehouse typed in
                    ' txt_Almoxarifado; this importer has no lot handling.
                    Ds_Dados_Lote = Get_Estoque_Produto(strNome1, Codigo_Filial, txt_Almoxarifado.Text)

                    NR_ESTOQUE = ""

                    If Ds_Dados_Lote.Tables.Count > 0 Then
                        If Ds_Dados_Lote.Tables(0).Rows.Count > 0 Then
                            NR_ESTOQUE = Ds_Dados_Lote.Tables(0).Rows(0)("NR_ESTOQUE").ToString
                        End If
                    End If

                    If Not IsNumeric(NR_ESTOQUE) Then
                        NR_ESTOQUE = 0
                    End If

                    If Len(strNome1) <= 9 Then
                        If IsNumeric(strNome1) Then

                            st_Status.Text = "Aguarde... Buscando Quantidade Anterior Produto " & strNome1 & "."
                            Application.DoEvents()

                            ' The sum of earlier counts for the same material in this count
                            ' decides between merging and inserting, so repeated reads accumulate.
                            Dim NR_QUANTIDADE_ANTERIOR As String = Sum_Campo_Tabela("NR_QUANTIDADE_CONTAGEM", "TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", "CD_LANCAMENTO = " & ed_Lancamento.Text & " AND CD_MATERIAL = " & strNome1)

                            If Not IsNumeric(NR_QUANTIDADE_ANTERIOR) Then
                                NR_QUANTIDADE_ANTERIOR = 0
                            End If

                            If NR_QUANTIDADE_ANTERIOR > 0 Then
                                ' The new reading is added to the earlier total, and the
                                ' difference is recalculated against current stock. For example, 5
                                ' earlier plus 3 now is 8, and with stock 6 the difference is 2.
                                ' The UPDATE writes these to every row of that material in the
                                ' count.
                                NR_QUANTIDADE = CDbl(NR_QUANTIDADE) + CDbl(NR_QUANTIDADE_ANTERIOR)
                                NR_QUANTIDADE_ESTOQUE = CDbl(NR_QUANTIDADE) - CDbl(NR_ESTOQUE)

                                st_Status.Text = "Aguarde... Atualizando Quantidade Produto " & strNome1 & "."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS " & _
                                                "SET NR_QUANTIDADE_CONTAGEM = " & Replace(NR_QUANTIDADE, ",", ".") & ", " & _
                                                "NR_QUANTIDADE_ESTOQUE = " & Replace(NR_QUANTIDADE_ESTOQUE, ",", ".") & ", " & _
                                                "NR_ESTOQUE_ATUAL = " & Replace(NR_ESTOQUE, ",", ".") & _
                                                " WHERE CD_LANCAMENTO = " & ed_Lancamento.Text & _
                                                " AND CD_MATERIAL = " & strNome1)
                            Else
                                ' First reading of this material: a new item is inserted with the
                                ' reading as the count and reading minus stock as the difference.
                                NR_QUANTIDADE_ESTOQUE = CDbl(NR_QUANTIDADE) - CDbl(NR_ESTOQUE)

                                st_Status.Text = "Aguarde... Gravando Produto " & strNome1 & "."
                                Application.DoEvents()

                                ' Same numeric formatting as the spreadsheet insert. No lot,
                                ' warehouse or cost columns are written, so those stay at their
                                ' database defaults.
                                CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS (CD_LANCAMENTO,                 CD_ITEM,          CD_MATERIAL,          DS_MATERIAL,                           CD_USUARIO,             CD_USUARIOAT,        DS_OBS,                              NR_QUANTIDADE_CONTAGEM,                            NR_QUANTIDADE_ESTOQUE,                            NR_ESTOQUE_ATUAL,                        DT_CADASTRO, DT_ATUALIZACAO)SELECT                                            " & ed_Lancamento.Text & ", " &
                                                                                               NrItem & ", " &
                                                                                               strNome1 & ", '" & Replace(strNome2, "'", "") & "', " &
                                                                                               Codigo_Usuario & ", " &
                                                                                               Codigo_Usuario & ", " &
                                                                                               "'Importado Via Arquivo Coletor.', " &
                                                                                               Replace(NR_QUANTIDADE, ",", ".") & ", " &
                                                                                               Replace(NR_QUANTIDADE_ESTOQUE, ",", ".") & ", " &
                                                                                               Replace(NR_ESTOQUE, ",", ".") & ", " & _
                                                                                              "GETDATE(), " & _
                                                                                               "  GETDATE()")
                            End If
                        End If
                    End If

                End If

                ' Only the local reference is dropped; fs stays open until the next line closes it
                ' or the cleanup after the loop does.
                Rst = Nothing

                strNome1 = ""
                strNome2 = ""

                Arquivo_Texto = objReader.ReadLine()
                ' The item number advances on every line, including unknown codes and merged
                ' updates, so numbers can have gaps.
                NrItem = NrItem + 1
            End While

            ' Closes the shared recordset once the file is exhausted, if the last lookup left it
            ' open.
            With fs
                If .State = 1 Then
                    .Close()
                End If
            End With

            fs = Nothing

            Call Loading_Fim(False)

            MsgBox("Importação Executada com Sucesso!", vbInformation, My.Application.Info.Title)

            Call Carrega_Grid_Itens()

        Catch ex As Exception
            Try
                If IsNumeric(NrItem_Inicial) Then
                    ' Same rollback as the spreadsheet import. It also removes items inserted by
                    ' this run, but it cannot undo quantities already added to earlier rows by the
                    ' UPDATE.
                    Executar_Consulta("DELETE FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE CD_LANCAMENTO = ? AND CD_ITEM >= ?", CLng(ed_Lancamento.Text), CLng(NrItem_Inicial))
                End If
            Catch Exe As Exception

            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            If objReader IsNot Nothing Then objReader.Close()
        End Try
    End Sub

    Private Sub btn_LocalizarArquivo_Coletor_Click(sender As Object, e As EventArgs) Handles btn_LocalizarArquivo_Coletor.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Title = "Selecione o Arquivo"
            ofd.InitialDirectory = My.Application.Info.DirectoryPath
            ' Limits the dialog to .txt-style names; the chosen path goes to
            ' Importar_Produtos_Coletor.
            ofd.Filter = "Arquivo Coletor (*.txt*) |*.txt*"
            If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Call Importar_Produtos_Coletor(ofd.FileName)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ExemploLayout_Coletor_Click(sender As Object, e As EventArgs) Handles btn_ExemploLayout_Coletor.Click
        ' Describes only the comma format; the importer also accepts the fixed-width layout
        ' without commas.
        MsgBox("Layout Importação Tabela de Preços [COLETOR DE DADOS]" & vbNewLine & vbNewLine & _
               "1º Campo: Código de Barras do Produto (Máximo de Treze [ 13 ] Dígitos)." & vbNewLine & _
               "2º Campo: Quantidade Contagem (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine & vbNewLine & _
               "Os Campos Devem Ser Separados por Vírgula [ , ].", vbInformation, My.Application.Info.Title)
    End Sub

    Private Sub txt_Unidade_Conversao_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.GotFocus
        ' Focus entry and exit are delegated to ComFocus and SemFocus, which receive the form, the
        ' box and the hint text.
        Call ComFocus(Me, txt_Unidade_Conversao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_Conversao_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.LostFocus
        Call SemFocus(Me, txt_Unidade_Conversao, 1)
    End Sub

    Private Sub txt_Unidade_Conversao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Conversao.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the unit button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Unidade_Conversao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Unidade_Conversao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Conversao.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
