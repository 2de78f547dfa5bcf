' Copies active customers from the local database (CnBanco) into the web order database
' (CnBanco_PedidosWeb) and flags web customers that no longer exist locally. Integrar_Clientes
' reads local Cadastro_Cliente rows and upserts each into Cliente, keyed by company and customer
' id, while updating the progress bar, window title and status text. Validar_Clientes_Excluidas
' works the other way: it reads every web customer of the company and sets Excluido to 1 when the
' id is gone locally. Both rely on shared state: the open connections, Cod_Empresa_Pedido_Web and
' the progress counters.
Imports System.Data.SqlClient
Imports FirebirdSql.Data.FirebirdClient
Imports System

Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variaveis"

#End Region

#Region "Classes do Projeto"

#Region "Clientes"

    Private Sub Integrar_Clientes()

        Dim sql As String = ""
        Dim Rst As New ADODB.Recordset
        Dim Rst_Pedido_Web As New ADODB.Recordset

        Try

            sql = String.Empty

            Rst.ActiveConnection = CnBanco
            ' Cursor location 3 is the ADO client-side cursor, which makes RecordCount hold the
            ' real row count used for the progress bar.
            Rst.CursorLocation = 3

            Rst_Pedido_Web.ActiveConnection = CnBanco_PedidosWeb
            Rst_Pedido_Web.CursorLocation = 3

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                If .State = 1 Then .Close()

                st_Status.Text = "Carregando Clientes para Validação..."
                Application.DoEvents()

                ' Index 0 loads every active customer; any other choice keeps only customers
                ' registered on or after txt_DtInicial. Active means Pessoa_Inativa is 0 or null.
                If cmb_Valida_Data_Cliente.SelectedIndex = 0 Then
                    sql = "Select * from Cadastro_Cliente Where Pessoa_Inativa = 0 or Pessoa_Inativa is null"
                Else
                    sql = "Select * from Cadastro_Cliente Where (Pessoa_Inativa = 0 or Pessoa_Inativa is null) and Data_Cadastro >= " & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & ""
                End If

                .Open(sql, , 2, 1, -1)

                sql = String.Empty

                Nr_Registro = .RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Value = 0
                ProgressBar.Maximum = Nr_Registro

                If Nr_Registro > 0 Then

                    Do While Not .EOF

                        ' Percentage shown in the title; for example, record 5 of 20 gives 25.
                        Me.Text = "Integração Pedido Web - [" & Format((Nr_Registro_Atual / Nr_Registro) * 100, "###,##") & "% ]"
                        txt_Processados.Text = "Registros Processados: " & Nr_Registro_Atual & " de " & Nr_Registro & " [ " & !Nome_Cliente.Value

                        Application.DoEvents()

                        If Rst_Pedido_Web.State = 1 Then Rst_Pedido_Web.Close()

                        sql = "Select * from Cliente Where id_Empresa = " & Cod_Empresa_Pedido_Web & " and id_Cliente = " & !id_Cliente.Value

                        ' Lock type 2 is pessimistic, so the fetched web row can be edited and
                        ' saved with Update.
                        Rst_Pedido_Web.Open(sql, , 2, 2, -1)

                        sql = String.Empty

                        'Alterar Registro
                        If Rst_Pedido_Web.RecordCount <= 0 Then Rst_Pedido_Web.AddNew()

                        ' When the lookup found no row, AddNew has just created one. Otherwise
                        ' these assignments overwrite the existing row, which makes the block an
                        ' insert-or-update.
                        Rst_Pedido_Web!id_Empresa.Value = Cod_Empresa_Pedido_Web

                        Rst_Pedido_Web!id_Cliente.Value = !id_Cliente.Value
                        Rst_Pedido_Web!Nome_Cliente.Value = !Nome_Cliente.Value
                        Rst_Pedido_Web!Razao_Social.Value = !Razao_Social.Value
                        Rst_Pedido_Web!CNPJ_CPF.Value = !CNPJ_CPF.Value
                        ' Joins phone and mobile, so "1234" and "5678" become "1234 / 5678".
                        Rst_Pedido_Web!Telefone.Value = !Telefone.Value & " / " & !Celular.Value
                        Rst_Pedido_Web!Arquivo_Foto.Value = !Arquivo_Foto.Value

                        If IsNumeric(!id_Pessoa.Value) Then Rst_Pedido_Web!id_Pessoa.Value = !id_Pessoa.Value Else Rst_Pedido_Web!id_Pessoa.Value = DBNull.Value

                        ' The address is built only when both street and number are non-null;
                        ' otherwise it stores the placeholder text.
                        If (Not IsDBNull(Rst("Numero").Value) And Not IsDBNull(Rst("Endereco_Principal").Value)) Then Rst_Pedido_Web!Endereco.Value = Rst("Endereco_Principal").Value & ", " & Rst("Numero").Value Else Rst_Pedido_Web!Endereco.Value = "NÃO INFORMADO"
                        ' Resetting the flag restores a customer that Validar_Clientes_Excluidas
                        ' marked as deleted if it exists locally again.
                        Rst_Pedido_Web!Excluido.Value = 0

                        If IsNumeric(!id_Cidade.Value) Then Rst_Pedido_Web!id_Cidade.Value = !id_Cidade.Value Else Rst_Pedido_Web!id_Cidade.Value = DBNull.Value

                        Rst_Pedido_Web!Ds_Usuario_Inclusao.Value = Ds_Usuario_QE

                        Rst_Pedido_Web.Update()

                        ' When option 6 is checked, the customer's financial history is also sent,
                        ' once per customer.
                        If ckd_Opcoes.GetItemChecked(6) Then Integrar_Historico_Financeiro(!id_Cliente.Value)

                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        ProgressBar.Value = ProgressBar.Value + 1
                        .MoveNext()
                    Loop

                    Rst_Pedido_Web.Close()
                    Rst_Pedido_Web = Nothing

                End If

            End With

            ' Fills the bar even when no records were found. It is skipped when an error jumps to
            ' the handler.
            ProgressBar.Value = Nr_Registro

        Catch EX As Exception
            ' Any error ends the whole pass at the current record. The report includes the method
            ' name.
            Call Trata_Erros(EX.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Validar_Clientes_Excluidas()

        Dim sql As String = ""
        Dim Rst As New ADODB.Recordset
        Dim Rst_Pedido_Web As New ADODB.Recordset

        Try

            sql = String.Empty

            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = 3

            Rst_Pedido_Web.ActiveConnection = CnBanco_PedidosWeb
            Rst_Pedido_Web.CursorLocation = 3

            With Rst_Pedido_Web

                st_Status.Text = "Validando Clientes Excluidos ..."
                Application.DoEvents()

                If .State = 1 Then .Close()

                ' Loads all web customers of the configured company, whether or not they are
                ' already flagged.
                sql = "Select * from Cliente Where Id_Empresa = " & Cod_Empresa_Pedido_Web

                .Open(sql, , 2, 2, -1)

                sql = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        If Rst.State = 1 Then Rst.Close()

                        st_Status.Text = "Validando Cliente ... "

                        Application.DoEvents()

                        ' Only existence matters here, so just the id is selected.
                        sql = "Select Id_Cliente from Cadastro_Cliente Where Id_Cliente = " & Rst_Pedido_Web!id_Cliente.Value

                        Rst.Open(sql, , 2, 2, -1)

                        sql = String.Empty
                        ' This pass only sets the flag; clearing it happens in Integrar_Clientes.
                        If Rst.RecordCount <= 0 Then
                            Rst_Pedido_Web!Excluido.Value = 1
                            Rst_Pedido_Web.Update()
                        End If

                        .MoveNext()
                    Loop

                End If

            End With
        Catch EX As Exception
            Call Trata_Erros(EX.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#End Region

End Class
