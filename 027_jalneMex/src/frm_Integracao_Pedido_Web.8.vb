' Copies product records from the main database (CnBanco) into the COMERCIAL_PRODUTO table of the
' web-order database (CnBanco_PedidosWeb), then re-flags those web rows against the stock table.
' Integrar_Produtos reads PRODUTO_ESTOQUE or PRODUTO for the chosen company and branch. It adds
' supplier flags from COMERCIAL_FORNECEDOR, then inserts or updates the matching web row, writing
' Ativo as 0 each time. Validar_Produtos_Excluidos walks the web rows of Cod_Empresa_Pedido_Web
' and overwrites Ativo with 1 where PRODUTO_ESTOQUE has no such code, 0 where it has. Both report
' through st_Status, ProgressBar and Application.DoEvents, and send exceptions to Trata_Erros.
Imports ADODB

Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

#Region "Declaração de Váriaveis"

#End Region

    Private Sub Integrar_Produtos()
        ' Two recordsets read from CnBanco and one writes to CnBanco_PedidosWeb; they are declared
        ' before Try so the Finally block can reach all three.
        Dim Rst_Leitura As Recordset = New Recordset, Rst_Comercial_Fornecedor As Recordset = New Recordset, rst_gravar As Recordset = New Recordset
        Try

            Dim ST_SQL As String = String.Empty, Cod_Produto As String = String.Empty
            Dim Produto_Inativo As Boolean = False
            Dim Nao_Compra As Boolean = False
            Dim ds_Data_Hora As String

            With Rst_Leitura
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Rst_Comercial_Fornecedor
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With rst_gravar
                .ActiveConnection = CnBanco_PedidosWeb
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Rst_Leitura is set up again and closed if already open (State 1 is ADO's
            ' adStateOpen) before the product query runs.
            With Rst_Leitura
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With
            st_Status.Text = "Selecionando Produtos a serem integrados..."
            Application.DoEvents()
            ' Index 0 picks PRODUTO_ESTOQUE and any other index picks PRODUTO; Val then CLng turns
            ' the company and branch boxes into whole numbers, so "12abc" becomes 12 and empty
            ' text becomes 0.
            If cmb_ProdutoEstoque.SelectedIndex = 0 Then
                ST_SQL = "SELECT * FROM PRODUTO_ESTOQUE WHERE Cod_Empresa = " & CStr(CLng(Val(txt_Empresa.Text))) & " AND Cod_Filial = " & CStr(CLng(Val(txt_Filial.Text)))
            Else
                ST_SQL = "SELECT * FROM PRODUTO WHERE Cod_Empresa = " & CStr(CLng(Val(txt_Empresa.Text))) & " AND Cod_Filial = " & CStr(CLng(Val(txt_Filial.Text)))
            End If
            ' Cursor type 2 and lock type 1 are ADO's adOpenDynamic and adLockReadOnly; the
            ' client-side cursor gives a RecordCount that sizes the progress bar.
            Rst_Leitura.Open(ST_SQL, , 2, 1)
            ST_SQL = String.Empty
            Nr_Registro = Rst_Leitura.RecordCount
            ' The current-row counter starts at 1, so the title percentage reaches exactly 100 on
            ' the last row.
            Nr_Registro_Atual = 1
            ProgressBar.Value = 0
            ProgressBar.Maximum = Nr_Registro
            ' The server time is fetched once, so every row written in this run gets the same
            ' Dt_Ultima_Atualizacao.
            ds_Data_Hora = Busca_DataHora_Servidor(4)
            If Nr_Registro > 0 Then
                While Not Rst_Leitura.EOF
                    st_Status.Text = "Integrando Produto : " & Rst_Leitura.Fields("Cod_Produto").Value
                    Application.DoEvents()
                    With Rst_Comercial_Fornecedor
                        If .State = 1 Then .Close()
                    End With
                    ST_SQL = "SELECT * FROM COMERCIAL_FORNECEDOR WHERE Cod_Produto = " & Rst_Leitura.Fields("Cod_Produto").Value
                    Rst_Comercial_Fornecedor.Open(ST_SQL, , 2, 1)
                    ST_SQL = String.Empty
                    ' Only the first supplier row is read; a product with no supplier row gets
                    ' both flags as False.
                    If Rst_Comercial_Fornecedor.RecordCount > 0 Then
                        Produto_Inativo = Rst_Comercial_Fornecedor.Fields("Produto_Suspenso").Value
                        Nao_Compra = Rst_Comercial_Fornecedor.Fields("Nao_Compra").Value
                    Else
                        Produto_Inativo = False
                        Nao_Compra = False
                    End If
                    ' Example: row 3 of 8 gives (3 / 8) * 100 = 37.5, shown as "37.50 %".
                    Text = "QE - Integração de Produtos Pedidos Web - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "#,##0.00") & " %"
                    txt_Processados.Text = "Processados : " & CStr(Nr_Registro_Atual) & " - Total : " & CStr(Nr_Registro) & " : " & Rst_Leitura.Fields("Ds_Produto").Value
                    'Salva Pedido Web
                    Application.DoEvents()
                    With rst_gravar
                        If .State = 1 Then .Close()
                    End With
                    ST_SQL = "SELECT * FROM COMERCIAL_PRODUTO WHERE Cod_Empresa = " & CStr(Cod_Empresa_Pedido_Web) & " AND Cod_Produto = " & Rst_Leitura.Fields("Cod_Produto").Value
                    ' Lock type 2 (adLockPessimistic) allows editing; an existing row is
                    ' overwritten in place, otherwise AddNew creates one, so each company and
                    ' product pair is inserted once and updated afterwards.
                    rst_gravar.Open(ST_SQL, , 2, 2)
                    ST_SQL = String.Empty
                    If rst_gravar.RecordCount <= 0 Then rst_gravar.AddNew()
                    st_Status.Text = "Gravando na tabela de Produtos : " & Rst_Leitura.Fields("Cod_Produto").Value & " - " & Rst_Leitura.Fields("Ds_Produto").Value
                    Application.DoEvents()
                    rst_gravar.Fields("Cod_Empresa").Value = Cod_Empresa_Pedido_Web
                    rst_gravar.Fields("Cod_Produto").Value = Rst_Leitura.Fields("Cod_Produto").Value
                    rst_gravar.Fields("Ds_Produto").Value = Rst_Leitura.Fields("Ds_Produto").Value
                    ' Only the first three characters of the classification code are kept.
                    rst_gravar.Fields("Cod_Classificacao").Value = Mid(Rst_Leitura.Fields("Cod_Classificacao").Value, 1, 3)
                    ' A null Cod_Reduzido leaves the web row's existing value as it is, whereas a
                    ' null Cd_Barra is written as DBNull.
                    If Not IsDBNull(Rst_Leitura.Fields("Cod_Reduzido").Value) Then
                        rst_gravar.Fields("Cod_Reduzido").Value = Rst_Leitura.Fields("Cod_Reduzido").Value
                    End If
                    If Not IsDBNull(Rst_Leitura.Fields("Cd_Barra").Value) Then
                        ' Barcodes longer than 300 characters are cut to the first 300.
                        rst_gravar.Fields("Cd_Barra").Value = Mid(Rst_Leitura.Fields("Cd_Barra").Value, 1, 300)
                    Else
                        rst_gravar.Fields("Cd_Barra").Value = DBNull.Value
                    End If
                    rst_gravar.Fields("Cod_Embalagem").Value = Rst_Leitura.Fields("Cod_Embalagem").Value
                    rst_gravar.Fields("Cod_Grupo").Value = Rst_Leitura.Fields("Cod_Grupo").Value
                    rst_gravar.Fields("Cod_SubGrupo").Value = Rst_Leitura.Fields("Cod_SubGrupo").Value
                    rst_gravar.Fields("Cod_Tipo_Mercadoria").Value = Rst_Leitura.Fields("Cod_Tipo_Mercadoria").Value
                    ' Every integrated row is written with Ativo 0; Validar_Produtos_Excluidos
                    ' later changes it to 1 for codes absent from PRODUTO_ESTOQUE.
                    rst_gravar.Fields("Ativo").Value = 0
                    rst_gravar.Fields("Produto_Suspenso").Value = Produto_Inativo
                    rst_gravar.Fields("Nao_Compra").Value = Nao_Compra
                    ' Cod_Produto is reused as a scratch string holding the source
                    ' Dt_Ultima_Atualizacao. A numeric value goes through CDbl and has "."
                    ' replaced by ",", so text "1.5" under a culture using "." becomes "1,5";
                    ' non-numeric text stores 0.
                    Cod_Produto = Rst_Leitura.Fields("Dt_Ultima_Atualizacao").Value
                    If IsNumeric(Cod_Produto) Then
                        rst_gravar.Fields("Nr_Registro").Value = Replace(CDbl(Cod_Produto), ".", ",")
                    Else
                        rst_gravar.Fields("Nr_Registro").Value = 0
                    End If
                    rst_gravar.Fields("Dt_Ultima_Atualizacao").Value = ds_Data_Hora
                    rst_gravar.Fields("Cod_Usuario").Value = Ds_Usuario_QE
                    rst_gravar.Update()
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    ProgressBar.Value += 1
                    Rst_Leitura.MoveNext()
                End While
                ' This close runs only when rows were found; the Finally block passes all three
                ' recordsets to Fechar_Recordset either way.
                rst_gravar.Close()
                rst_gravar = Nothing
                ProgressBar.Value = Nr_Registro
            End If
            st_Status.Text = "PRONTO"

            Application.DoEvents()
        Catch EX_Erro As Exception
            Call Trata_Erros(EX_Erro.Message & vbNewLine & "Forma: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(Rst_Leitura)
            Fechar_Recordset(Rst_Comercial_Fornecedor)
            Fechar_Recordset(rst_gravar)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the web rows of Cod_Empresa_Pedido_Web for editing and, for each one, checks
    ''' PRODUTO_ESTOQUE in CnBanco to set Ativo, saving row by row.
    ''' </summary>
    Private Sub Validar_Produtos_Excluidos()
        Try
            Dim Rst_Leitura As Recordset = New Recordset, Rst_Comercial_Produto As Recordset = New Recordset
            Dim ST_SQL As String = String.Empty

            With Rst_Leitura
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Rst_Comercial_Produto
                .ActiveConnection = CnBanco_PedidosWeb
                .CursorLocation = CursorLocationEnum.adUseClient

                With Rst_Comercial_Produto
                    If .State = 1 Then .Close()
                End With
                st_Status.Text = "Selecionando Produtos Ativos"
                Application.DoEvents()

                ST_SQL = "SELECT * FROM COMERCIAL_PRODUTO WHERE Cod_Empresa=" & Cod_Empresa_Pedido_Web
                ' Lock type 2 (pessimistic) lets Ativo be changed and saved on each row of this
                ' recordset.
                .Open(ST_SQL, , 2, 2)
                ST_SQL = String.Empty
                ProgressBar.Value = 0
                ProgressBar.Maximum = .RecordCount
                If .RecordCount > 0 Then
                    While Not Rst_Comercial_Produto.EOF
                        With Rst_Leitura
                            If .State = 1 Then .Close()
                        End With
                        st_Status.Text = "Selecionando Produtos"
                        Application.DoEvents()

                        ' The lookup matches on the product code alone, quoted as text, with no
                        ' company or branch filter.
                        ST_SQL = "SELECT * FROM PRODUTO_ESTOQUE WHERE Cod_Produto = '" & Rst_Comercial_Produto.Fields("Cod_Produto").Value & "'"
                        Rst_Leitura.Open(ST_SQL, , 2, 2)
                        ST_SQL = String.Empty
                        If Rst_Leitura.RecordCount > 0 Then
                            st_Status.Text = "Validando Produto : " & Rst_Comercial_Produto.Fields("Cod_Produto").Value
                            Application.DoEvents()

                            ' A code found in stock gets Ativo 0 and a missing code gets 1,
                            ' replacing whatever Integrar_Produtos wrote.
                            Rst_Comercial_Produto.Fields("Ativo").Value = 0
                        Else
                            Rst_Comercial_Produto.Fields("Ativo").Value = 1
                        End If
                        ' Each row is saved before moving on, so an exception midway keeps the
                        ' rows already updated.
                        Rst_Comercial_Produto.Update()

                        ProgressBar.Value += 1
                        Rst_Comercial_Produto.MoveNext()
                    End While
                End If

            End With
            st_Status.Text = "PRONTO"
            Application.DoEvents()
        Catch EX_Erro As Exception
            ' Errors stop the loop at the failing row and go to Trata_Erros with the method name
            ' appended.
            Call Trata_Erros(EX_Erro.Message & vbNewLine & "Forma: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
