' Enables or disables the classification controls, resets the form for a new client record, and
' fills address fields from an online postal-code lookup. The four lookup routines follow one
' pattern. A form member holding the postal code is put into an XML query URL. When
' ConexaoInternet accepts that URL, DataSet.ReadXml loads the reply and its first row fills the
' street, district and city label. The text box is then reformatted as five digits, a dash and the
' rest, and an ADO recordset on the shared connection CnBanco turns the city name and state into a
' city code. Outcomes are shown through the main form's ErrorProvider, and exceptions go to
' Trata_Erros with the current method name.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Repositorio.Cadastros

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The classification controls are enabled only while the client has no rows in the
    ''' multiple-classification list, so a client classified there cannot also be given a single
    ''' classification here.
    ''' </summary>
    Private Sub AtivarClassificacao()
        Try

            ' Filters the whole list in memory by client code. CDbl throws on a blank or
            ' non-numeric code box, and the Catch below reports it without changing any Enabled
            ' state.
            Dim habilitar = _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(x) x.CodigoCliente = CDbl(txt_Codigo.Text)).Count = 0

            txt_Classificacao.Enabled = habilitar
            lbl_Classificacao.Enabled = habilitar
            LabelClassificacao.Enabled = habilitar
            btn_Classificacao.Enabled = habilitar
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the preparation. With 0, a pending edit may be saved first. With 2, the open
    ''' client recordset is closed. Any other value skips both checks and goes straight to clearing
    ''' the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status bar repaint before the work below starts.
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                ' A disabled New button means a new record cannot be started now, so the call does
                ' nothing and the status text is left as set above.
                If Not btn_Novo.Enabled Then
                    Exit Sub
                ElseIf btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                ' State 1 is the ADO open state. Closing it only when it is open avoids the error
                ' that Close raises on a closed recordset.
                If TbClientes.State = 1 Then
                    TbClientes.Close()
                End If
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            ' A default seller is filled in only when the logged-in user has a seller code and the
            ' option to record the external seller on new clients is set.
            If Codigo_Usuario_Vendedor > 0 AndAlso X_Gravar_Cod_Vendedor_Externo_Novo_Cliente Then
                Call Busca_Vendedor_Padrao()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the main address postal code. Unlike the other three lookups, it reads a city view
    ''' that also returns X_ESTRANGEIRA and stores that value on the form.
    ''' </summary>
    Public Sub CEP_WebService()
        Try
            Dim ds As New DataSet
            ' When ConexaoInternet returns False, no lookup is made. The box is still reformatted
            ' and its error mark cleared, so an offline user can keep typing the address by hand.
            If Not ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP.Replace("-", "").Trim & "&formato=xml") Then
                txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
                ' Dashes are stripped first so the dash is never doubled. For example, "12345678"
                ' or "12345-678" both become "12345-678", because Mid takes the first five
                ' characters, then up to eight more starting at the sixth.
                txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) & "-" & Mid(txt_CEP.Text, 6, 8)
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' ReadXml infers tables from the reply. If it yields no table, Tables(0) throws
                ' and the Catch reports it, leaving the fields as they were.
                Call ds.ReadXml("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP.Replace("-", "").Trim & "&formato=xml")
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Accents are removed and the text upper-cased so the city name in the label
                    ' matches the form used in the database query below. Ds_UF keeps the state for
                    ' that query.
                    lbl_Cidade.Text = TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper) & "/" & ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    Ds_UF = ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    txt_Bairro.Text = TirarAcento(ds.Tables(0).Rows(0).Item("BAIRRO").ToString.Trim.ToUpper)
                    ' The street is built as the street type, a space and the street name, for
                    ' example "RUA" and "DAS FLORES" giving "RUA DAS FLORES".
                    txt_Endereco.Text = TirarAcento(ds.Tables(0).Rows(0).Item("TIPO_LOGRADOURO").ToString.Trim.ToUpper) & " " & TirarAcento(ds.Tables(0).Rows(0).Item("LOGRADOURO").ToString.Trim.ToUpper)
                    txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
                    txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) & "-" & Mid(txt_CEP.Text, 6, 8)
                    Dim TbCidades As New Recordset
                    Dim T_SQL As String
                    With TbCidades
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is needed because ADO reports the true RecordCount
                        ' only for client cursors. A server forward-only cursor returns -1, which
                        ' would skip the not-found branch and then fail on Fields.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Single quotes in the city and state are doubled so a name containing an
                        ' apostrophe stays inside the SQL string literal.
                        T_SQL = "SELECT CD_CIDADE, DS_CIDADE, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE DS_CIDADE = '" & TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper).Replace("'", "''") & "' AND DS_UF = '" & Ds_UF.Replace("'", "''") & "'"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCidades, T_SQL)
                        T_SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade Localizado no Banco de Dados com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                        Else
                            ' The city code is stored in the text box. Only the first matching row
                            ' is used if several cities share the name and state.
                            txt_Cidade.Text = .Fields("CD_CIDADE").Value
                            X_ESTRANGEIRA = .Fields("X_ESTRANGEIRA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    TbCidades = Nothing
                    ' A blank CIDADE in the reply means the code was not found. This check runs
                    ' after the database lookup, so the CEP error set here appears alongside any
                    ' city error set above.
                    If ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "CEP Nr. " + txt_CEP.Text + " não Localizado.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the main lookup, but for the billing address fields. It queries the city table
    ''' directly and reads no X_ESTRANGEIRA flag.
    ''' </summary>
    Public Sub CEP_Cobranca_WebService()
        Try
            Dim ds As New DataSet
            If Not ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Cobranca.Replace("-", "").Trim & "&formato=xml") Then
                txt_CEP_Cobranca.Text = Replace(txt_CEP_Cobranca.Text, "-", "")
                txt_CEP_Cobranca.Text = Mid(txt_CEP_Cobranca.Text, 1, 5) & "-" & Mid(txt_CEP_Cobranca.Text, 6, 8)
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Cobranca, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' The URL is built from CEP_Cobranca, not from the text box, so that member must
                ' hold the code before this runs.
                Call ds.ReadXml("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Cobranca.Replace("-", "").Trim & "&formato=xml")
                If ds.Tables(0).Rows.Count > 0 Then
                    lbl_Cidade_Cobranca.Text = TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper) & "/" & ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    Ds_UF_Cobranca = ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    txt_Bairro_Cobranca.Text = TirarAcento(ds.Tables(0).Rows(0).Item("BAIRRO").ToString.Trim.ToUpper)
                    txt_Endereco_Cobranca.Text = TirarAcento(ds.Tables(0).Rows(0).Item("TIPO_LOGRADOURO").ToString.Trim.ToUpper) & " " & TirarAcento(ds.Tables(0).Rows(0).Item("LOGRADOURO").ToString.Trim.ToUpper)
                    txt_CEP_Cobranca.Text = Replace(txt_CEP_Cobranca.Text, "-", "")
                    ' Reformats the billing code the same way, five digits, a dash, then the
                    ' remainder.
                    txt_CEP_Cobranca.Text = Mid(txt_CEP_Cobranca.Text, 1, 5) & "-" & Mid(txt_CEP_Cobranca.Text, 6, 8)
                    Dim TbCidades As New Recordset
                    With TbCidades
                        Dim T_SQL As String
                        .ActiveConnection = CnBanco
                        ' A client cursor again, so RecordCount below is a real row count rather
                        ' than -1.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        T_SQL = "SELECT CD_CIDADE, DS_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE DS_CIDADE = '" & TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper).Replace("'", "''") & "' AND DS_UF = '" & Ds_UF_Cobranca.Replace("'", "''") & "'"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCidades, T_SQL)
                        T_SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "Nenhum Registro Localizado no Banco de Dados com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                        Else
                            ' Takes the first matching city's code. The error mark is cleared only
                            ' on this success path.
                            txt_Cidade_Cobranca.Text = .Fields("CD_CIDADE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    TbCidades = Nothing
                    ' The blank-city check marks the billing CEP box as not found. Otherwise it
                    ' clears both the CEP and city marks.
                    If ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Cobranca, "CEP Nr. " + txt_CEP_Cobranca.Text + " não Localizado.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Cobranca, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the delivery address fields from CEP_Entrega. Queries, formatting and error marks
    ''' match the billing lookup.
    ''' </summary>
    Public Sub CEP_Entrega_WebService()
        Try
            Dim ds As New DataSet
            If Not ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Entrega.Replace("-", "").Trim & "&formato=xml") Then
                txt_CEP_Entrega.Text = Replace(txt_CEP_Entrega.Text, "-", "")
                txt_CEP_Entrega.Text = Mid(txt_CEP_Entrega.Text, 1, 5) & "-" & Mid(txt_CEP_Entrega.Text, 6, 8)
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' An exception from the download or from XML parsing skips every field update and
                ' goes to Trata_Erros.
                Call ds.ReadXml("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Entrega.Replace("-", "").Trim & "&formato=xml")
                If ds.Tables(0).Rows.Count > 0 Then
                    lbl_Cidade_Entrega.Text = TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper) & "/" & ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    Ds_UF_Entrega = ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    txt_Bairro_Entrega.Text = TirarAcento(ds.Tables(0).Rows(0).Item("BAIRRO").ToString.Trim.ToUpper)
                    txt_Endereco_Entrega.Text = TirarAcento(ds.Tables(0).Rows(0).Item("TIPO_LOGRADOURO").ToString.Trim.ToUpper) & " " & TirarAcento(ds.Tables(0).Rows(0).Item("LOGRADOURO").ToString.Trim.ToUpper)
                    txt_CEP_Entrega.Text = Replace(txt_CEP_Entrega.Text, "-", "")
                    txt_CEP_Entrega.Text = Mid(txt_CEP_Entrega.Text, 1, 5) & "-" & Mid(txt_CEP_Entrega.Text, 6, 8)
                    Dim TbCidades As New Recordset
                    With TbCidades
                        Dim T_SQL As String
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Ds_UF_Entrega, set just above from the reply, narrows the city match to
                        ' one state, since city names repeat across states.
                        T_SQL = "SELECT CD_CIDADE, DS_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE DS_CIDADE = '" & TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper).Replace("'", "''") & "' AND DS_UF = '" & Ds_UF_Entrega.Replace("'", "''") & "'"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCidades, T_SQL)
                        T_SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "Nenhum Registro Localizado no Banco de Dados com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Cidade_Entrega.Text = .Fields("CD_CIDADE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    TbCidades = Nothing
                    ' A blank city in the reply overrides an earlier success and flags the
                    ' delivery code as not found.
                    If ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "CEP Nr. " + txt_CEP_Entrega.Text + " não Localizado.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the spouse's workplace address fields from CEP_Trabalho_Conjuge, using the same steps
    ''' as the billing and delivery lookups.
    ''' </summary>
    Public Sub CEP_TabalhoConjuge_WebService()
        Try
            Dim ds As New DataSet
            If Not ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Trabalho_Conjuge.Replace("-", "").Trim & "&formato=xml") Then
                txt_CEP_Trabalho_Conjuge.Text = Replace(txt_CEP_Trabalho_Conjuge.Text, "-", "")
                txt_CEP_Trabalho_Conjuge.Text = Mid(txt_CEP_Trabalho_Conjuge.Text, 1, 5) & "-" & Mid(txt_CEP_Trabalho_Conjuge.Text, 6, 8)
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
            Else
                Call ds.ReadXml("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Trabalho_Conjuge.Replace("-", "").Trim & "&formato=xml")
                If ds.Tables(0).Rows.Count > 0 Then
                    lbl_Cidade_Trabalho_Conjuge.Text = TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper) & "/" & ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    Ds_UF_Trabalho_Conjuge = ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    txt_Bairro_Trabalho_Conjuge.Text = TirarAcento(ds.Tables(0).Rows(0).Item("BAIRRO").ToString.Trim.ToUpper)
                    txt_Endereco_Trabalho_Conjuge.Text = TirarAcento(ds.Tables(0).Rows(0).Item("TIPO_LOGRADOURO").ToString.Trim.ToUpper) & " " & TirarAcento(ds.Tables(0).Rows(0).Item("LOGRADOURO").ToString.Trim.ToUpper)
                    txt_CEP_Trabalho_Conjuge.Text = Replace(txt_CEP_Trabalho_Conjuge.Text, "-", "")
                    ' Reformats the typed code after a successful lookup. An empty box becomes a
                    ' lone dash, since both Mid calls return empty strings.
                    txt_CEP_Trabalho_Conjuge.Text = Mid(txt_CEP_Trabalho_Conjuge.Text, 1, 5) & "-" & Mid(txt_CEP_Trabalho_Conjuge.Text, 6, 8)
                    Dim TbCidades As New Recordset
                    With TbCidades
                        Dim T_SQL As String
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' The state comes from the reply stored in Ds_UF_Trabalho_Conjuge. Quotes
                        ' in both values are doubled before they go into the query text.
                        T_SQL = "SELECT CD_CIDADE, DS_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE DS_CIDADE = '" & TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper).Replace("'", "''") & "' AND DS_UF = '" & Ds_UF_Trabalho_Conjuge.Replace("'", "''") & "'"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCidades, T_SQL)
                        T_SQL = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "Nenhum Registro Localizado no Banco de Dados com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Cidade_Trabalho_Conjuge.Text = .Fields("CD_CIDADE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    TbCidades = Nothing
                    ' Clears the CEP and city marks only when the reply named a city. Otherwise it
                    ' flags the spouse's work CEP box as not found.
                    If ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho_Conjuge, "CEP Nr. " + txt_CEP_Trabalho_Conjuge.Text + " não Localizado.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
