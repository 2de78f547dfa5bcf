' Fills address fields on a form from a Brazilian postal code (CEP) and runs queries that return a
' single value. Get_CEP tries three online lookups in turn and retries the whole round a few
' times. It then copies the street, district, city and UF into the given controls, finds the
' matching city code in the database through CnBanco, and reports problems on frm_Principal's
' ErrorProvider. retornarValorConsulta and RetornarValorSql each return one value from a query and
' fall back to a default given by the caller. The first opens an ADODB Recordset itself; the
' second hands the query to the shared repository instance.
Imports System.Deployment.Application
Imports System.IO
Imports System.Windows.Media.Animation
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Repositorios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Converters
Imports Mivorio.Empresarial.UI.Util
Imports Mivorio.Frm_Base
Imports Mivorio.ViaCep

Partial Public Module Funcoes


    ''' <summary>
    ''' Ds_UF and X_Estrangeira are outputs. Ds_UF is set whenever a lookup succeeds, but
    ''' X_Estrangeira is set only when the city is also found in the database.
    ''' </summary>
    Public Sub Get_CEP(ByVal txt_CEP As TextBox, ByVal txt_Cidade As TextBox, ByVal lbl_Cidade As Label, ByVal txt_Bairro As TextBox, ByVal txt_Endereco As TextBox, ByRef Ds_UF As String, Optional ByRef X_Estrangeira As Boolean = False, Optional ByVal X_Obrigatorio As Boolean = False)
        Try
            ' A blank CEP never reaches a lookup. It only sets the two required-field errors when
            ' X_Obrigatorio is true, or clears them otherwise.
            If Trim(txt_CEP.Text) = "" Then
                If X_Obrigatorio Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                Exit Sub
            End If
            Dim i As Long = 0
            Dim sTipoPesquisa = ""
            Dim item As Endereco = Nothing
            Dim sReturn As String = ""
            Dim Texto = ""
            Dim aTexto() As String = {}
            Dim cepEncontrado = False
            ' Each round tries the three services in order, and the first usable answer leaves the
            ' loop with sTipoPesquisa recording which parser to use below. Every service has its
            ' own empty Catch, so a network or parse failure just moves on to the next one.
            Do
                Try
                    item = Mivorio.ViaCep.ApiViaCep.ConsultarEndereco(txt_CEP.Text)
                    ' A ViaCep result counts only when both the city and the UF are filled; a
                    ' partial result falls through to the next service.
                    If Not String.IsNullOrWhiteSpace(item?.Localidade) AndAlso Not String.IsNullOrWhiteSpace(item?.UF) Then
                        sTipoPesquisa = "ViaCep"
                        cepEncontrado = True
                        Exit Do
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Busca pelo webservice Republica Virtual (permitido postagem Mala Direta)
                    Dim _DataSet = New System.Data.DataSet
                    ' The XML reply is read straight into a DataSet, and the first row of its
                    ' first table carries a "resultado" flag.
                    _DataSet.ReadXml("http://cep.republicavirtual.com.br/web_cep.php?cep=" & txt_CEP.Text.Trim & "&formato=xml")
                    If Not IsNothing(_DataSet) Then
                        If _DataSet.Tables(0).Rows.Count > 0 Then
                            Dim r = _DataSet.Tables(0).Rows(0)("resultado").ToString
                            ' A flag of "1" means a full address and is stored as
                            ' UF|city|district|street type|street. A flag of "2" means only the
                            ' city is known.
                            If r = "1" Then
                                Texto = _DataSet.Tables(0).Rows(0)("uf").ToString.Trim
                                Texto &= "|" & _DataSet.Tables(0).Rows(0)("cidade").ToString.Trim
                                Texto &= "|" & _DataSet.Tables(0).Rows(0)("bairro").ToString.Trim
                                Texto &= "|" & _DataSet.Tables(0).Rows(0)("tipo_logradouro").ToString.Trim
                                Texto &= "|" & _DataSet.Tables(0).Rows(0)("logradouro").ToString.Trim
                            ElseIf r = "2" Then
                                Texto &= "|" & _DataSet.Tables(0).Rows(0)("uf").ToString.Trim
                                Texto &= "|" & _DataSet.Tables(0).Rows(0)("cidade").ToString.Trim
                            End If

                            If Trim(Texto) <> "" Then
                                sTipoPesquisa = "RepublicaVirtual"
                                sReturn = Texto
                                cepEncontrado = True
                                Exit Do
                            End If
                        End If
                        _DataSet = Nothing
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Busca pelo webservice Mala Direta
                    Dim objWebRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create("http://www.byjg.com.br/site/webservice.php/ws/cep?httpmethod=obterlogradouroauth&cep=" & txt_CEP.Text & "&usuario=SEU_USUARIO&senha=SUA_SENHA"), Net.HttpWebRequest)
                    ' The reply is kept as plain text in sReturn and split on commas later.
                    Dim objWebResponse As Net.HttpWebResponse = CType(objWebRequest.GetResponse(), Net.HttpWebResponse)
                    Dim objStreamReader As StreamReader = New StreamReader(objWebResponse.GetResponseStream())
                    Dim sBuffer As String = objStreamReader.ReadToEnd()
                    objStreamReader.Close()
                    sReturn = sBuffer
                    objWebResponse = Nothing

                    ' On the request-limit reply the user is told to type the address by hand. The
                    ' sub returns at once, leaving the CEP text unformatted and the error icons
                    ' untouched.
                    If sReturn.ToUpper.Contains("MAX REQUISICOES") Then '{"status":"ERROR:MAX REQUISICOES,TOKEN: Request limit reached ({1})","data":null}
                        MsgBox(String.Format("Limite máximo de requisições atingido!{0}Desta forma, será necessário informar os dados de endereçamento manualmente.", Chr(13)), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    ElseIf Trim(sReturn) <> "" Then
                        ' Only a reply with more than four comma-separated parts is accepted,
                        ' since indexes 0 to 4 are read later.
                        If sReturn.Split(",").Length > 4 Then
                            sTipoPesquisa = "BYJG"
                            cepEncontrado = True
                            Exit Do
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' With i counting from 0 and checked after each round, there are at most six
                ' rounds, separated by five 100 ms pauses.
                If i >= 5 Then
                    Exit Do
                End If
                System.Threading.Thread.Sleep(100)
                i = i + 1
            Loop

            If cepEncontrado Then
                If sTipoPesquisa = "ViaCep" Then
                    txt_Endereco.Text = Trim(TirarAcento(item.Logradouro.ToUpper))
                    txt_Bairro.Text = Trim(TirarAcento(item.Bairro.ToUpper))
                    lbl_Cidade.Text = Trim(TirarAcento(item.Localidade.ToUpper)) & "/" & Trim(TirarAcento(item.UF.ToUpper))
                    Ds_UF = Trim(TirarAcento(item.UF.ToUpper))
                ElseIf sTipoPesquisa = "BYJG" Then
                    aTexto = sReturn.Split(",")
                    ' When the first part starts with "OK", its first three characters are dropped
                    ' before it is used as the street.
                    If Mid(Trim(TirarAcento(aTexto(0).ToUpper)), 1, 2) = "OK" Then '"status":"OK","data":{"cep":"13902-770","logradouro":"PRACA DERCI DE SOUZA AZEVEDO","local":"AMERICANA","uf":"SP"}}
                        txt_Endereco.Text = Mid(Trim(TirarAcento(aTexto(0).ToUpper)), 4, Len(Trim(TirarAcento(aTexto(0).ToUpper))))
                    Else
                        txt_Endereco.Text = Trim(TirarAcento(aTexto(0).ToUpper))
                    End If
                    txt_Bairro.Text = Trim(TirarAcento(aTexto(1).ToUpper))
                    lbl_Cidade.Text = Trim(TirarAcento(aTexto(2).ToUpper)) & "/" & Trim(TirarAcento(aTexto(3).ToUpper))
                    Ds_UF = Trim(TirarAcento(aTexto(3).ToUpper))
                ElseIf sTipoPesquisa = "RepublicaVirtual" Then
                    aTexto = sReturn.Split("|")
                    If aTexto.Length > 3 Then '0PR|Cascavel|Coqueiral|Rua|CRISTOVAO COLOMBO
                        txt_Endereco.Text = Trim(TirarAcento(aTexto(4).ToUpper))
                        txt_Bairro.Text = Trim(TirarAcento(aTexto(2).ToUpper))
                        lbl_Cidade.Text = Trim(TirarAcento(aTexto(1).ToUpper)) & "/" & Trim(TirarAcento(aTexto(0).ToUpper))
                        Ds_UF = Trim(TirarAcento(aTexto(0).ToUpper))
                    Else
                        lbl_Cidade.Text = Trim(TirarAcento(aTexto(2).ToUpper)) & "/" & Trim(TirarAcento(aTexto(1).ToUpper))
                        Ds_UF = Trim(TirarAcento(aTexto(1).ToUpper))
                    End If
                End If

                Dim rsCidade = New Recordset
                Dim Sql = ""
                With rsCidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim x_Rais, x_Cidade, x_UF As String
                x_Rais = ""
                x_Cidade = ""
                x_UF = ""
                ' The city is looked up by code when a code is available (IBGE for ViaCep, the
                ' fifth part for BYJG), otherwise by name plus UF.
                If sTipoPesquisa = "ViaCep" Then
                    x_Rais = item.IBGE
                    x_Cidade = item.Localidade
                    x_UF = item.UF
                ElseIf sTipoPesquisa = "BYJG" Then
                    If Trim(aTexto(4)) <> "" Then
                        x_Rais = aTexto(4)
                    Else
                        x_Cidade = aTexto(2)
                        x_UF = aTexto(3)
                    End If
                ElseIf sTipoPesquisa = "RepublicaVirtual" Then
                    If aTexto.Length > 3 Then
                        x_Cidade = aTexto(1)
                        x_UF = aTexto(0)
                    Else
                        x_Cidade = aTexto(2)
                        x_UF = aTexto(1)
                    End If
                End If
                x_Rais = Trim(x_Rais)
                x_Cidade = Trim(TirarAcento(x_Cidade.ToUpper))
                x_UF = Trim(TirarAcento(x_UF.ToUpper))
                ' Single quotes are doubled before being placed in the SQL text. The name search
                ' uses LIKE with no wildcards, so it matches the accent-free uppercase name
                ' exactly.
                If x_Rais <> "" Then
                    Sql = "SELECT CD_CIDADE, DS_CIDADE, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_RAIS = '" & Replace(x_Rais, "'", "''") & "'"
                Else
                    Sql = "SELECT CD_CIDADE, DS_CIDADE, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE DS_CIDADE LIKE '" & Replace(x_Cidade, "'", "''") & "' AND Ds_UF = '" & Replace(x_UF, "'", "''") & "'"
                End If
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsCidade, Sql)

                Sql = String.Empty

                ' The city code and the foreign flag come from the first returned row only.
                If rsCidade.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade Localizado no Banco de Dados Com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                Else
                    txt_Cidade.Text = rsCidade.Fields("CD_CIDADE").Value
                    X_Estrangeira = rsCidade.Fields("X_ESTRANGEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                End If

                rsCidade.Close()
                rsCidade = Nothing

                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "CEP Nr. " + txt_CEP.Text + " Não Localizado.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The hyphen is removed and then put back after the fifth digit, so "12345678" and
            ' "12345-678" both become "12345-678". A short value such as "123" becomes "123-".
            ' This formatting runs whether or not the CEP was found.
            txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
            txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) + "-" + Mid(txt_CEP.Text, 6, 8)
        Catch ex As Exception
            ' Any error outside the per-service handlers, such as a missing split part, is
            ' reported with the method name.
            Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query and returns the column aliased RETORNO from the first row. ValorPadrao is
    ''' returned when there are no rows or the query fails, and the error is shown only if
    ''' ExibirMensagemErro is set.
    ''' </summary>
    Public Function retornarValorConsulta(Of T)(
        ByVal Sql As String,
        Optional ByVal ValorPadrao As T = Nothing,
        Optional ByVal ExibirMensagemErro As Boolean = False
    ) As T

        Dim rs As New Recordset

        retornarValorConsulta = ValorPadrao

        Try

            ' The whole text, literals included, is uppercased so that "FROM" and " AS RETORNO"
            ' can be found regardless of case.
            Sql = Sql.ToUpper
            Dim PosInicio As Long = Sql.IndexOf("FROM")
            ' The select list ends one character before the first FROM. For example, "select
            ' max(id) from t" becomes "SELECT MAX(ID) AS RETORNO FROM T". Text with no FROM gives
            ' a negative length, throws, and ends in ValorPadrao.
            Dim CmdSelect = Sql.Substring(0, PosInicio - 1).Trim

            If Not CmdSelect.Contains(" AS RETORNO") Then
                Sql = $"{CmdSelect} AS RETORNO {Sql.Substring(PosInicio)}"
            End If

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            End With

            ' With a client-side cursor RecordCount is known, so an empty result keeps
            ' ValorPadrao.
            If rs.RecordCount > 0 Then
                retornarValorConsulta = rs.Fields("RETORNO").Value
            End If

        Catch ex As Exception

            If ExibirMensagemErro Then
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
            End If

        Finally

            ' Close is called only on an open recordset, because a failed Open leaves it closed.
            If (rs.State = ObjectStateEnum.adStateOpen) Then
                rs.Close()
            End If

            rs = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Passes the query unchanged to the repository's BuscarPorQuery. ValorPadrao replaces a
    ''' Nothing result or any exception, and the error message appears only when ExibirMensagemErro
    ''' is true.
    ''' </summary>
    Public Function RetornarValorSql(Of T)(
        ByVal Sql As String,
        Optional ByVal ValorPadrao As T = Nothing,
        Optional ByVal ExibirMensagemErro As Boolean = False
    ) As T

        Try

            Dim ValorRetorno As T = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of T)(Sql)

            ' For a value type, T is never Nothing, so a result such as 0 is returned as is rather
            ' than replaced by ValorPadrao.
            RetornarValorSql = If(ValorRetorno Is Nothing, ValorPadrao, ValorRetorno)

        Catch ex As Exception

            If ExibirMensagemErro Then
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
            End If

            RetornarValorSql = ValorPadrao

        End Try

    End Function

End Module
