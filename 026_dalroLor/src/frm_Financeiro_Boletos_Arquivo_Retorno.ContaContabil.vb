' Finds the ledger account of an entity. Busca_Conta_Contabil takes one of two paths, depending on
' whether the company generates ledger accounts automatically. With that setting it searches the
' chart of accounts by the entity's CPF/CNPJ. Otherwise it reads the account from the entity's
' account view. The first matching row wins, and when nothing matches or an exception is caught
' the function ends without a Return, so it yields 0.
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    Private Function Busca_Conta_Contabil(ByVal Cd_Entidade As Long, Optional ByVal X_Fornecedor As Boolean = False) As Long

        Try

            Dim Sql As String = ""
            Dim i As Boolean = False

            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                System.Windows.Forms.Application.DoEvents()

                ' The company's X_USA_CONTA_CTB_MATRIZ_FILIAL flag decides between the partial and
                ' the exact document match below.
                i = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")

                Dim RsConta_Contabil As New Recordset

                ' A client-side cursor makes RecordCount an actual row count, which the emptiness
                ' check further down depends on.
                With RsConta_Contabil
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If i = True Then
                    ' Partial match: the chart account's NR_CPFCNPJ only has to contain the first
                    ' ten characters of the entity's document. For example, '12345678000190'
                    ' searches for '1234567800', and any account holding that text qualifies.
                    Sql = "SELECT CD_CONTA" & _
                        ", DS_CONTA" & _
                        " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                        " WHERE (NR_CPFCNPJ Like '%" & Mid(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", ""), 1, 10) & "%')" & _
                        " AND (X_ATRIBUTO=1)" & _
                        " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                Else
                    ' Exact match on the entity's full document. Both branches also require
                    ' X_ATRIBUTO = 1 and the current company.
                    Sql = "SELECT CD_CONTA" & _
                        ", DS_CONTA" & _
                        " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                        " WHERE (NR_CPFCNPJ = '" & Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", "") & "')" & _
                        " AND (X_ATRIBUTO=1)" & _
                        " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsConta_Contabil, Sql)

                Sql = String.Empty

                With RsConta_Contabil
                    If .RecordCount > 0 Then
                        ' When several accounts match, only the first row's CD_CONTA is returned.
                        Return .Fields("CD_CONTA").Value
                    End If
                    .Close()
                End With

                RsConta_Contabil = Nothing

            Else

                Dim RsContas_Contabeis As New Recordset

                With RsContas_Contabeis
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Without automatic accounts, the account is taken from CD_CONTA_CTB_CLI of the
                ' entity's row in SEL_ENTIDADES_CONTA_CONTABEIS.
                Sql = "SELECT *" & _
                    " FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS" & _
                    " WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsContas_Contabeis, Sql)

                Sql = String.Empty

                With RsContas_Contabeis
                    If .RecordCount > 0 Then
                        Return .Fields("CD_CONTA_CTB_CLI").Value
                    End If
                    .Close()
                End With

                RsContas_Contabeis = Nothing

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

End Class
