' Looks up the unit price of an order item in customer and branch price tables, checks the current
' user's status and group permissions, and validates equipment and carteira codes against the
' lists authorised for an entity. Most functions build SQL text from their arguments and the
' module-wide codes (Codigo_Filial, Codigo_Empresa, Codigo_Usuario). They open an ADODB
' client-side recordset on the shared ConexaoBd.CnBanco connection, read it, and close it before
' returning. The authorisation checks follow one pattern: load the entity's list, treat an empty
' list as no restriction, and otherwise apply an ADO Filter for the typed code. Errors go to
' Trata_Erros, and the price functions then fall back to a price they were given.
Imports ADODB
Imports System.Text
Imports System.Data.SqlClient
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities


Partial Public Module Funcoes

    ''' <summary>
    ''' Returns a price as text. It starts from the catalog price and replaces it only with a
    ''' positive VL_UNITARIO from the customer's price table. It tries a row tied to the payment
    ''' form or carteira first, then the generic row where both are NULL. Example: catalog 10 and a
    ''' payment-form row at 12 returns 12; no such row but a generic row at 11 returns 11; neither
    ''' returns 10.
    ''' </summary>
    Public Function Get_Tabela_Preco_Pedido(Cd_Material As String, Cod_Cliente As String, Vl_Unitario_Cadastro As String, Cod_FrPgto As String, Cod_Carteira As String) As String
        'metodo para pesquisar tabela de preco, cliente posui um preco padrão se nao brica não vende, nao deve existir
        'execeções, aqui implementamos a regra de prioridade para preços especiais de um produto para uma carteira ou forma pagamento
        Dim Vl_Unitario As String = Vl_Unitario_Cadastro
        Try
            ' A non-numeric material code ends the function before any query, leaving the String
            ' result at its default Nothing.
            If Not IsNumeric(Cd_Material) Then Exit Function
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim RsAux As New ADODB.Recordset
            Dim Strsql As String = ""


            '***SELECAO PADRAO DO PRECO DO PRODUTO
            With RsAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' CLng throws on a non-numeric client code, and the Catch then returns the catalog
                ' price.
                Strsql = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(Cod_Cliente)
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsAux, Strsql)
                Strsql = String.Empty
                'verirfica se existe uma entidade preco padrao por filial
                If .RecordCount > 0 Then
                    ' The entity's own table takes priority. Only when its CD_TABELA_PRECO is not
                    ' a number is the branch/company default for this entity loaded, into the same
                    ' recordset.
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()

                        Strsql = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial _
                                 & " And CD_EMPRESA = " & Codigo_Empresa _
                                 & " And CD_ENTIDADE = " & CLng(Cod_Cliente)
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsAux, Strsql)
                        Strsql = String.Empty
                    End If

                End If

                ' This test reads whichever of the two queries is open. If the entity row was
                ' missing, both item lookups are skipped and the catalog price stands.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        Dim CodTabelaPadrao As Long
                        CodTabelaPadrao = .Fields("CD_TABELA_PRECO").Value
                        '*** essa selecao nao satisfaz por que o produto esta nesta tabela de precos mas com uma unica excesao de acordo com a carteira/forma_pagamento
                        '***EXCESAO DE ACORDO COM A CARTEIRA / FORMA_PAGTO
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()
                        .Close()
                        ' A match on either the payment form or the carteira qualifies. With no
                        ' ORDER BY, when both exist the first row returned is the one used.
                        Strsql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS " _
                               & "WHERE CD_TABELA_PRECO = " & CodTabelaPadrao _
                               & " And CD_MATERIAL = " & Cd_Material _
                               & " And (CD_FORMA_PAGAMENTO = " & CLng(Cod_FrPgto) _
                               & " Or CD_CARTEIRA = " & CLng(Cod_Carteira) & ")"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsAux, Strsql)
                        Strsql = String.Empty
                        If .RecordCount > 0 Then
                            ' A zero or negative table price is ignored, so the catalog price is
                            ' kept.
                            If .Fields("VL_UNITARIO").Value > 0 Then
                                Vl_Unitario = .Fields("VL_UNITARIO").Value
                            End If
                        Else
                            ' This is reached only when no payment-form or carteira row exists at
                            ' all. A matching row with a zero price does not fall through to the
                            ' generic row.
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            Application.DoEvents()
                            .Close()
                            ' The generic row is the one with neither a payment form nor a
                            ' carteira set.
                            Strsql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS " _
                               & "WHERE CD_TABELA_PRECO = " & CodTabelaPadrao _
                               & " And CD_MATERIAL = " & Cd_Material _
                               & " And CD_FORMA_PAGAMENTO Is NULL And CD_CARTEIRA Is NULL"
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsAux, Strsql)
                            Strsql = String.Empty
                            If .RecordCount > 0 Then
                                If .Fields("VL_UNITARIO").Value > 0 Then
                                    Vl_Unitario = .Fields("VL_UNITARIO").Value
                                End If
                            End If
                        End If
                    End If
                End If
                .Close()
            End With
            RsAux = Nothing
            Get_Tabela_Preco_Pedido = Vl_Unitario
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            ' On error this returns Vl_Unitario as it stood, which is already the table price if
            ' the failure came after it was set.
            Get_Tabela_Preco_Pedido = Vl_Unitario
        End Try
    End Function

    ''' <summary>
    ''' Returns a branch price from SEL_TABELA_PRECOS_FILIAL_PESQUISA for this branch, company and
    ''' material. It sets the ByRef Cod_Tabela to the table the price came from and leaves it
    ''' untouched whenever the catalog price is returned. The optional tela lets one screen opt out
    ''' of the lookup made when no payment form is given.
    ''' </summary>
    Public Function Get_Tabela_Preco_Filial(Cd_Material As String, Vl_Unitario_Cadastro As String,
                                            ByRef Cod_Tabela As String, Cod_Forma_Pagamento As String,
                                            Dt_Emissao As String, Optional tela As String = "") As String
        Dim Vl_Unitario As String = Nothing
        Dim RsAux As Recordset
        Dim Strsql As String

        Try
            ' When the catalog value is not numeric or the material is empty, this returns the
            ' literal "0,00" (comma decimal) rather than the catalog value.
            If IsNumeric(Vl_Unitario_Cadastro) = False Then Get_Tabela_Preco_Filial = "0,00" : Exit Function
            If (Cd_Material = "") Then Get_Tabela_Preco_Filial = "0,00" : Exit Function

            RsAux = New ADODB.Recordset
            Strsql = ""
            Vl_Unitario = Vl_Unitario_Cadastro    'Nossa base
            With RsAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                'primeiro verifica se existe uma tabela de preco somente para esta filial
                If IsNumeric(Cod_Forma_Pagamento) Then
                    ' A fresh recordset is closed, so the state check avoids calling Close on one
                    ' that was never opened.
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    Strsql = "SELECT CD_MOEDA, CD_TABELA_PRECO, VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL_PESQUISA " _
                           & "WHERE " _
                          & "(CD_FILIAL = " & Codigo_Filial & ") And " _
                          & "(CD_EMPRESA = " & Codigo_Empresa & ") And " _
                        & "(CD_MATERIAL = " & CLng(Cd_Material) & ") And (VL_UNITARIO > 0) " _
                        & "And (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ")"
                    ' Open is retried for as long as Get_DeadLock returns True for the error. When
                    ' it returns False, the loop exits with the recordset still closed, the next
                    ' RecordCount read raises, and the outer Catch returns the catalog price.
                    Do
                        Try
                            .Open(Strsql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ex As Exception
                            If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", ex.Message & vbNewLine & "Comando " & Strsql) Then Exit Do
                        End Try
                    Loop
                    Strsql = String.Empty
                    If RsAux.RecordCount > 0 Then
                        If RsAux.Fields("VL_UNITARIO").Value > 0 Then
                            Vl_Unitario = RsAux.Fields("VL_UNITARIO").Value
                            Cod_Tabela = RsAux.Fields("CD_TABELA_PRECO").Value

                            If IsNumeric(RsAux.Fields("CD_MOEDA").Value) Then
                                ' When the row carries a numeric currency code, the price and the
                                ' emission date are passed to Get_Cotacao_Moeda_Tabela_Preco
                                ' together with that code.
                                Get_Cotacao_Moeda_Tabela_Preco(RsAux.Fields("CD_MOEDA").Value, Dt_Emissao, Vl_Unitario)
                            End If
                        End If
                    Else
                        If .State = ObjectStateEnum.adStateOpen Then .Close()
                        ' This fallback drops the payment-form condition, so a price set for any
                        ' payment form in the branch table is accepted.
                        Strsql = "SELECT CD_MOEDA, CD_TABELA_PRECO, VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL_PESQUISA " _
                             & "WHERE " _
                            & "(CD_FILIAL = " & Codigo_Filial & ") And " _
                            & "(CD_EMPRESA = " & Codigo_Empresa & ") And " _
                            & "(VL_UNITARIO > 0) And " _
                            & "(CD_MATERIAL = " & CLng(Cd_Material) & ")"
                        Do
                            Try
                                .Open(Strsql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                                Exit Do
                            Catch ex As Exception
                                If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", ex.Message & vbNewLine & "Comando " & Strsql) Then Exit Do
                            End Try
                        Loop
                        Strsql = String.Empty
                        If RsAux.RecordCount > 0 Then
                            If RsAux.Fields("VL_UNITARIO").Value > 0 Then
                                Vl_Unitario = RsAux.Fields("VL_UNITARIO").Value
                                Cod_Tabela = RsAux.Fields("CD_TABELA_PRECO").Value
                                If IsNumeric(RsAux.Fields("CD_MOEDA").Value) Then
                                    Get_Cotacao_Moeda_Tabela_Preco(RsAux.Fields("CD_MOEDA").Value, Dt_Emissao, Vl_Unitario)
                                End If
                            End If
                        Else
                            ' With no branch price at all, the catalog price is returned.
                            Vl_Unitario = Vl_Unitario_Cadastro
                        End If
                    End If
                Else
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    ' This query selects no CD_MOEDA, so prices found here never go through the
                    ' currency quote.
                    Strsql = "SELECT CD_TABELA_PRECO, VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL_PESQUISA " _
                           & "WHERE " _
                            & "(CD_FILIAL = " & Codigo_Filial & ") And " _
                            & "(CD_EMPRESA = " & Codigo_Empresa & ") And " _
                          & "(CD_MATERIAL = " & CLng(Cd_Material) & ") And (VL_UNITARIO > 0)"
                    Do
                        Try
                            .Open(Strsql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ex As Exception
                            If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", ex.Message & vbNewLine & "Comando " & Strsql) Then Exit Do
                        End Try
                    Loop
                    Strsql = String.Empty
                    ' For the frm_Outras_Notas_Itens screen the table price is not used, and the
                    ' catalog value is returned even when a row exists.
                    If RsAux.RecordCount > 0 And tela <> "frm_Outras_Notas_Itens" Then
                        If RsAux.Fields("VL_UNITARIO").Value > 0 Then
                            Vl_Unitario = RsAux.Fields("VL_UNITARIO").Value
                            Cod_Tabela = RsAux.Fields("CD_TABELA_PRECO").Value
                        End If
                    Else
                        Vl_Unitario = Vl_Unitario_Cadastro
                    End If
                End If
                .Close()
            End With
            RsAux = Nothing
            Get_Tabela_Preco_Filial = Vl_Unitario
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            ' Unlike Get_Tabela_Preco_Pedido, the error path returns the original catalog value
            ' and discards any table price already found.
            Get_Tabela_Preco_Filial = Vl_Unitario_Cadastro
        End Try
    End Function

    ''' <summary>
    ''' Decides whether the current user may move to Cod_Status by reading that user's rows in
    ''' TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO. A user with no rows is unrestricted. Example: a user
    ''' with rows 10 and 20 gets True for "20" and False for "30"; a user with no rows gets True for
    ''' any status.
    ''' </summary>
    Public Function Get_Permissao_Status(Cod_Status As String) As Boolean
        'pesquisa se o usuario tem permissao para avancar para o status
        Dim RsAux As Recordset
        Dim Strsql As String
        ' A non-numeric status is allowed without a query.
        If IsNumeric(Cod_Status) = False Then
            Get_Permissao_Status = True : Exit Function
        End If

        Try
            RsAux = New ADODB.Recordset
            Strsql = ""
            Dim Rtn As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Permissão Status Usuário."
            Application.DoEvents()
            With RsAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Strsql = "SELECT CD_STATUS FROM DBO.TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO WHERE (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsAux, Strsql)
                Strsql = String.Empty
                If .RecordCount > 0 Then
                    ' The ADO Filter narrows the rows already loaded, so the RecordCount that
                    ' follows counts only matches.
                    .Filter = "CD_STATUS = " & Cod_Status
                    If .RecordCount > 0 Then
                        Rtn = True
                    Else
                        Rtn = False
                    End If
                Else
                    Rtn = True
                End If

                .Close()

            End With
            RsAux = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Get_Permissao_Status = Rtn
        Catch ex As Exception
            ' The error path assigns no result, so the function returns False and the status bar
            ' is not reset to "Pronto.".
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Loads the current user's group row, joined through TBL_USUARIOS, into a DataSet table named
    ''' TBL_USUARIOS_GRUPO using viewModel.GetDataSet.
    ''' </summary>
    Public Function GetPermissoesGrupo() As DataSet
        Try
            Dim sql As New StringBuilder

            ' The ISNULL aliases give both maximum financial-discount columns a default of 0. The
            ' * that follows also returns the raw columns, so those names appear twice, with the
            ' defaulted copies first.
            sql.Append("SELECT ISNULL(TBL_USUARIOS_GRUPO.VL_MAXIMO_DESCONTO_FINANCEIRO, 0) AS VL_MAXIMO_DESCONTO_FINANCEIRO, ISNULL(TBL_USUARIOS_GRUPO.PR_MAXIMO_DESCONTO_FINANCEIRO,0) AS PR_MAXIMO_DESCONTO_FINANCEIRO, * FROM DBO.TBL_USUARIOS_GRUPO ")
            sql.Append("INNER JOIN TBL_USUARIOS ")
            sql.Append("ON DBO.TBL_USUARIOS_GRUPO.CD_GRUPO = DBO.TBL_USUARIOS.CD_GRUPO ")
            sql.Append(String.Format("WHERE DBO.TBL_USUARIOS.CD_CODUSUARIO = {0}", Codigo_Usuario))

            Dim ds As DataSet = viewModel.GetDataSet(sql.ToString, "TBL_USUARIOS_GRUPO")

            Return ds
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Validates the equipment code typed in Campo_Equipamnento against SEL_ENTIDADES_EQUIPAMENTOS
    ''' and returns its description. If the entity has no listed equipment, any code is accepted and
    ''' the caller's Ds_Equipamento is returned unchanged. If it has a list and the code is not in
    ''' it, an error icon is shown on the control, the control is cleared and "" is returned.
    ''' </summary>
    Public Function Get_Equipamentos_Entidades(Campo_Equipamnento As Control, Ds_Equipamento As String, Cod_Entidade As String) As String
        Dim RsAux As Recordset
        Dim Strsql As String
        Try
            ' Empty or non-numeric input returns "" before any query and leaves the control as it
            ' is.
            If IsNumeric(Campo_Equipamnento.Text) = False Then
                Get_Equipamentos_Entidades = "" : Exit Function
            End If
            If IsNumeric(Cod_Entidade) = False Then
                Get_Equipamentos_Entidades = "" : Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamentos."
            Application.DoEvents()
            RsAux = New ADODB.Recordset
            Dim Rtn As String = ""

            With RsAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Strsql = "SELECT CD_EQUIPAMENTO, DS_EQUIPAMENTO FROM DBO.SEL_ENTIDADES_EQUIPAMENTOS WHERE CD_ENTIDADE  = " & Cod_Entidade
                ' The control's form name is passed along so errors are reported against that
                ' screen.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo_Equipamnento.FindForm.Name, 0, RsAux, Strsql)
                Strsql = String.Empty
                If .RecordCount > 0 Then
                    ' The filter uses the control text directly, which was checked as numeric
                    ' above.
                    .Filter = "CD_EQUIPAMENTO = " & Campo_Equipamnento.Text
                    If .RecordCount > 0 Then
                        Rtn = .Fields("DS_EQUIPAMENTO").Value
                    Else
                        'neste caso ha equipamentos autorizados para este Cliente e o selecionado nao esta na lista
                        Provider_Erro(frm_Principal.ErrorProvider, Campo_Equipamnento, "Equipamento não Liberado para a Entidade Atual!", ErrorIconAlignment.MiddleLeft)
                        Campo_Equipamnento.Text = ""
                        Rtn = ""
                    End If
                Else
                    Rtn = Ds_Equipamento
                End If
                .Close()
            End With
            RsAux = Nothing
            Get_Equipamentos_Entidades = Rtn
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo_Equipamnento.FindForm.Name, Nothing)
            Get_Equipamentos_Entidades = ""
        End Try
    End Function
    ''' <summary>
    ''' Builds a filter restricting materials to the entity's authorised equipment. Example: with
    ''' equipment 5 and 9 the loop builds "(CD_EQUIPAMENTO &gt; 0) And (CD_EQUIPAMENTO = 5 Or
    ''' CD_EQUIPAMENTO = 9 Or ". The trim then closes it and the rename returns "(CD_MATERIAL &gt;
    ''' 0) And (CD_MATERIAL = 5 Or CD_MATERIAL = 9)".
    ''' </summary>
    Public Function Get_Equipamentos_Autorizada_Pesquisa(Cod_Entidade As String) As String
        Dim RsAux As Recordset
        ' This is the base condition. When the entity has no equipment rows, it alone is returned
        ' after the rename, as "(CD_MATERIAL > 0)".
        Dim Strsql As String, Soma_Campo_Filtro As String = "(CD_EQUIPAMENTO > 0)"

        Try
            ' A non-numeric entity returns an empty filter, not the base condition.
            If IsNumeric(Cod_Entidade) = False Then
                Get_Equipamentos_Autorizada_Pesquisa = "" : Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira Autorizada."
            Application.DoEvents()
            RsAux = New ADODB.Recordset

            With RsAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Strsql = "SELECT CD_EQUIPAMENTO, DS_EQUIPAMENTO FROM DBO.SEL_ENTIDADES_EQUIPAMENTOS WHERE CD_ENTIDADE  = " & Cod_Entidade
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsAux, Strsql)
                Strsql = String.Empty
                If .RecordCount > 0 Then
                    Soma_Campo_Filtro = Soma_Campo_Filtro & " And ("
                    Do While Not .EOF
                        Soma_Campo_Filtro = Soma_Campo_Filtro _
                                    & "CD_EQUIPAMENTO = " & .Fields("CD_EQUIPAMENTO").Value & " Or "
                        .MoveNext()
                    Loop
                    ' Len minus 4 removes exactly the four characters of the last " Or ", and the
                    ' RecordCount guard ensures at least one was appended.
                    Soma_Campo_Filtro = Mid(Soma_Campo_Filtro, 1, Len(Soma_Campo_Filtro) - 4) & ")"
                End If
                .Close()
            End With
            RsAux = Nothing
            ' Renaming the column lets a list read from equipment rows filter material queries.
            Get_Equipamentos_Autorizada_Pesquisa = Replace(Soma_Campo_Filtro, "CD_EQUIPAMENTO", "CD_MATERIAL")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            ' On error the filter text is returned as built up to that point.
            Get_Equipamentos_Autorizada_Pesquisa = Soma_Campo_Filtro
        End Try
    End Function

    ''' <summary>
    ''' Validates the carteira code typed in Campo_Carteira and returns its description, with the
    ''' same accept, reject and clear rules as Get_Equipamentos_Entidades. The authorised list comes
    ''' from the entity's own rows (X_VENDEDOR = 0). If there are none, it comes from the rows whose
    ''' CD_ENTIDADE equals Codigo_Usuario_Vendedor (X_VENDEDOR = 1).
    ''' </summary>
    Public Function Get_Carteira_Autorizada(Campo_Carteira As Control, Ds_Carteira As String, Cod_Entidade As String) As String
        Dim RsAux As Recordset
        Dim Strsql As String
        Try
            If IsNumeric(Campo_Carteira.Text) = False Then
                Get_Carteira_Autorizada = "" : Exit Function
            End If
            If IsNumeric(Cod_Entidade) = False Then
                Get_Carteira_Autorizada = "" : Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira Autorizada."
            Application.DoEvents()
            RsAux = New ADODB.Recordset
            Dim Rtn As String = ""

            With RsAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Strsql = "SELECT CD_CARTEIRA, DS_CARTEIRA FROM DBO.SEL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE CD_ENTIDADE  = " & Cod_Entidade & " And X_VENDEDOR = 0"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo_Carteira.FindForm.Name, 0, RsAux, Strsql)
                Strsql = String.Empty

                If .RecordCount <= 0 Then
                    If .State = ObjectStateEnum.adStateOpen Then .Close()

                    ' This query uses the same view, but here CD_ENTIDADE is matched against
                    ' Codigo_Usuario_Vendedor, and X_VENDEDOR keeps these rows apart from the
                    ' entity's own.
                    Strsql = "SELECT CD_CARTEIRA, DS_CARTEIRA FROM DBO.SEL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE CD_ENTIDADE  = " & Codigo_Usuario_Vendedor & " And X_VENDEDOR = 1"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo_Carteira.FindForm.Name, 0, RsAux, Strsql)
                    Strsql = String.Empty
                End If

                ' Only when both lists are empty is any carteira accepted, and then the caller's
                ' Ds_Carteira is returned.
                If .RecordCount > 0 Then
                    .Filter = "CD_CARTEIRA = " & Campo_Carteira.Text
                    If .RecordCount > 0 Then
                        Rtn = .Fields("DS_CARTEIRA").Value
                    Else
                        ' The error icon is shown and the field cleared, so the user must enter an
                        ' authorised code again.
                        Provider_Erro(frm_Principal.ErrorProvider, Campo_Carteira, "Carteira não Autorizada para a Entidade Atual!", ErrorIconAlignment.MiddleLeft)
                        Campo_Carteira.Text = ""
                        Rtn = ""
                    End If
                Else
                    Rtn = Ds_Carteira
                End If
                .Close()
            End With
            RsAux = Nothing
            Get_Carteira_Autorizada = Rtn
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo_Carteira.FindForm.Name, Nothing)
            Get_Carteira_Autorizada = ""
        End Try
    End Function

End Module
