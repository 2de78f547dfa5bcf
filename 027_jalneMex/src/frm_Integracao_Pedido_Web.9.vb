' Copies price tables and their items from the main database connection into the web order tables
' on the second connection. It also flags web rows whose source has gone, and it validates and
' looks up the branch (filial) field of the form. Integrar_Tabela_de_Preco walks every TABELAPRECO
' row and upserts the header and then each of its TABELAPRECO_ITEM rows into
' ed_PedidoWeb_TabelaPreco and ed_PedidoWeb_TabelaPreco_Itens, scoped by Cod_Empresa_Pedido_Web.
' Validar_TabelaPreco_Excluido goes the other way: it reads the web rows for that company and sets
' Flag_Exclusao to 1 where the source row is gone, while the integration writes 0 to every row it
' touches. Both report progress through Variaveis.st_Status, txt_Processados and similar controls,
' calling Application.DoEvents so the form repaints during the long loops.
Imports ADODB
Imports ADODB.CursorLocationEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum

Imports System.Windows
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32

Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

#Region " TABELA DE PREÇO"

#Region " INTEGRAR "

    ''' <summary>
    ''' Upserts every price table and each of its items into the web tables. Headers are matched by
    ''' company code plus table code, and items also by CODIGO. When no match exists a new row is
    ''' added; otherwise the first matching row is overwritten. Nothing is removed here.
    ''' </summary>
    Private Sub Integrar_Tabela_de_Preco()
        ' Headers and items are read through cs_Pedido_Web and cs_Mivorio on Variaveis.CnBanco,
        ' and upserted through cs_Mivorio_Itens and cs_Pedido_Web_Itens on
        ' Variaveis.CnBanco_PedidosWeb. All four are declared outside Try so the Finally block can
        ' reach them.
        Dim cs_Pedido_Web = New ADODB.Recordset
        Dim cs_Mivorio_Itens = New ADODB.Recordset
        Dim cs_Mivorio = New ADODB.Recordset
        Dim cs_Pedido_Web_Itens = New ADODB.Recordset
        Try

            Dim ds_Sql As String = String.Empty

            With cs_Pedido_Web
                .ActiveConnection = Variaveis.CnBanco
                ' A client-side cursor makes RecordCount return the real row count after Open. The
                ' progress bar and the upsert checks below depend on that count.
                .CursorLocation = adUseClient
            End With

            With cs_Mivorio
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = adUseClient
            End With

            With cs_Mivorio_Itens
                .ActiveConnection = Variaveis.CnBanco_PedidosWeb
                .CursorLocation = adUseClient
            End With

            With cs_Pedido_Web_Itens
                .ActiveConnection = Variaveis.CnBanco_PedidosWeb
                .CursorLocation = adUseClient
            End With

            With cs_Pedido_Web
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = adUseClient

                ' State 1 is the ADO open state. Open raises an error on an already open
                ' recordset, so each reuse closes first.
                If .State = 1 Then
                    .Close()
                End If

                Variaveis.st_Status.Text = "Analisando as Tabelas de Preço que estão cadastradas na Empresa"

                Application.DoEvents()

                ds_Sql = "SELECT TABELAPRECO.CODIGO AS Cod_Tabela_Preco, TABELAPRECO.DESCRICAO AS Ds_Tabela_Preco, TABELAPRECO.Cd_Empresa " & _
                         " FROM TABELAPRECO " & _
                         " ORDER BY TABELAPRECO.CODIGO "

                ' Read-only is enough because the source tables are never written by this method.
                .Open(ds_Sql, , adOpenDynamic, adLockReadOnly)


                ds_Sql = String.Empty


                ' Nr_Registro becomes the progress bar maximum. The bar advances by one per price
                ' table, not per item.
                Nr_Registro = .RecordCount()
                Nr_Registro_Atual = 1
                ProgressBar.Value = 0
                ProgressBar.Maximum = Nr_Registro

                ' With zero tables the loop and its cleanup are skipped, and only the final status
                ' text is set.
                If Nr_Registro > 0 Then

                    Do While Not .EOF

                        ' The percentage is computed before the counter is incremented, so it
                        ' reports the table in progress. With 8 tables the first shows 12.50%, the
                        ' third 37.50% and the last 100.00%.
                        Me.Text = "Integrar " + Format(Nr_Registro_Atual / Nr_Registro * 100, "0.00") + "% concluído..."

                        txt_Processados.Text = "Registro : " & Nr_Registro_Atual & " de " & Nr_Registro & " - Código e Descrição da Tabela de Preço : " & cs_Pedido_Web.Fields("Ds_Tabela_Preco").Value

                        Application.DoEvents()

                        With cs_Mivorio_Itens
                            If .State = 1 Then
                                .Close()
                            End If

                            ' The lookup is keyed by the form's Cod_Empresa_Pedido_Web plus the
                            ' source table code, so the same source table can exist once per web
                            ' company.
                            ds_Sql = "SELECT ed_PedidoWeb_TabelaPreco.Cod_Empresa, ed_PedidoWeb_TabelaPreco.Cod_Tabela_Preco, ed_PedidoWeb_TabelaPreco.Ds_Tabela_Preco, ed_PedidoWeb_TabelaPreco.Cd_Empresa, ed_PedidoWeb_TabelaPreco.Flag_Exclusao, ed_PedidoWeb_TabelaPreco.Ds_Usuario " & _
                                     "FROM ed_PedidoWeb_TabelaPreco " & _
                                     "WHERE ed_PedidoWeb_TabelaPreco.Cod_Empresa = " & Cod_Empresa_Pedido_Web & _
                                     " AND Cod_Tabela_Preco = " & cs_Pedido_Web.Fields("Cod_Tabela_Preco").Value

                            ' Pessimistic locking is used because this recordset is edited and
                            ' saved right after opening.
                            .Open(ds_Sql, , adOpenDynamic, adLockPessimistic)

                            ds_Sql = String.Empty

                            ' Upsert step: AddNew runs only when nothing matched. Otherwise the
                            ' assignments below edit the current row, which is the first match.
                            If .RecordCount <= 0 Then
                                .AddNew()
                            End If

                            .Fields("Cod_Empresa").Value = Cod_Empresa_Pedido_Web
                            .Fields("Cod_Tabela_Preco").Value = cs_Pedido_Web.Fields("Cod_Tabela_Preco").Value
                            .Fields("Ds_Tabela_Preco").Value = cs_Pedido_Web.Fields("Ds_Tabela_Preco").Value
                            .Fields("Cd_Empresa").Value = cs_Pedido_Web.Fields("Cd_Empresa").Value
                            ' Writing 0 here clears a deletion flag set earlier by
                            ' Validar_TabelaPreco_Excluido once the table exists in the source
                            ' again.
                            .Fields("Flag_Exclusao").Value = 0
                            ' Ds_Usuario_QE is stamped on every upserted row, whether new or
                            ' existing.
                            .Fields("Ds_Usuario").Value = Ds_Usuario_QE

                            .Update()
                        End With

                        With cs_Mivorio
                            If .State = 1 Then
                                .Close()
                            End If

                            Variaveis.st_Status.Text = "Analisando agora os Itens da Tabela de preço"

                            Application.DoEvents()

                            ' The alias Cod_Tabela_Preco lets the item upsert below read the table
                            ' code under the same field name the web table uses.
                            ds_Sql = "SELECT TABELAPRECO_ITEM.CODIGO, TABELAPRECO_ITEM.DESCRICAO, TABELAPRECO_ITEM.VALOR, TABELAPRECO_ITEM.IPI, TABELAPRECO_ITEM.CODIGOPRODUTO, TABELAPRECO_ITEM.CODIGOTABELAPRECO AS Cod_Tabela_Preco " & _
                                     "FROM TABELAPRECO_ITEM " & _
                                     "WHERE TABELAPRECO_ITEM.CODIGOTABELAPRECO = " & cs_Pedido_Web.Fields("Cod_Tabela_Preco").Value & _
                                     " ORDER BY 1 "

                            .Open(ds_Sql, , adOpenDynamic, adLockReadOnly)

                            ds_Sql = String.Empty

                            ' Loops over the items of the current table. A table with no items
                            ' skips this loop but still counts as one step on the progress bar.
                            Do While Not .EOF

                                With cs_Pedido_Web_Itens
                                    If .State = 1 Then
                                        .Close()
                                    End If

                                    Variaveis.st_Status.Text = "Analisando o Item " & cs_Mivorio.Fields("DESCRICAO").Value

                                    Application.DoEvents()

                                    ' Items are matched by company, table code and source CODIGO.
                                    ' An existing item has its CODIGOPRODUTO, DESCRICAO, VALOR and
                                    ' IPI refreshed in place.
                                    ds_Sql = "SELECT ed_PedidoWeb_TabelaPreco_Itens.Cod_Empresa, ed_PedidoWeb_TabelaPreco_Itens.Cod_Tabela_Preco, ed_PedidoWeb_TabelaPreco_Itens.CODIGO, ed_PedidoWeb_TabelaPreco_Itens.CODIGOPRODUTO, ed_PedidoWeb_TabelaPreco_Itens.DESCRICAO, ed_PedidoWeb_TabelaPreco_Itens.VALOR, ed_PedidoWeb_TabelaPreco_Itens.IPI, ed_PedidoWeb_TabelaPreco_Itens.Flag_Exclusao, ed_PedidoWeb_TabelaPreco_Itens.Ds_Usuario " & _
                                             " FROM ed_PedidoWeb_TabelaPreco_Itens " & _
                                             " WHERE ed_PedidoWeb_TabelaPreco_Itens.Cod_Empresa = " & Cod_Empresa_Pedido_Web & _
                                             " AND Cod_Tabela_Preco = " & cs_Mivorio.Fields("Cod_Tabela_Preco").Value & _
                                             " AND CODIGO = " & cs_Mivorio.Fields("CODIGO").Value

                                    .Open(ds_Sql, , adOpenDynamic, adLockPessimistic)

                                    ds_Sql = String.Empty

                                    ' Same upsert rule as for headers: a new row is added only
                                    ' when no match was found.
                                    If .RecordCount <= 0 Then
                                        .AddNew()
                                    End If

                                    .Fields("Cod_Empresa").Value = Cod_Empresa_Pedido_Web
                                    .Fields("Cod_Tabela_Preco").Value = cs_Mivorio.Fields("Cod_Tabela_Preco").Value
                                    .Fields("CODIGO").Value = cs_Mivorio.Fields("CODIGO").Value
                                    .Fields("CODIGOPRODUTO").Value = cs_Mivorio.Fields("CODIGOPRODUTO").Value
                                    .Fields("DESCRICAO").Value = cs_Mivorio.Fields("DESCRICAO").Value
                                    .Fields("VALOR").Value = cs_Mivorio.Fields("VALOR").Value
                                    .Fields("IPI").Value = cs_Mivorio.Fields("IPI").Value
                                    .Fields("Flag_Exclusao").Value = 0
                                    .Fields("Ds_Usuario").Value = Ds_Usuario_QE

                                    .Update()

                                End With

                                ' This MoveNext sits inside the cs_Mivorio block, so it advances
                                ' the source item list, not the web row that was just updated.
                                .MoveNext()

                            Loop
                        End With

                        ' Counter and bar move once per table, after all of its items have been
                        ' written.
                        Nr_Registro_Atual += 1

                        ProgressBar.Value += 1

                        ' Advances cs_Pedido_Web, the outer list of source price tables.
                        .MoveNext()

                    Loop

                    ' The item recordsets are released here, after the outer loop; the Finally
                    ' block closes the rest.
                    Fechar_Recordset(cs_Pedido_Web_Itens)
                    cs_Pedido_Web_Itens = Nothing

                    cs_Mivorio_Itens.Close()
                    cs_Mivorio_Itens = Nothing

                    ' Forces the bar to full once every table has been processed.
                    ProgressBar.Value = Nr_Registro

                End If
            End With

            ' Reached both after processing and when no price tables were found.
            Variaveis.st_Status.Text = "Tudo pronto"

            Application.DoEvents()

        Catch ex As Exception
            ' Errors go to Trata_Erros with the method name appended and are not rethrown, so the
            ' method returns normally. Rows updated before the failure stay written.
            Trata_Erros(ex.Message & vbNewLine & "Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(cs_Pedido_Web_Itens)
            Fechar_Recordset(cs_Mivorio)
            Fechar_Recordset(cs_Mivorio_Itens)
            Fechar_Recordset(cs_Pedido_Web)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Flag_Exclusao to 1 on web price tables and web items whose source rows no longer exist.
    ''' Rows are never deleted, and rows whose source still exists are left untouched. The variable
    ''' roles differ from Integrar_Tabela_de_Preco: cs_Pedido_Web_Itens and cs_Mivorio_Itens hold
    ''' the web headers and items, while cs_Pedido_Web and cs_Mivorio are existence probes against
    ''' the source tables.
    ''' </summary>
    Private Sub Validar_TabelaPreco_Excluido()
        Dim cs_Pedido_Web = New ADODB.Recordset
        Dim cs_Pedido_Web_Itens = New ADODB.Recordset
        Dim cs_Mivorio = New ADODB.Recordset
        Dim cs_Mivorio_Itens = New ADODB.Recordset
        Try

            Dim ds_Sql As String = String.Empty

            With cs_Pedido_Web
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = adUseClient
            End With

            With cs_Pedido_Web_Itens
                .ActiveConnection = Variaveis.CnBanco_PedidosWeb
                .CursorLocation = adUseClient
            End With

            With cs_Mivorio
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = adUseClient
            End With

            With cs_Mivorio_Itens
                .ActiveConnection = Variaveis.CnBanco_PedidosWeb
                .CursorLocation = adUseClient
            End With

            With cs_Pedido_Web_Itens

                If .State = 1 Then
                    .Close()
                End If

                Variaveis.st_Status.Text = "Agora vou verificar se existe tabela de preço excluida, Aguarde... "

                Application.DoEvents()

                ' Every web header for the current company is checked, including ones already
                ' flagged; those are simply flagged again if still missing.
                ds_Sql = "SELECT ed_PedidoWeb_TabelaPreco.Cod_Empresa, ed_PedidoWeb_TabelaPreco.Cod_Tabela_Preco, ed_PedidoWeb_TabelaPreco.Flag_Exclusao" & _
                               " FROM ed_PedidoWeb_TabelaPreco" & _
                               " WHERE ed_PedidoWeb_TabelaPreco.Cod_Empresa = " & Cod_Empresa_Pedido_Web

                ' Pessimistic locking is needed because Flag_Exclusao is written back through this
                ' same recordset while it is being iterated.
                .Open(ds_Sql, , adOpenDynamic, adLockPessimistic)

                ds_Sql = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        With cs_Pedido_Web
                            If .State = 1 Then
                                .Close()
                            End If

                            Variaveis.st_Status.Text = "Estou pesquisando a Tabela de Preço excluido no Mivorio, Aguarde... "

                            Application.DoEvents()

                            ds_Sql = "SELECT TABELAPRECO.CODIGO" & _
                                     " FROM TABELAPRECO" & _
                                     " WHERE TABELAPRECO.CODIGO = " & cs_Pedido_Web_Itens.Fields("Cod_Tabela_Preco").Value

                            ' Only existence matters here: an empty result means the source table
                            ' was removed.
                            .Open(ds_Sql, , adOpenDynamic, adLockPessimistic)

                            ds_Sql = String.Empty

                            ' Example: a web header with Cod_Tabela_Preco 5 and no TABELAPRECO row
                            ' with CODIGO 5 gets Flag_Exclusao 1, saved immediately through
                            ' Update.
                            If .RecordCount <= 0 Then

                                cs_Pedido_Web_Itens.Fields("Flag_Exclusao").Value = 1
                                cs_Pedido_Web_Itens.Update()

                            End If

                        End With

                        With cs_Mivorio_Itens
                            If .State = 1 Then
                                .Close()
                            End If

                            Variaveis.st_Status.Text = "Estou verificando se existe o item da tabela de preço pra exluir"

                            Application.DoEvents()

                            ' The item check runs for every web header, whether or not the header
                            ' itself was just flagged.
                            ds_Sql = "SELECT ed_PedidoWeb_TabelaPreco_Itens.Cod_Empresa, ed_PedidoWeb_TabelaPreco_Itens.Cod_Tabela_Preco, ed_PedidoWeb_TabelaPreco_Itens.CODIGO, ed_PedidoWeb_TabelaPreco_Itens.Flag_Exclusao " & _
                                     "FROM ed_PedidoWeb_TabelaPreco_Itens " & _
                                     "WHERE ed_PedidoWeb_TabelaPreco_Itens.Cod_Empresa = " & Cod_Empresa_Pedido_Web & _
                                        " AND Cod_Tabela_Preco = " & cs_Pedido_Web_Itens.Fields("Cod_Tabela_Preco").Value

                            .Open(ds_Sql, , adOpenDynamic, adLockPessimistic)

                            ds_Sql = String.Empty

                            If .RecordCount > 0 Then

                                Do While Not .EOF

                                    With cs_Mivorio
                                        If .State = 1 Then
                                            .Close()
                                        End If

                                        Variaveis.st_Status.Text = "Item vou excluir para integrar com o Mivorio"

                                        Application.DoEvents()

                                        ' A web item survives only if TABELAPRECO_ITEM has a row
                                        ' with both the same table code and the same CODIGO. A
                                        ' matching CODIGO under another table does not count.
                                        ds_Sql = "SELECT TABELAPRECO_ITEM.CODIGO" & _
                                                 " FROM TABELAPRECO_ITEM" & _
                                                 " WHERE TABELAPRECO_ITEM.codigoTABELAPRECO = " & cs_Pedido_Web_Itens.Fields("Cod_Tabela_Preco").Value & _
                                                 " AND CODIGO = " & cs_Mivorio_Itens.Fields("CODIGO").Value

                                        .Open(ds_Sql, , adOpenDynamic, adLockPessimistic)

                                        ds_Sql = String.Empty

                                        ' The flag is written to the current web item row and
                                        ' saved at once, before the cursor moves on.
                                        If .RecordCount <= 0 Then
                                            cs_Mivorio_Itens.Fields("Flag_Exclusao").Value = 1
                                            cs_Mivorio_Itens.Update()
                                        End If

                                    End With
                                    ' This MoveNext belongs to cs_Mivorio_Itens, the web item
                                    ' list, after the inner source lookup block has closed.
                                    .MoveNext()

                                Loop
                            End If
                        End With

                        ' Advances cs_Pedido_Web_Itens, the outer list of web headers.
                        .MoveNext()

                    Loop
                End If
            End With
        Catch ex As Exception
            ' As in the integration, a failure ends the scan partway, and flags written before it
            ' remain saved.
            Trata_Erros(ex.Message & vbNewLine & "Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(cs_Mivorio)
            Fechar_Recordset(cs_Mivorio_Itens)
            Fechar_Recordset(cs_Pedido_Web)
            Fechar_Recordset(cs_Pedido_Web_Itens)
        End Try
    End Sub

#End Region

#End Region

#Region " Empresa "

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Shows the hint text through ComFocus when the box gains focus; the same 1 is passed to
        ' SemFocus when it loses focus.
        Call ComFocus(txt_Filial, "Informe o código da filial", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Replaces the typed character with the one whose code NumerosP returns for the original
        ' key code. Any filtering of the input is decided entirely there.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same filial search as the
            ' button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            Dim ds_Sql As String
            Dim cs_Mivorio As ADODB.Recordset
            ' When the box still holds Variaveis.txt_DescCampo, validation is skipped, and the
            ' label and error state are left as they were.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf txt_Filial.Text = "" Then
                Call Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Informe a filial")
                lbl_Filial.Text = ""
                Exit Sub
            End If
            ' Only numeric text reaches the query below, where it is concatenated as the filial
            ' code.
            If IsNumeric(txt_Filial.Text) Then

                Variaveis.st_Status.Text = "Verificando a filial informada, Aguarde..."

                Application.DoEvents()

                cs_Mivorio = New ADODB.Recordset
                With cs_Mivorio
                    .ActiveConnection = Variaveis.CnBanco
                    .CursorLocation = adUseClient

                    ds_Sql = "SELECT Filial.Cod_filial, Filial.Descricao FROM filial WHERE filial.Cod_filial = " & txt_Filial.Text

                    .Open(ds_Sql, , adOpenDynamic, adLockReadOnly)

                    ds_Sql = String.Empty

                    ' An unknown code sets e.Cancel, which keeps focus in the box until a valid,
                    ' empty or non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Filial não cadastrada")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("Descricao").Value
                        ' Passing an empty message clears any error shown earlier for this box.
                        Call Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "")
                    End If
                    .Close()
                    cs_Mivorio = Nothing
                End With

            Else
                ' Non-numeric text skips the lookup: the label and error are cleared and focus may
                ' leave.
                lbl_Filial.Text = ""
                Call Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Variaveis.frm_Nome is set to this form's name plus "_Filial" before Centra_Pesquisa
            ' runs, so the value is already in place when the search form is shown.
            Variaveis.frm_Nome = Me.Name & "_Filial"

            Call Centra_Pesquisa(frm_PesqFilial, "Pesquisa de Filial")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
