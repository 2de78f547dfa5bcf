' Builds the authorization rules that limit which carteiras and payment forms an entity or product
' may use, reading them from the database through ADODB recordsets on the shared connection
' ConexaoBd.CnBanco. Each routine follows the same sequence: it rejects non-numeric codes, posts a
' wait message to frm_Principal's status bar, and opens a client-side recordset through
' Abrir_RecordSet. It then either builds a SQL filter string, validates a value, or fills a form
' control. The entity lookups first try rows bound to the entity itself (X_VENDEDOR = 0) and, when
' there are none, fall back to the rows of Codigo_Usuario_Vendedor (X_VENDEDOR = 1). Errors are
' passed to Trata_Erros with the method name, and a fallback value is returned.
Imports System.Data.SqlClient
Imports System.Web
Imports ADODB
Imports Microsoft.SqlServer.Server
Imports dalroLor_DDA.DominiosDDA
Imports dalroLor_DDA.EntidadesDDA
Imports dalroLor_DDA.UtilitariosDDA
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Enumeracoes
Imports Mivorio.Empresarial.Design.ViewModels.Produtos
Imports Mivorio.Empresarial.IntegracaoApiPE.Dominios
Imports Mivorio.Empresarial.IntegracaoApiPE.Entidades
Imports Mivorio.Empresarial.IntegracaoApiPE.Utilitarios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.FormBase.Controles

Partial Public Module Funcoes

    'Esta Função Retorna Uma String Com as Carteira(s) Autorizadas para a Entidade Atual Cod_Entidade
    Public Function Get_Carteira_Autorizada_Pesquisa(ByVal Cod_Entidade As String) As String
        ' Get_Carteira_Autorizada_Pesquisa returns a SQL condition that callers can use to
        ' restrict carteiras. "(CD_CARTEIRA > 0)" is the base condition, and it is returned
        ' unchanged when no authorized rows are found or when an error occurs.
        Dim Carteira_Autorizada_Pesquisa As String = "(CD_CARTEIRA > 0)"
        Try
            ' Verifica se o Código da Entidade é Numérico
            If Not IsNumeric(Cod_Entidade) Then
                ' A non-numeric code returns an empty string rather than the base condition, so
                ' callers must treat "" as a separate case.
                Return ""
            End If
            ' The status text is set and DoEvents is called so the status bar repaints before the
            ' blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira Autorizada."

            Application.DoEvents()

            Dim Rst_Entidade_Carteira_Autorizada As Recordset
            Dim Sql As String

            Rst_Entidade_Carteira_Autorizada = New Recordset

            With Rst_Entidade_Carteira_Autorizada
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client cursor makes RecordCount hold the real row count, because server-side
                ' forward-only cursors report -1. It also lets Filter be applied later in the
                ' other routines.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Cod_Entidade is concatenated without quotes, so it must be numeric, which the
                ' IsNumeric check above requires.
                Sql = "SELECT CD_CARTEIRA, DS_CARTEIRA" _
                      & " FROM DBO.SEL_ENTIDADES_CARTEIRA_AUTORIZADAS" _
                      & " WHERE CD_ENTIDADE  = " & Cod_Entidade _
                      & " And X_VENDEDOR = 0"

                ' The code that follows reads RecordCount and State, so Abrir_RecordSet is
                ' expected to leave the recordset open with the query's rows.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Entidade_Carteira_Autorizada, Sql)
                Sql = String.Empty

                ' When the entity has no carteiras of its own, the carteiras authorized for
                ' Codigo_Usuario_Vendedor with X_VENDEDOR = 1 are used instead.
                If Not .RecordCount > 0 Then
                    ' State 1 is adStateOpen. The recordset must be closed before it is reused,
                    ' because ADO raises an error when Open is called on a recordset that is
                    ' already open.
                    If .State = 1 Then
                        .Close()
                    End If
                    Sql = "SELECT CD_CARTEIRA, DS_CARTEIRA" _
                         & " FROM DBO.SEL_ENTIDADES_CARTEIRA_AUTORIZADAS" _
                         & " WHERE CD_ENTIDADE  = " & Codigo_Usuario_Vendedor _
                         & " And X_VENDEDOR = 1"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Entidade_Carteira_Autorizada, Sql)
                    Sql = String.Empty
                End If
                '*******************************************************************
                'Verifica Se Possui Carteira Autorizada Para A Entidade Selecionada
                '*******************************************************************
                If .RecordCount > 0 Then
                    ' With authorized rows 3 and 7, the result becomes "(CD_CARTEIRA > 0) And
                    ' (CD_CARTEIRA = 3 Or CD_CARTEIRA = 7)".
                    Carteira_Autorizada_Pesquisa = Carteira_Autorizada_Pesquisa & " And ("
                    While Not .EOF
                        Carteira_Autorizada_Pesquisa = Carteira_Autorizada_Pesquisa & "CD_CARTEIRA = " & .Fields("CD_CARTEIRA").Value & " Or "
                        .MoveNext()
                    End While
                    ' Len - 4 cuts the trailing " Or " (four characters) left by the last loop
                    ' pass, and then the closing parenthesis is appended.
                    Carteira_Autorizada_Pesquisa = Mid(Carteira_Autorizada_Pesquisa, 1, Len(Carteira_Autorizada_Pesquisa) - 4) & ")"
                End If
                '*******************************************************************
                .Close()
            End With
            '*******************************************************************
            Rst_Entidade_Carteira_Autorizada = Nothing
                Return Carteira_Autorizada_Pesquisa
        Catch ex As Exception
            ' On an error, the message and the method name go to Trata_Erros, and the condition
            ' built so far is returned. This is usually just the base condition.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
            Return Carteira_Autorizada_Pesquisa
        End Try
    End Function
    'Esta Função Irá Retornar Se a Forma de Pagamento Está Vinculada a Carteira Atual
    Public Function Get_Forma_Pagamento_Vinculada_Carteira(ByVal Cod_Carteira As String, ByVal Cod_Forma_Pagamento As String) As Boolean
        ' Get_Forma_Pagamento_Vinculada_Carteira returns True when the payment form may be used
        ' with the carteira. The result defaults to True, so only a positive finding of a missing
        ' link gives False.
        Dim X_Retorno As Boolean = True
        Dim Rst_X_Vinculo As Recordset
        Dim Sql As String

        ' Non-numeric input returns True, which means no restriction is applied.
        If Not IsNumeric(Cod_Carteira) Or Not IsNumeric(Cod_Forma_Pagamento) Then
            Return True
        End If

        Try
            Rst_X_Vinculo = New Recordset

            Sql = String.Empty

            With Rst_X_Vinculo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then
                    .Close()
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Se Utiliza Formas de Pagamento Vinculadas à Carteira."
                Application.DoEvents()

                ' The links are counted first, and a carteira with no linked payment forms accepts
                ' any form.
                Sql = "SELECT COUNT(*) AS QTD" _
                    & " FROM TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA" _
                    & " WHERE CD_CARTEIRA = " & Cod_Carteira
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_X_Vinculo, Sql)
                'Verifica se Existe Vinculo
                If CInt(.Fields("QTD").Value) > 0 Then
                    If .State = 1 Then
                        .Close()
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Vinculada à Carteira."
                    Application.DoEvents()

                    Sql = "SELECT CD_FORMA_PAGAMENTO" _
                        & " FROM dbo.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA" _
                        & " WHERE CD_CARTEIRA = " & Cod_Carteira _
                        & " And CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_X_Vinculo, Sql)

                    ' For example, if carteira 5 is linked only to forms 1 and 2, form 3 returns
                    ' False, while a carteira with no links at all returns True.
                    If .RecordCount <= 0 Then
                        X_Retorno = False
                    End If

                End If
            End With
            ' Both branches leave the recordset open at this point: one holds the count row, the
            ' other holds the pair lookup.
            Rst_X_Vinculo.Close()

            Rst_X_Vinculo = Nothing
            Return X_Retorno
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
            ' An error returns the current value of X_Retorno, which is True unless the pair
            ' lookup has already set it to False.
            Return X_Retorno
        End Try
    End Function

    'Esta Função Irá Retornar a Descrição da Forma de Pagamento Autorizada Para a Entidade Atual
    Public Function Get_Forma_Pagamento_Autorizada(ByVal Campo_FrPagto As Windows.Forms.Control, ByVal Ds_FrPagto As String, ByVal Cod_Entidade As String) As String
        ' Get_Forma_Pagamento_Autorizada validates or fills the payment-form field Campo_FrPagto
        ' against the forms authorized for the entity, and returns the matching description.
        Dim Rst_Entidade_Pagto_Autorizada As Recordset
        Dim Sql As String

        Try
            ' Verifica se o Código da Entidade é Numérico
            If Not IsNumeric(Cod_Entidade) Then
                Return ""
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Autorizada."
            Application.DoEvents()

            Rst_Entidade_Pagto_Autorizada = New Recordset

            With Rst_Entidade_Pagto_Autorizada
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' ORDER BY CD_ITEM decides which row comes first, and that row becomes the default
                ' when the field is empty.
                Sql = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO" _
                        & " FROM DBO.SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS" _
                        & " WHERE CD_ENTIDADE  = " & Cod_Entidade _
                        & " And X_VENDEDOR = 0" _
                        & " ORDER BY CD_ITEM"

                ' The name of the form that owns the control is passed to Abrir_RecordSet and to
                ' Trata_Erros.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Campo_FrPagto.FindForm().Name, 0, Rst_Entidade_Pagto_Autorizada, Sql)

                Sql = String.Empty

                If Not .RecordCount > 0 Then
                    If .State = 1 Then
                        .Close()
                    End If

                    Sql = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO" _
                          & " FROM DBO.SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS" _
                          & " WHERE CD_ENTIDADE  = " & Codigo_Usuario_Vendedor _
                          & " And X_VENDEDOR = 1" _
                          & " ORDER BY CD_ITEM"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Campo_FrPagto.FindForm().Name, 0, Rst_Entidade_Pagto_Autorizada, Sql)

                    Sql = String.Empty

                End If

                'Verifica Se Possui Forma de Pagamento Autorizada Para A Entidade Selecionada
                If .RecordCount > 0 Then
                    'Verificar Forma de Pagamento Autorizada Para A Entidade Selecionada
                    If IsNumeric(Campo_FrPagto.Text) Then
                        ' Filter narrows the open recordset to the typed code, and RecordCount
                        ' then counts only the rows that match the filter.
                        .Filter = "CD_FORMA_PAGAMENTO = " & Campo_FrPagto.Text

                        If .RecordCount > 0 Then
                            Ds_FrPagto = .Fields("DS_FORMA_PAGAMENTO").Value
                        Else
                            ' If the typed code is not authorized, the user is told, the field is
                            ' cleared, and an empty description is returned.
                            MsgBox("Forma de Pagamento não Autorizada para a Entidade Atual!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            Campo_FrPagto.Text = ""
                            Ds_FrPagto = ""
                        End If
                    Else
                        ' A blank or non-numeric field is filled with the first authorized form by
                        ' CD_ITEM, and its description is returned. txt_DescCampo is set to the
                        ' field's column name.
                        Campo_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                        Ds_FrPagto = .Fields("DS_FORMA_PAGAMENTO").Value
                        txt_DescCampo = "CD_FORMA_PAGAMENTO"
                    End If

                Else
                    ' When no authorized forms exist for the entity or the seller, nothing is
                    ' restricted, and the incoming description is returned as received.
                    txt_DescCampo = "CD_FORMA_PAGAMENTO"
                    Ds_FrPagto = Ds_FrPagto
                End If
                .Close()
            End With
            Rst_Entidade_Pagto_Autorizada = Nothing

            ' Ds_FrPagto is passed ByVal, so the description reaches the caller only through this
            ' return value.
            Return Ds_FrPagto
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Campo_FrPagto.FindForm().Name, Nothing)
            ' An error returns an empty description.
            Return ""
        End Try

    End Function
    'Esta Função Irá Retornar a (s) Forma (s) de Pagamento Autorizada para a Entidade Atual
    Public Function Get_Forma_Pagamento_Autorizada_Pesquisa(ByVal Cod_Entidade As String) As String
        ' Get_Forma_Pagamento_Autorizada_Pesquisa builds the same kind of condition as
        ' Get_Carteira_Autorizada_Pesquisa, but over CD_FORMA_PAGAMENTO. The base
        ' "(CD_FORMA_PAGAMENTO > 0)" is returned when no rows exist or when an error occurs.
        Dim Forma_Pagto_Pesquisa As String = "(CD_FORMA_PAGAMENTO > 0)"

        Try
            ' Verifica se o Código da Entidade é Numérico
            If Not IsNumeric(Cod_Entidade) Then
                ' As in the carteira version, a non-numeric code gives "" and not the base
                ' condition.
                Return ""
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Autorizada."

            Application.DoEvents()

            Dim Rst_Entidade_Pagto_Autorizada As Recordset
            Dim Sql As String

            Rst_Entidade_Pagto_Autorizada = New Recordset

            With Rst_Entidade_Pagto_Autorizada
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO" _
                      & " FROM DBO.SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS" _
                      & " WHERE CD_ENTIDADE  = " & Cod_Entidade _
                      & " And X_VENDEDOR = 0"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Entidade_Pagto_Autorizada, Sql)
                Sql = String.Empty

                ' This is the seller fallback: the forms of Codigo_Usuario_Vendedor with
                ' X_VENDEDOR = 1 are used when the entity has none of its own.
                If Not .RecordCount > 0 Then
                    If .State = 1 Then
                        .Close()
                    End If
                    Sql = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO" _
                         & " FROM DBO.SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS" _
                         & " WHERE CD_ENTIDADE  = " & Codigo_Usuario_Vendedor _
                         & " And X_VENDEDOR = 1"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Entidade_Pagto_Autorizada, Sql)
                    Sql = String.Empty
                End If
                '*******************************************************************
                'Verifica Se Possui Forma de Pagamento Autorizada Para A Entidade Selecionada
                '*******************************************************************
                If .RecordCount > 0 Then
                    ' With authorized forms 1 and 4, the result is "(CD_FORMA_PAGAMENTO > 0) And
                    ' (CD_FORMA_PAGAMENTO = 1 Or CD_FORMA_PAGAMENTO = 4)".
                    Forma_Pagto_Pesquisa = Forma_Pagto_Pesquisa & " And ("
                    While Not .EOF
                        Forma_Pagto_Pesquisa = Forma_Pagto_Pesquisa & "CD_FORMA_PAGAMENTO = " & .Fields("CD_FORMA_PAGAMENTO").Value & " Or "
                        .MoveNext()
                    End While
                    ' This removes the final " Or " and closes the group, in the same way as the
                    ' carteira version.
                    Forma_Pagto_Pesquisa = Mid(Forma_Pagto_Pesquisa, 1, Len(Forma_Pagto_Pesquisa) - 4) & ")"
                End If
                '*******************************************************************
                .Close()
            End With
            '*******************************************************************
            Rst_Entidade_Pagto_Autorizada = Nothing

            Return Forma_Pagto_Pesquisa
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
            Return Forma_Pagto_Pesquisa
        End Try

    End Function
    'Esta Função Irá Verificar a Carteira Autorizada para o Produto Selecionado
    Public Sub Get_Carteira_Autorizada_Material(ByVal Campo_Produto As Windows.Forms.Control, ByVal Cod_Carteira As String)

        ' Get_Carteira_Autorizada_Material checks whether Cod_Carteira may be used with the
        ' product typed in Campo_Produto. It reports the result only by setting an error icon on
        ' that control.
        Try
            ' Verifica se o Código do Produto é Numérico
            If Not IsNumeric(Campo_Produto.Text) Then
                Exit Sub
            End If
            ' Verifica se o Código da Carteira é Numérico
            If Not IsNumeric(Cod_Carteira) Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira Autorizada."
            Application.DoEvents()

            Dim Rst_Material_Carteira As Recordset
            Dim Sql As String

            Rst_Material_Carteira = New Recordset

            With Rst_Material_Carteira
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                '**********************************
                'Verifica Se Possui Carteira Autorizada Para O Produto Selecionado
                '**********************************

                Sql = "SELECT CD_CARTEIRA, DS_CARTEIRA" _
                    & " FROM DBO.SEL_MATERIAIS_CARTEIRA_AUTORIZADAS" _
                    & " WHERE CD_MATERIAL  = " & Campo_Produto.Text

                ' There is no seller fallback here; only the product's own rows are consulted.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Campo_Produto.FindForm().Name, 0, Rst_Material_Carteira, Sql)

                Sql = String.Empty

                ' A product with no rows in the view is treated as allowed for every carteira, so
                ' nothing is flagged.
                If .RecordCount > 0 Then
                    .Filter = "CD_CARTEIRA = " & Cod_Carteira
                    If Not .RecordCount > 0 Then
                        ' The product has restricted carteiras and Cod_Carteira is not among them,
                        ' so frm_Principal's ErrorProvider shows the message beside the product
                        ' field.
                        Provider_Erro(frm_Principal.ErrorProvider, Campo_Produto, "Carteira não Autorizada para o Produto Atual!", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
                .Close()

            End With
            Rst_Material_Carteira = Nothing
            '********************************
        Catch ex As Exception
            ' An error is reported with the name of the product field's form.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Campo_Produto.FindForm().Name, Nothing)
        End Try

    End Sub

    'Esta Função Irá Retornar Se a Carteira Está Autorizada para o Produto Atual
    Public Function X_Carteira_Autorizada_Material(ByVal Formulario As Form, ByVal codigo As String, ByVal Cod_Carteira As String) As Boolean

        ' X_Carteira_Autorizada_Material applies the same rule as
        ' Get_Carteira_Autorizada_Material, but returns it as a Boolean instead of marking a
        ' control. It takes the form only for its name.
        Try
            ' Verifica se o Código do Produto é Numérico
            If Not IsNumeric(codigo) Then
                ' Here non-numeric input returns False, unlike
                ' Get_Forma_Pagamento_Vinculada_Carteira, which returns True in that case.
                Return False
            End If
            ' Verifica se o Código da Carteira é Numérico
            If Not IsNumeric(Cod_Carteira) Then
                Return False
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Autorizada."
            Application.DoEvents()
            ' True is the default, so a product with no carteira rows counts as authorized for any
            ' carteira.
            Dim X_Retorno As Boolean = True

            Dim Rst_Material_Carteira As Recordset
            Dim Sql As String

            Rst_Material_Carteira = New Recordset

            With Rst_Material_Carteira
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                '**********************************
                'Verifica Se Possui Carteira Autorizada Para O Produto Selecionado
                '**********************************

                Sql = "SELECT CD_CARTEIRA, DS_CARTEIRA" _
                   & " FROM DBO.SEL_MATERIAIS_CARTEIRA_AUTORIZADAS" _
                   & " WHERE CD_MATERIAL  = " & codigo

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Material_Carteira, Sql)

                Sql = String.Empty

                ' For example, if product 120 is limited to carteiras 2 and 9, carteira 9 returns
                ' True and carteira 4 returns False.
                If .RecordCount > 0 Then
                    .Filter = "CD_CARTEIRA = " & Cod_Carteira
                    If Not .RecordCount > 0 Then
                        X_Retorno = False
                    End If
                End If
                .Close()

            End With
            Rst_Material_Carteira = Nothing
            Return X_Retorno
            '********************************
        Catch ex As Exception
            ' The error is reported with the name of the form that was passed in.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try

    End Function

End Module
