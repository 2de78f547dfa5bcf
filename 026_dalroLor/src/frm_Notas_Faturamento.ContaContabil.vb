' Finds the ledger account code for the invoice's customer. It first reads the customer's tax id
' from the entities table. If the company generates accounts automatically, it searches the chart
' of accounts: by exact tax id, or by the id's first ten characters when the company uses the
' head-office account. Otherwise it reads the account linked to the entity in a view. The result
' is the account code as text, or an empty string when nothing matches or an error occurs.
Imports ADODB
Imports System.Security.Cryptography
Imports WindowsApplication2.Empresas
Imports dalroLor.My.Resources
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoEmpresarial.Business.Banco
Imports Mivorio.Empresarial.Entities.SqlServer
Imports AutoMapper

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Function Busca_Conta_Contabil() As String
        Dim Conta_Ctb_Cliente As String = ""
        Dim Cnpj_Cpf_Cliente As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ/CPF do Cliente."
            Application.DoEvents()
            ' Parsing with the invariant culture and writing the number back normalises the field,
            ' so " 0042 " becomes "42" for the SQL. A blank or non-numeric customer field throws,
            ' and the catch then returns "".
            Dim Cd_Entidade As String = Long.Parse(txt_Cliente.Text.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
            Cnpj_Cpf_Cliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, _
                                                  "NR_CPFCNPJ", _
                                                  "TBL_ENTIDADES", _
                                                  "CD_ENTIDADE = " & Cd_Entidade, _
                                                  "", _
                                                  "")
            Dim Rst_Conta As New ADODB.Recordset
            Dim Str_SQL As String = ""
            With Rst_Conta
                .ActiveConnection = CnBanco
                ' A client-side cursor is needed for the RecordCount checks made after each query.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                Application.DoEvents()
                ' The field value is converted implicitly to Boolean. When it is set, the search
                ' below uses only a prefix of the tax id.
                Dim _UsaContaMatriz As Boolean = Busca_Campo_Tabela(
                System.Reflection.MethodBase.GetCurrentMethod.Name,
                Me.Name,
                "X_USA_CONTA_CTB_MATRIZ_FILIAL",
                "TBL_EMPRESAS",
                "CD_EMPRESA = " & Codigo_Empresa,
                "",
                "")
                ' Without a tax id there is nothing to match by prefix, so no account is returned.
                If _UsaContaMatriz AndAlso Trim(Cnpj_Cpf_Cliente) = "" Then
                    Return ""
                End If
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil do Cliente."
                Application.DoEvents()
                With Rst_Conta
                    ' A State of 1 means open; the recordset is closed before it is reused for the
                    ' next query.
                    If .State = 1 Then
                        .Close()
                    End If

                    If _UsaContaMatriz Then
                        ' Takes the first ten characters of the tax id exactly as stored and
                        ' matches them anywhere in the account's id with LIKE. Only X_ATRIBUTO = 1
                        ' accounts of this company are searched, and single quotes are doubled so
                        ' the literal stays intact.
                        Str_SQL = "SELECT CD_CONTA, DS_CONTA " & _
                                     "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                     "WHERE (NR_CPFCNPJ Like '%" & Replace(Mid(Cnpj_Cpf_Cliente, 1, 10), "'", "''") & "%') AND (X_ATRIBUTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"


                    Else
                        ' Exact comparison against the full stored tax id, under the same
                        ' attribute and company filters.
                        Str_SQL = "SELECT CD_CONTA, DS_CONTA " & _
                                     "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                     "WHERE (NR_CPFCNPJ = '" & Replace(Cnpj_Cpf_Cliente, "'", "''") & "') AND (X_ATRIBUTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"


                    End If
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Conta, Str_SQL)
                    Str_SQL = String.Empty
                    ' When several accounts match, the first row returned is used.
                    If .RecordCount > 0 Then
                        Conta_Ctb_Cliente = CStr(.Fields("CD_CONTA").Value)
                    End If
                    .Close()
                End With
                Rst_Conta = Nothing
            Else
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Vinculado do Cliente."
                Application.DoEvents()
                With Rst_Conta
                    If .State = 1 Then
                        .Close()
                    End If
                    Str_SQL = "SELECT * " & _
                                "FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS " & _
                                "WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Conta, Str_SQL)
                    Str_SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' A null or non-numeric linked account leaves the result empty rather than
                        ' returning a non-code value.
                        If IsNumeric(.Fields("CD_CONTA_CTB_CLI").Value) Then
                            Conta_Ctb_Cliente = CStr(.Fields("CD_CONTA_CTB_CLI").Value)
                        End If
                    End If
                    .Close()
                End With
                Rst_Conta = Nothing
            End If
            Busca_Conta_Contabil = Conta_Ctb_Cliente
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' On error the caller gets whatever had been found before the failure, normally "".
            Busca_Conta_Contabil = Conta_Ctb_Cliente
        End Try
    End Function
End Class
