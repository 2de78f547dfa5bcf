' Checks whether selling a quantity of a controlled product to an entity keeps its monthly total
' within a limit, in two parallel functions: one uses the Polícia Federal columns and license
' date, the other the Exército ones. Each reads the entity's CPF/CNPJ and license date, the
' quantity already sold, and the product's four limits. It then picks the PJ or PF columns by
' document length, and the no-license or licensed limit by license state. An excess shows a
' message and returns False. The optional ByRef Nr_Tipo_Verificacao_PF reports which limit the
' sale passed, and the authorization checks decide whether a licensed buyer keeps its full limit.
Imports System.Reflection

Partial Public Module Funcoes

    ''' <summary>
    ''' Returns True when the sale fits, or when the product has no limit row. Returns False on a
    ''' non-numeric product code, an exceeded limit or any error. Nr_Tipo_Verificacao_PF keeps the
    ''' caller's value (1 if omitted) unless X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF
    ''' is on and the sale passes. In that case 0 means it passed the no-license limit, 2 the
    ''' licensed limit, and 3 the no-license limit applied because the product is not authorized for
    ''' a licensed entity.
    ''' </summary>
    Public Function Limite_Venda_Mes(Cod_Entidade As String, _
                                     Cod_Produto As String, _
                                     Nr_Quantidade As String, _
                                     Dt_Emissao As String, _
                                     Optional ByRef Nr_Tipo_Verificacao_PF As Integer = 1) As Boolean

        Try

            Dim SQL As String
            Dim Rst As ADODB.Recordset
            Dim NR_CNPJCPF_X_Entidade As String, DataLicencaPF As String, Qtd_Vendida_X_A_Data As String
            Dim X_NR_LIMITE_VENDA_PF As String, X_NR_LIMITE_VENDA_PF_SEM_LICENCA As String, X_NR_LIMITE_VENDA_X As Boolean

            Dim ProdutoLiberadoLimite = True

            ' Only the product code is validated here; a non-numeric entity code makes CLng throw
            ' below, and the Catch turns that into False.
            If Not IsNumeric(Cod_Produto) Then
                Return False
            End If

            'PEGAR O NUMERO DO CPFCNPJ DA ENTIDADE
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando CNPJ/CPF Entidade."
            System.Windows.Forms.Application.DoEvents()
            NR_CNPJCPF_X_Entidade = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, _
                                                       "", _
                                                       "NR_CPFCNPJ", _
                                                       "TBL_ENTIDADES", _
                                                       "CD_ENTIDADE = " & CLng(Cod_Entidade), _
                                                       "", _
                                                       "")

            'PEGAR A DATA DA LICENCA
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Data Licença PF Entidade."
            System.Windows.Forms.Application.DoEvents()
            ' An empty or non-date value counts as having no license in the checks below.
            DataLicencaPF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, _
                                               "", _
                                               "DT_LICENCA_PF", _
                                               "TBL_ENTIDADES_DADOS_ADICIONAIS", _
                                               "CD_ENTIDADE = " & CLng(Cod_Entidade), _
                                               "", _
                                               "")

            ' Quantity already sold, as returned by Busca_Total_Venda_Mes for product, entity and
            ' emission date. It is later converted with CDbl, so a non-numeric result ends in the
            ' Catch.
            Qtd_Vendida_X_A_Data = Busca_Total_Venda_Mes(Cod_Produto, Cod_Entidade, Dt_Emissao)

            X_NR_LIMITE_VENDA_PF = ""
            X_NR_LIMITE_VENDA_PF_SEM_LICENCA = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Limite de Venda Produto."
            System.Windows.Forms.Application.DoEvents()

            'PEGAR O LIMITE DO PRODUTO
            If 1 = 1 Then

                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT NR_LIMITE_VENDA_PJ, NR_LIMITE_VENDA_PF, NR_LIMITE_VENDA_PJ_SEM_LICENCA, NR_LIMITE_VENDA_PF_SEM_LICENCA" & _
                      " FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS" & _
                      " WHERE CD_MATERIAL = " & Cod_Produto
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, "", 0, Rst, SQL)
                SQL = String.Empty

                ' No TBL_MATERIAIS_DADOS_ADICIONAIS row for the product means no limit is checked:
                ' the result stays True and Nr_Tipo_Verificacao_PF is left untouched.
                If Rst.RecordCount > 0 Then

                    ' A CNPJ written with its punctuation is 18 characters long, so 18 or more
                    ' selects the PJ columns, and anything shorter, including an empty document,
                    ' selects the PF ones. Both land in the same two variables.
                    If Len(NR_CNPJCPF_X_Entidade) >= 18 Then
                        X_NR_LIMITE_VENDA_PF = Rst("NR_LIMITE_VENDA_PJ").Value
                        X_NR_LIMITE_VENDA_PF_SEM_LICENCA = Rst("NR_LIMITE_VENDA_PJ_SEM_LICENCA").Value
                    Else
                        X_NR_LIMITE_VENDA_PF_SEM_LICENCA = Rst("NR_LIMITE_VENDA_PF_SEM_LICENCA").Value
                        X_NR_LIMITE_VENDA_PF = Rst("NR_LIMITE_VENDA_PF").Value
                    End If

                    ' With the flag on, a license that expired before the emission date counts as
                    ' absent. Example: license date 31/03 with emission 05/04 clears the date,
                    ' sending the sale to the no-license branch. With the flag off, an expired
                    ' date still counts as a license.
                    If X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = True Then
                        If IsDate(DataLicencaPF) = True Then
                            If CDate(Dt_Emissao) > CDate(DataLicencaPF) Then
                                DataLicencaPF = ""
                            End If
                        End If
                    End If

                    ' The no-license limit applies only when it is positive and there is no valid
                    ' license. A zero no-license limit sends even unlicensed entities to the other
                    ' branch and its licensed limit.
                    If X_NR_LIMITE_VENDA_PF_SEM_LICENCA > 0 AndAlso IsDate(DataLicencaPF) = False Then

                        ' Example: 40 already sold plus 15 requested gives 55, above a no-license
                        ' limit of 50, so the message shows and the sale is refused.
                        If (CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade)) > CDbl(X_NR_LIMITE_VENDA_PF_SEM_LICENCA) Then
                            MsgBox("LIMITE DE VENDA MENSAL (SEM LICENÇA) ULTRAPASSADO PARA O CLIENTE ATUAL!" & vbCrLf & vbCrLf & _
                                   "Limite Mensal de Venda: " & X_NR_LIMITE_VENDA_PF_SEM_LICENCA & vbCrLf & _
                                   "Quantidade Vendida no Mês: " & Qtd_Vendida_X_A_Data & vbCrLf & _
                                   "Quantidade Solicitada: " & Nr_Quantidade & vbCrLf & _
                                   "TOTAL : " & Format(CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ProdutoLiberadoLimite = False
                        End If

                        ' 0 is reported only when the sale passed under the no-license limit.
                        If X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = True Then
                            If ProdutoLiberadoLimite = True Then
                                Nr_Tipo_Verificacao_PF = 0
                            End If
                        End If

                    Else

                        ' True marks that the licensed limit is in force; it turns False only when
                        ' that limit is swapped for the no-license one below.
                        X_NR_LIMITE_VENDA_X = True

                        If X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = True Then
                            ' A licensed entity whose product is missing from its PF authorization
                            ' list falls back to the no-license limit. If that limit is 0, any
                            ' positive quantity exceeds it.
                            If Verifica_Produto_Autorizados_PF(Cod_Entidade, Cod_Produto) = False Then
                                X_NR_LIMITE_VENDA_PF = X_NR_LIMITE_VENDA_PF_SEM_LICENCA
                                X_NR_LIMITE_VENDA_X = False
                            End If
                        End If

                        ' Example: licensed limit 100, 70 sold and 20 requested gives 90, which
                        ' passes and, with the flag on, sets Nr_Tipo_Verificacao_PF to 2.
                        If (CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade)) > CDbl(X_NR_LIMITE_VENDA_PF) Then
                            MsgBox("LIMITE DE VENDA MENSAL ULTRAPASSADO PARA O CLIENTE ATUAL!" & vbCrLf & vbCrLf & _
                                   "Limite Mensal de Venda: " & X_NR_LIMITE_VENDA_PF & vbCrLf & _
                                   "Quantidade Vendida no Mês: " & Qtd_Vendida_X_A_Data & vbCrLf & _
                                   "Quantidade Solicitada: " & Nr_Quantidade & vbCrLf & _
                                   "TOTAL : " & Format(CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ProdutoLiberadoLimite = False
                        End If

                        If X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = True Then
                            If ProdutoLiberadoLimite = True Then
                                If X_NR_LIMITE_VENDA_X = True Then
                                    Nr_Tipo_Verificacao_PF = 2
                                Else
                                    Nr_Tipo_Verificacao_PF = 3
                                End If
                            End If
                        End If

                    End If

                End If

                Rst.Close()
                Rst = Nothing

                ' The status text is reset only on this path; an error leaves the last "Aguarde"
                ' message showing.
                frm_Principal.st_Status.Text = "Pronto."

            End If

            Return ProdutoLiberadoLimite

        Catch ex As Exception
            ' Any failure, including bad conversions of codes, dates or quantities, refuses the
            ' sale.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same flow as Limite_Venda_Mes, using the Exército limit columns,
    ''' DT_VALIDADE_LICENCA_EXERCITO as the license date, and VerificaProdutoAutorizadoExercito as
    ''' the authorization check. xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito is the
    ''' switch, and it reaches further here than the PF flag does in Limite_Venda_Mes.
    ''' </summary>
    Public Function LimiteVendaMesExercito(Cod_Entidade As String, _
                                           Cod_Produto As String, _
                                           Nr_Quantidade As String, _
                                           Dt_Emissao As String, _
                                           Optional ByRef Nr_Tipo_Verificacao_PF As Integer = 1) As Boolean

        Try

            Dim SQL As String
            Dim Rst As ADODB.Recordset
            Dim NR_CNPJCPF_X_Entidade As String, DataLicencaPF As String
            Dim Qtd_Vendida_X_A_Data As String
            Dim X_NR_LIMITE_VENDA_PF As String
            Dim X_NR_LIMITE_VENDA_PF_SEM_LICENCA As String, X_NR_LIMITE_VENDA_X As Boolean

            Dim ProdutoLiberadoLimite = True

            If Not IsNumeric(Cod_Produto) Then
                Return False
            End If

            'PEGAR O NUMERO DO CPFCNPJ DA ENTIDADE
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando CNPJ/CPF Entidade."
            System.Windows.Forms.Application.DoEvents()
            NR_CNPJCPF_X_Entidade = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, _
                                                       "", _
                                                       "NR_CPFCNPJ", _
                                                       "TBL_ENTIDADES", _
                                                       "CD_ENTIDADE = " & CLng(Cod_Entidade), _
                                                       "", _
                                                       "")

            'PEGAR O NUMERO DA DATA DO VENCIMENTO DA LICENCA DA ENTIDADE
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Data Licença PF Entidade."
            System.Windows.Forms.Application.DoEvents()
            DataLicencaPF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, _
                                               "", _
                                               "DT_VALIDADE_LICENCA_EXERCITO", _
                                               "TBL_ENTIDADES_DADOS_ADICIONAIS", _
                                               "CD_ENTIDADE = " & CLng(Cod_Entidade), _
                                               "", _
                                               "")

            ' With the switch off, no entity counts as licensed: a positive no-license limit
            ' always applies, and a zero one leads to the licensed columns. Limite_Venda_Mes keeps
            ' the license date when its flag is off.
            If xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito = False Then
                DataLicencaPF = ""
            End If

            ' Quantity already sold for this product and entity, converted with CDbl in each
            ' comparison below.
            Qtd_Vendida_X_A_Data = Busca_Total_Venda_Mes(Cod_Produto, CLng(Cod_Entidade), Dt_Emissao)

            X_NR_LIMITE_VENDA_PF = ""
            X_NR_LIMITE_VENDA_PF_SEM_LICENCA = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Limite de Venda Produto."
            System.Windows.Forms.Application.DoEvents()

            'PEGAR O LIMITE DO PRODUTO
            If 1 = 1 Then

                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT NR_LIMITE_VENDA_PJ_EXERCITO, NR_LIMITE_VENDA_PF_EXERCITO, NR_LIMITE_VENDA_PJ_SEM_LICENCA_EXERCITO, NR_LIMITE_VENDA_PF_SEM_LICENCA_EXERCITO" & _
                        " FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS" & _
                        " WHERE CD_MATERIAL = " & Cod_Produto
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, "", 0, Rst, SQL)
                SQL = String.Empty

                ' No limit row for the product leaves the result True and Nr_Tipo_Verificacao_PF
                ' unchanged.
                If Rst.RecordCount > 0 Then

                    ' Same document-length rule as the PF check: 18 or more characters selects the
                    ' PJ Exército columns.
                    If Len(NR_CNPJCPF_X_Entidade) >= 18 Then
                        X_NR_LIMITE_VENDA_PF = Rst("NR_LIMITE_VENDA_PJ_EXERCITO").Value
                        X_NR_LIMITE_VENDA_PF_SEM_LICENCA = Rst("NR_LIMITE_VENDA_PJ_SEM_LICENCA_EXERCITO").Value
                    Else
                        X_NR_LIMITE_VENDA_PF_SEM_LICENCA = Rst("NR_LIMITE_VENDA_PF_SEM_LICENCA_EXERCITO").Value
                        X_NR_LIMITE_VENDA_PF = Rst("NR_LIMITE_VENDA_PF_EXERCITO").Value
                    End If

                    ' An expired license counts as absent. This can only change anything with the
                    ' switch on, since with it off the date is already cleared.
                    If xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito Then

                        If IsDate(DataLicencaPF) Then
                            If CDate(Dt_Emissao) > CDate(DataLicencaPF) Then
                                DataLicencaPF = ""
                            End If
                        End If

                    End If

                    ' Example: no license, no-license limit 30, 25 sold and 10 requested gives 35,
                    ' which exceeds 30, so the sale is refused.
                    If X_NR_LIMITE_VENDA_PF_SEM_LICENCA > 0 AndAlso IsDate(DataLicencaPF) = False Then

                        If (CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade)) > CDbl(X_NR_LIMITE_VENDA_PF_SEM_LICENCA) Then
                            MsgBox("LIMITE DE VENDA MENSAL (SEM LICENÇA) ULTRAPASSADO PARA O CLIENTE ATUAL!" & vbCrLf & vbCrLf & _
                                   "Limite Mensal de Venda: " & X_NR_LIMITE_VENDA_PF_SEM_LICENCA & vbCrLf & _
                                   "Quantidade Vendida no Mês: " & Qtd_Vendida_X_A_Data & vbCrLf & _
                                   "Quantidade Solicitada: " & Nr_Quantidade & vbCrLf & _
                                   "TOTAL : " & Format(CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ProdutoLiberadoLimite = False
                        End If

                        ' 0 is reported only when the sale passed under the no-license limit.
                        If xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito Then
                            If ProdutoLiberadoLimite Then
                                Nr_Tipo_Verificacao_PF = 0
                            End If
                        End If

                    Else

                        ' True marks the licensed limit as in force until the authorization check
                        ' below replaces it.
                        X_NR_LIMITE_VENDA_X = True

                        If xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito Then
                            ' A licensed entity without this product in its Exército authorization
                            ' list is held to the no-license limit, and a zero value there blocks
                            ' any positive quantity.
                            If Not VerificaProdutoAutorizadoExercito(Cod_Entidade, Cod_Produto) Then
                                X_NR_LIMITE_VENDA_PF = X_NR_LIMITE_VENDA_PF_SEM_LICENCA
                                X_NR_LIMITE_VENDA_X = False
                            End If
                        End If

                        ' Example: licensed limit 200, 150 sold and 60 requested gives 210, which
                        ' exceeds 200, so the message shows and False is returned.
                        If (CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade)) > CDbl(X_NR_LIMITE_VENDA_PF) Then
                            MsgBox("LIMITE DE VENDA MENSAL ULTRAPASSADO PARA O CLIENTE ATUAL!" & vbCrLf & vbCrLf & _
                                   "Limite Mensal de Venda: " & X_NR_LIMITE_VENDA_PF & vbCrLf & _
                                   "Quantidade Vendida no Mês: " & Qtd_Vendida_X_A_Data & vbCrLf & _
                                   "Quantidade Solicitada: " & Nr_Quantidade & vbCrLf & _
                                   "TOTAL : " & Format(CDbl(Qtd_Vendida_X_A_Data) + CDbl(Nr_Quantidade), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ProdutoLiberadoLimite = False
                        End If

                        ' 2 means the sale passed the licensed limit; 3 means it passed the
                        ' no-license limit used as a fallback for an unauthorized product.
                        If xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito Then
                            If ProdutoLiberadoLimite Then
                                If X_NR_LIMITE_VENDA_X = True Then
                                    Nr_Tipo_Verificacao_PF = 2
                                Else
                                    Nr_Tipo_Verificacao_PF = 3
                                End If
                            End If
                        End If

                    End If

                End If

                Rst.Close()
                Rst = Nothing

                ' Reached only when no error occurred, so a failure leaves the last progress text
                ' in the status bar.
                frm_Principal.st_Status.Text = "Pronto."

            End If

            Return ProdutoLiberadoLimite

        Catch ex As Exception
            ' Any failure refuses the sale, whatever checks had already passed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
            Return False
        End Try

    End Function

End Module
