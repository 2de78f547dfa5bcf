' Works out the ICMS rate for an item through ordered database lookups and hands it back through a
' ByRef string. Get_Aliquota_ICMS first classifies the client as contributor or exempt from its
' state registration, then lets the CME record force a zero rate. When the client shares the
' branch's state, it tries the material's in-state rate before falling back to rates tied to the
' quote's branch or client state. Codigo_Numerico normalises the codes before they are joined into
' lookup filters. Progress shows on frm_Principal's status bar, and exceptions go to Trata_Erros
' instead of propagating.
Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Al_ICMS is both input and output: each exit path leaves it holding whatever was last
    ''' assigned, or the caller's value if nothing was.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_Lancamento As String, ByVal Cod_CME As String, ByVal Cod_Produto As String, ByVal Cod_Cliente As String, ByRef Al_ICMS As String)

        Try

            ' Verifica se Cod CME é numerico ou maior que zero
            If Not (IsNumeric(Cod_CME)) OrElse CDbl(Cod_CME) <= 0 Then
                Exit Sub
            End If

            Dim Norm_Proc_Fat As Long = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            ' Lets the status text repaint before the lookup that follows blocks the UI thread.
            Application.DoEvents()

            ' A registration of exactly "ISENTO" marks a non-contributor (0); any other value
            ' counts as a contributor (1), which later picks the CME column and the out-of-state
            ' rate column.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Codigo_Numerico(Cod_Cliente), "", "") = "ISENTO" Then
                Norm_Proc_Fat = 0
            Else
                Norm_Proc_Fat = 1
            End If

            ' Verifica CME de produto primeiramente, pois existe regra para contribuinte e nao contribuinte
            If IsNumeric(Cod_CME) Then

                Dim vl_CME_Aliquota As Boolean = False

                If Norm_Proc_Fat = 1 Then
                    vl_CME_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                Else
                    vl_CME_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                End If

                ' Usar aliquota do cme
                If vl_CME_Aliquota = False Then

                    Al_ICMS = 0
                    Exit Sub

                End If

            End If

            ' Verifica se Estado dentro UF Filial.. se sim, pega aliquota da Material
            If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(Cod_Cliente)) Then

                ' Verifica Aliquota ICMS - Material
                ' ------------------------------
                ' Da seguinte ordem deve ser pesquisado:

                ' 1) ICMS - DENTRO DE UF DO PRODUTO    - Regra para o produto
                ' 2) ICMS - DENTRO DE UF DA FILIAL
                ' 3) ICMS - FORA DE UF DA FILIAL

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()

                ' The material's own in-state rate takes priority; only a value of zero or less
                ' falls through to the quote-based lookups.
                Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Codigo_Numerico(Cod_Produto), "", "")

                If CDbl(Al_ICMS) <= 0 Then

                    ' Estado dentro - filial
                    If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(Cod_Cliente)) Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Numerico(Cod_Lancamento), "", "")

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Norm_Proc_Fat = 1 Then

                            ' Contributors outside the branch state get the client state's
                            ' out-of-state rate.
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Numerico(Cod_Lancamento), "", "")

                        Else

                            ' Exempt clients get the client state's in-state rate, as a sale
                            ' inside that state would.
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Numerico(Cod_Lancamento), "", "")

                        End If

                    End If

                End If

            Else ' Estado fora - nao considera regra material

                ' Al_ICMS still holds the caller's value here, so the lookups below run only when
                ' that value is zero or less; a non-numeric value makes CDbl throw into the Catch.
                If CDbl(Al_ICMS) <= 0 Then

                    ' Estado dentro - filial
                    If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(Cod_Cliente)) Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Numerico(Cod_Lancamento), "", "")

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Norm_Proc_Fat = 1 Then

                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Numerico(Cod_Lancamento), "", "")

                        Else

                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & Codigo_Numerico(Cod_Lancamento), "", "")

                        End If

                    End If

                End If

            End If

            ' Set only on the success path; the Catch block does not reset the status text.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Parses with NumberStyles.Integer under the invariant culture, so " 0042 " becomes "42" and
    ''' "-7" stays "-7". Text that is not an integer raises FormatException, and values beyond Long
    ''' raise OverflowException, so only normalised digits reach the concatenated filters.
    ''' </summary>
    Private Shared Function Codigo_Numerico(ByVal Valor As String) As String
        Return Long.Parse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
