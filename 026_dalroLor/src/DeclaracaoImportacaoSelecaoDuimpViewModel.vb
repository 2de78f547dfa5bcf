' Turns an import declaration XML file into the application's own records. ObterDIFromXml parses
' the file into declaration entities. The Obter and Criar method pairs then look up or insert the
' master data those entities point to through ADODB recordsets: country, state, city, entity,
' unit, material and its supplier link. The Obter methods with Integer results give 0 when nothing
' matches. Each Criar for a child record needs the code its parent returned, so a country must
' exist before its state, a state before its city, and a city before an entity. CriarDeclaracao,
' CriarAdicao and CriarProduto finally map the parsed data into models and hand them to the
' declaration, addition and item view models.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Libraries
Imports Mivorio.Empresarial.Repositorio
Imports calviFen.DeclaracaoImportacao.Entities
Imports dalroLor.Sistema.ViewModels


''' <summary>
''' Keeps no fields of its own; every method works through GetRecordset or CnBanco and the session
''' codes Codigo_Usuario, Codigo_Filial and Variaveis, so instances are interchangeable between
''' calls.
''' </summary>
Public Class DeclaracaoImportacaoSelecaoDuimpViewModel
    Inherits Mivorio.Empresarial.Design.ViewModels.AppViewModel

    ''' <summary>
    ''' Returns Nothing, not an empty list, when the path is blank (Trim turns Nothing into an empty
    ''' string) or the file does not exist. Otherwise the whole file is read as UTF-8 text and
    ''' passed to LerDeclaracaoImposto, and the single parsed declaration is wrapped in a
    ''' one-element list. Read and parse errors reach the caller unchanged.
    ''' </summary>
    Public Function ObterDIFromXml(ByVal xmlPath As String) As List(Of DeclaracaoImportacao)

        Dim declaracoes As List(Of DeclaracaoImportacao)
        Try
            If Trim(xmlPath) = String.Empty Then Return Nothing

            declaracoes = Nothing
            If System.IO.File.Exists(xmlPath) Then
                Using reader As New IO.StreamReader(xmlPath, System.Text.Encoding.UTF8)
                    Dim di As DeclaracaoImportacao = calviFen.DeclaracaoImportacao.Services.DeclaracaoImportacao.LerDeclaracaoImposto(reader.ReadToEnd())
                    declaracoes = New List(Of DeclaracaoImportacao)
                    declaracoes.Add(di)
                End Using
            Else
                Return Nothing
            End If

            Return declaracoes

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Finds the country code for a CD_PAIS_BACEN number. The field value is interpolated into a
    ''' string that Visual Basic converts back to Integer on return. Return Nothing in an Integer
    ''' function yields 0, so callers get 0 when no country carries that number. When several rows
    ''' match, the first row's code is used.
    ''' </summary>
    Public Function ObterPais(ByVal nrBacen As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If IsNumeric(nrBacen) Then
                rsConsulta = GetRecordset($"SELECT CD_PAIS FROM TBL_ENDERECO_PAIS WHERE CD_PAIS_BACEN = {nrBacen}", True)
                If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_PAIS").Value}"
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            ' The recordset is closed only when its State shows it open, because the unopened
            ' Recordset created above stays closed if GetRecordset throws, and ADO raises an error
            ' on closing a closed recordset; the same guard ends every lookup and insert here.
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a country row and returns its key. The query filtered on CD_PAIS = 0 supplies an
    ''' updatable recordset with the table's columns for AddNew. CD_PAIS itself is never assigned
    ''' here, so the value read after Update is the one the database stored for the new row. Every
    ''' recordset insert in this class stamps CD_USUARIO and CD_USUARIOAT with Codigo_Usuario and
    ''' both dates with Funcoes.Busca_DataHora_Servidor.
    ''' </summary>
    Public Function CriarPais(ByVal dsPais As String, ByVal nrBacen As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_ENDERECO_PAIS WHERE CD_PAIS = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("DS_PAIS").Value = dsPais
            rsConsulta.Fields("CD_PAIS_BACEN").Value = nrBacen
            rsConsulta.Fields("X_ESTRANGEIRA").Value = 1
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_PAIS").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Matches a state by name inside one country, limited to rows whose DS_UF is 'EX'. That is the
    ''' value CriarEstado writes, so states inserted by this class are found again on a later
    ''' import. Apostrophes in the name are doubled so the text stays one SQL literal, and a Nothing
    ''' name becomes an empty pattern. Returns 0 when there is no match.
    ''' </summary>
    Public Function ObterEstado(ByVal dsEstado As String, ByVal cdPais As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If IsNumeric(cdPais) Then
                rsConsulta = GetRecordset($"SELECT CD_ESTADO FROM TBL_ENDERECO_ESTADOS WHERE CD_PAIS = {cdPais} AND DS_ESTADO like '{If(dsEstado, "").Replace("'", "''")}' AND DS_UF = 'EX'", True)
                If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_ESTADO").Value}"
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a state under cdPais with fixed values: DS_UF 'EX', mask "999.999.999", zero
    ''' AL_ICMS_DENTRO, AL_ICMS_FORA and PR_FCP, X_PAF_ECF False and profile "ND". As in CriarPais,
    ''' CD_ESTADO is left to the database and read back after Update. cdPais should be a code
    ''' returned by ObterPais or CriarPais.
    ''' </summary>
    Public Function CriarEstado(ByVal dsEstado As String, ByVal cdPais As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("DS_ESTADO").Value = dsEstado
            rsConsulta.Fields("CD_PAIS").Value = cdPais
            rsConsulta.Fields("DS_UF").Value = "EX"
            rsConsulta.Fields("DS_MARCARA_INSCRICAO").Value = "999.999.999"
            rsConsulta.Fields("AL_ICMS_DENTRO").Value = 0
            rsConsulta.Fields("AL_ICMS_FORA").Value = 0
            rsConsulta.Fields("X_PAF_ECF").Value = False
            rsConsulta.Fields("PR_FCP").Value = 0
            rsConsulta.Fields("DS_PERFIL_PAFECF").Value = "ND"
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_ESTADO").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Matches a city by name within one state, doubling apostrophes and turning a Nothing name
    ''' into an empty pattern. Unlike ObterEstado it does not filter on DS_UF, so it also finds
    ''' cities that were not inserted by CriarCidade. Returns 0 when nothing matches.
    ''' </summary>
    Public Function ObterCidade(ByVal dsCidade As String, ByVal cdEstado As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If IsNumeric(cdEstado) Then
                rsConsulta = GetRecordset($"SELECT CD_CIDADE FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = {cdEstado} AND DS_CIDADE like '{If(dsCidade, "").Replace("'", "''")}'", True)
                If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_CIDADE").Value}"
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a city under cdEstado with DS_UF 'EX', CD_RAIS "9999999", NR_CEP "00000-000", zero
    ''' AL_ISS and X_ESTRANGEIRA True, and returns the CD_CIDADE read after Update. The True flag
    ''' matters later: CriarEntidade reads X_ESTRANGEIRA of the entity's city to decide whether to
    ''' write NR_REGISTRO_INTERNACIONAL.
    ''' </summary>
    Public Function CriarCidade(ByVal dsCidade As String, ByVal cdEstado As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("DS_CIDADE").Value = dsCidade
            rsConsulta.Fields("CD_ESTADO").Value = cdEstado
            rsConsulta.Fields("DS_UF").Value = "EX"
            rsConsulta.Fields("CD_RAIS").Value = "9999999"
            rsConsulta.Fields("X_ESTRANGEIRA").Value = True
            rsConsulta.Fields("AL_ISS").Value = 0
            rsConsulta.Fields("NR_CEP").Value = "00000-000"
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_CIDADE").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up an entity by name through LIKE with apostrophes doubled. A hit has a side effect
    ''' before its code is returned: X_FORNECEDOR is set to 1, or X_TRANSPORTADOR when isFornecedor
    ''' is False, on that row. A miss returns 0 and writes nothing. There is no Catch here, so
    ''' database errors go straight to the caller after the Finally runs.
    ''' </summary>
    Public Function ObterEntidade(ByVal dsEntidade As String, Optional ByVal isFornecedor As Boolean = True) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE DS_ENTIDADE like '{If(dsEntidade, "").Replace("'", "''")}'", True)
            If rsConsulta.RecordCount > 0 Then
                If isFornecedor Then
                    CnBanco.Execute($"UPDATE TBL_ENTIDADES SET X_FORNECEDOR = 1 WHERE CD_ENTIDADE = {rsConsulta.Fields("CD_ENTIDADE").Value}")
                Else
                    CnBanco.Execute($"UPDATE TBL_ENTIDADES SET X_TRANSPORTADOR = 1 WHERE CD_ENTIDADE = {rsConsulta.Fields("CD_ENTIDADE").Value}")
                End If
                Return $"{rsConsulta.Fields("CD_ENTIDADE").Value}"
            Else
                ' This branch closes and clears the recordset itself, which is why the Finally
                ' below first checks for Nothing. Without that check the Finally would throw a
                ' NullReferenceException and replace the 0 result.
                rsConsulta.Close()
                rsConsulta = Nothing
                Return 0
            End If
        Finally
            If rsConsulta IsNot Nothing AndAlso rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts an entity from the parsed Fornecedor, tied to cdCidade and Codigo_Filial, with
    ''' X_FORNECEDOR or X_TRANSPORTADOR set to 1 as isFornecedor chooses. After Update it reads the
    ''' new CD_ENTIDADE. If that city's X_ESTRANGEIRA is true, the key is also written zero-padded
    ''' to 11 characters as NR_REGISTRO_INTERNACIONAL; for example, key 4821 gives "00000004821".
    ''' The key is returned as an Object converted to Integer.
    ''' </summary>
    Public Function CriarEntidade(ByVal fornecedor As Fornecedor, ByVal cdCidade As Integer, Optional ByVal isFornecedor As Boolean = True) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_CIDADE").Value = cdCidade
            rsConsulta.Fields("CD_FILIAL").Value = Codigo_Filial
            rsConsulta.Fields("DS_ENTIDADE").Value = fornecedor.RazaoSocial
            rsConsulta.Fields("DS_FANTASIA").Value = fornecedor.NomeFantasia
            rsConsulta.Fields("DS_ENDERECO").Value = fornecedor.Endereco
            rsConsulta.Fields("DS_BAIRRO").Value = fornecedor.Bairro
            rsConsulta.Fields("NR_CEP").Value = fornecedor.Cep
            rsConsulta.Fields("NR_NUMERO").Value = fornecedor.Numero
            rsConsulta.Fields("DS_COMPLEMENTO").Value = fornecedor.Complemento
            rsConsulta.Fields("NR_CPFCNPJ").Value = fornecedor.Cnpj
            ' The unformatted column drops dots, slashes and hyphens, so "11.222.333/0001-44"
            ' becomes "11222333000144"; this is one of the two columns ObterAdquirente compares
            ' against. fornecedor.Cnpj must not be Nothing here.
            rsConsulta.Fields("NR_CPFCNPJ_SEM_FORMATO").Value = fornecedor.Cnpj.Replace(".", "").Replace("/", "").Replace("-", "")
            rsConsulta.Fields("NR_IE").Value = fornecedor.InscEstadual
            If isFornecedor Then
                rsConsulta.Fields("X_FORNECEDOR").Value = 1
            Else
                rsConsulta.Fields("X_TRANSPORTADOR").Value = 1
            End If
            rsConsulta.Update()
            Dim result As Object = rsConsulta.Fields("CD_ENTIDADE").Value
            If Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_ESTRANGEIRA FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {cdCidade}") Then
                CnBanco.Execute($"UPDATE TBL_ENTIDADES SET NR_REGISTRO_INTERNACIONAL = '{result.ToString.PadLeft(11, "0"c)}' WHERE CD_ENTIDADE = {result}")
            End If
            Return result
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds an entity by tax number in two ways. The argument is compared with NR_CPFCNPJ after
    ''' SQL strips that column's dots, hyphens and slashes, and also with the stored
    ''' NR_CPFCNPJ_SEM_FORMATO. Only the column side is stripped, so the argument must already be
    ''' digits: "11222333000144" matches a row stored as "11.222.333/0001-44", but the formatted
    ''' text itself matches neither comparison. Returns 0 when nothing matches.
    ''' </summary>
    Public Function ObterAdquirente(ByVal nrCpfCnpj As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT CD_ENTIDADE FROM TBL_ENTIDADES where replace(replace(replace(NR_CPFCNPJ,'.',''),'-',''),'/','') like '{If(nrCpfCnpj, "").Replace("'", "''")}' OR NR_CPFCNPJ_SEM_FORMATO LIKE '{If(nrCpfCnpj, "").Replace("'", "''")}'", True)
            If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_ENTIDADE").Value}"
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds a material through the supplier product name, returning the first match's CD_MATERIAL
    ''' or 0. The name is cut to 250 characters, the same cut CriarMaterialFornecedor stores. The
    ''' LIKE wildcards [, % and _ are wrapped in brackets so they match literally. [ is escaped
    ''' first, so the brackets added for % and _ are not escaped again. dsProduto must not be
    ''' Nothing.
    ''' </summary>
    Public Function ObterProduto(ByVal dsProduto As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT CD_MATERIAL FROM TBL_MATERIAIS_FORNECEDOR WHERE DS_NOME_PRODUTO_FORNECEDOR like '{dsProduto.Substring(0, System.Math.Min(250, dsProduto.Length)).Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]").Replace("'", "''")}'", True)
            If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_MATERIAL").Value}"
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds a unit by its description, doubling apostrophes and treating Nothing as empty; returns
    ''' the first match's CD_UNIDADE or 0.
    ''' </summary>
    Public Function ObterUnidade(ByVal dsUnidade As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT CD_UNIDADE FROM TBL_MATERIAIS_UNIDADE WHERE DS_UNIDADE LIKE '{If(dsUnidade, "").Replace("'", "''")}'", True)
            If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_UNIDADE").Value}"
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Overload that reads the unit stored on a material record; it yields 0 when no material has
    ''' that code.
    ''' </summary>
    Public Function ObterUnidade(ByVal cdMaterial As Integer) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT CD_UNIDADE FROM TBL_MATERIAIS WHERE CD_MATERIAL = {cdMaterial}", True)
            If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("CD_UNIDADE").Value}"
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads CD_CME from the supplier link that matches both the material code and the product
    ''' name, using the name's first 250 characters with apostrophes doubled. cdMaterial passes
    ''' through FormatarCodigoNumerico, so non-numeric text throws before any query. A DBNull CD_CME
    ''' counts as no result and gives 0. Otherwise the empty interpolated text could not be
    ''' converted to Integer.
    ''' </summary>
    Public Function ObterCMEProduto(ByVal cdMaterial As String, ByVal dsProduto As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT CD_CME FROM TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL = {FormatarCodigoNumerico(cdMaterial)} AND DS_NOME_PRODUTO_FORNECEDOR like '{dsProduto.Substring(0, System.Math.Min(250, dsProduto.Length)).Replace("'", "''")}'", True)
            If rsConsulta.RecordCount > 0 AndAlso Not IsDBNull(rsConsulta.Fields("CD_CME").Value) Then Return $"{rsConsulta.Fields("CD_CME").Value}"
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a unit and returns its key. The abbreviation is taken from the start of the
    ''' description, so "CAIXA" gives "CAI", and DS_OBS gets a fixed note. Unlike the country, state
    ''' and city inserts, CD_UNIDADE is assigned from Funcoes.Busca_MaxItem before Update, and that
    ''' assigned value is returned. dsUnidade must not be Nothing.
    ''' </summary>
    Public Function CriarUnidade(ByVal dsUnidade As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("Select * FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("DS_UNIDADE").Value = dsUnidade
            rsConsulta.Fields("DS_ABREVIATURA").Value = IIf(dsUnidade.Length > 3, dsUnidade.Substring(0, 3), dsUnidade)
            rsConsulta.Fields("DS_OBS").Value = "Cadastro Automático Importação DI"
            rsConsulta.Fields("CD_UNIDADE").Value = Funcoes.Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE")
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_UNIDADE").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a material and returns the CD_MATERIAL it assigns from Funcoes.Busca_MaxItem.
    ''' cdCmeDUf, cdCmeFUf, cdGradeTributaria and calcularFcpIcms are written only when greater than
    ''' 0, so 0 leaves those columns as the new row received them. cdTipoItem and cdGenero are
    ''' padded to two digits: 5 becomes "05" and 3 becomes "03", the same two-digit form
    ''' ObterTipoItem queries with.
    ''' </summary>
    Public Function CriarMaterial(ByVal cdSubGrupo As Integer, ByVal cdTipoItem As Integer, ByVal cdCmeFUf As Integer, ByVal cdCmeDUf As Integer, ByVal cdGradeTributaria As Integer, ByVal cdOrigem As Integer, ByVal cdUnidade As Integer, ByVal dsMaterial As String, ByVal cdNCM As Integer, ByVal cdGenero As Integer, Optional ByVal calcularFcpIcms As Decimal = 0D) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_UNIDADE").Value = cdUnidade
            rsConsulta.Fields("CD_SUBGRUPO").Value = cdSubGrupo
            rsConsulta.Fields("CD_TIPO_ITEM").Value = cdTipoItem.ToString.PadLeft(2, "0"c)
            If cdCmeDUf > 0 Then rsConsulta.Fields("CD_CME_DUF").Value = cdCmeDUf
            If cdCmeFUf > 0 Then rsConsulta.Fields("CD_CME_FUF").Value = cdCmeFUf
            rsConsulta.Fields("CD_NCM").Value = cdNCM
            rsConsulta.Fields("CD_GENERO").Value = cdGenero.ToString("00")
            rsConsulta.Fields("CD_ORIGEM").Value = cdOrigem
            rsConsulta.Fields("NR_ORIGEM_MERCADORIA_TALROLIX").Value = 1
            ' Both description columns go through RetornarDescricaoMaterialFormatada, so they hold
            ' identical text of at most 200 characters.
            rsConsulta.Fields("DS_MATERIAL").Value = RetornarDescricaoMaterialFormatada(dsMaterial)
            rsConsulta.Fields("DS_MATERIAL_NF").Value = RetornarDescricaoMaterialFormatada(dsMaterial)
            If cdGradeTributaria > 0 Then rsConsulta.Fields("CD_GRADE_TRIBUTARIA").Value = cdGradeTributaria
            rsConsulta.Fields("CD_MATERIAL").Value = Funcoes.Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS")
            rsConsulta.Fields("NR_SITTRIBUTARIA_ECF").Value = "N"
            If calcularFcpIcms > 0 Then rsConsulta.Fields("X_CALCULA_FCP").Value = calcularFcpIcms
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_MATERIAL").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Cuts the name to 200 characters before replacing carriage returns with spaces and trimming,
    ''' so the result can end up shorter than 200. Line feeds are kept: "PARAFUSO" &amp; vbCrLf
    ''' &amp; "M8" becomes "PARAFUSO " &amp; vbLf &amp; "M8". A Nothing name throws.
    ''' </summary>
    Private Function RetornarDescricaoMaterialFormatada(ByVal nomeMaterial As String)
        Return nomeMaterial.Substring(0, System.Math.Min(200, nomeMaterial.Length)).Replace(vbCr, " ").Trim()
    End Function

    ''' <summary>
    ''' Parses the text as a 64-bit integer in the invariant culture and writes it back, so only a
    ''' plain integer literal reaches the SQL text. " 007" becomes "7" and "-12" stays "-12". Text
    ''' with letters or separators throws FormatException, and a value beyond Long throws
    ''' OverflowException, ending the calling lookup before any query runs.
    ''' </summary>
    Private Function FormatarCodigoNumerico(ByVal valor As String) As String
        Dim numero As Long = Long.Parse(valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Links a material to a supplier entity under the first 250 characters of the product name,
    ''' the same cut ObterProduto and ObterCMEProduto use when searching. CD_ITEM is fixed at 1 and
    ''' CD_MATERIAL_FORNECEDOR is an empty string. The value returned is the CD_MATERIAL just
    ''' written, i.e. cdMaterial itself, not a key of the link row.
    ''' </summary>
    Public Function CriarMaterialFornecedor(ByVal cdMaterial As Integer, ByVal cdFornecedor As Integer, ByVal dsMaterial As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_MATERIAL").Value = cdMaterial
            rsConsulta.Fields("CD_FORNECEDOR").Value = cdFornecedor
            rsConsulta.Fields("DS_NOME_PRODUTO_FORNECEDOR").Value = dsMaterial.Substring(0, System.Math.Min(250, dsMaterial.Length))
            rsConsulta.Fields("CD_MATERIAL_FORNECEDOR").Value = ""
            rsConsulta.Fields("CD_ITEM").Value = 1
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_MATERIAL").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stores PrFCPICMS in PR_FCP_MATERIAL for the material, with AL_ICMS_DIFAL_INTERNA 0 and the
    ''' state code from ObterCodigoUFEntidadeFilial, and returns CD_ID as read after Update. If the
    ''' branch's state cannot be resolved, that lookup gives 0 and 0 is written as CD_UF.
    ''' </summary>
    Public Function CriarMaterialDifalFCP(ByVal cdMaterial As Integer, ByVal PrFCPICMS As Decimal) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset("SELECT * FROM DBO.TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP WHERE CD_MATERIAL = 0")
            rsConsulta.AddNew()
            rsConsulta.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsConsulta.Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsConsulta.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
            rsConsulta.Fields("CD_MATERIAL").Value = cdMaterial
            rsConsulta.Fields("CD_UF").Value = ObterCodigoUFEntidadeFilial()
            rsConsulta.Fields("AL_ICMS_DIFAL_INTERNA").Value = 0.0
            rsConsulta.Fields("PR_FCP_MATERIAL").Value = PrFCPICMS
            rsConsulta.Update()
            Return rsConsulta.Fields("CD_ID").Value
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Follows the current branch to its entity, the entity to its city and the city to CD_ESTADO,
    ''' filtered by Variaveis.Codigo_Filial and Variaveis.Codigo_Empresa. The inner joins drop the
    ''' row when any link in that chain is missing, and the method then returns 0.
    ''' </summary>
    Public Function ObterCodigoUFEntidadeFilial() As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT TEC.CD_ESTADO FROM DBO.TBL_EMPRESAS_FILIAIS TEF INNER JOIN DBO.TBL_ENTIDADES TE ON TEF.CD_ENTIDADE = TE.CD_ENTIDADE INNER JOIN DBO.TBL_ENDERECO_CIDADES TEC ON TE.CD_CIDADE = TEC.CD_CIDADE WHERE TEF.CD_FILIAL = {Variaveis.Codigo_Filial} AND TEF.CD_EMPRESA = {Variaveis.Codigo_Empresa}", True)
            If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("CD_ESTADO").Value
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds a stored declaration by NR_DI through LIKE with apostrophes doubled, returning its ID,
    ''' or 0 when the number is not stored yet.
    ''' </summary>
    Public Function ObterDeclaracao(ByVal nrDeclaracao As String) As Integer
        Dim rsConsulta As Recordset = New Recordset()
        Try
            rsConsulta = GetRecordset($"SELECT ID FROM TBL_DECLARACAO_IMPORTACAO WHERE NR_DI LIKE '{If(nrDeclaracao, "").Replace("'", "''")}'", True)
            If rsConsulta.RecordCount > 0 Then Return $"{rsConsulta.Fields("ID").Value}"
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the description for a subgroup code, or Nothing when the code is empty or unknown.
    ''' The code goes through FormatarCodigoNumerico, so "0012" queries 12 and non-numeric text
    ''' throws; a Nothing argument throws at Length. ObterCMEFUF, ObterCMEDUF, ObterGradeTributaria,
    ''' ObterLote and ObterAlmoxarifado below follow the same rules against their own tables.
    ''' </summary>
    Public Function ObterSubGrupo(ByVal nrSubGrupo As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrSubGrupo.Length > 0 Then
                rsConsulta = GetRecordset($"SELECT DS_SUBGRUPO FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {FormatarCodigoNumerico(nrSubGrupo)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_SUBGRUPO").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Besides empty text, the literal "0" also returns Nothing without a query. Other codes are
    ''' normalised and padded to two digits, so "5" and "005" both put 05 into the query.
    ''' </summary>
    Public Function ObterTipoItem(ByVal nrTipoItem As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrTipoItem.Length > 0 AndAlso nrTipoItem <> "0" Then
                rsConsulta = GetRecordset($"SELECT DS_TIPOITEM FROM TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = {FormatarCodigoNumerico(nrTipoItem).PadLeft(2, "0"c)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_TIPOITEM").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    Public Function ObterCMEFUF(ByVal nrCMEFUF As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrCMEFUF.Length > 0 Then
                rsConsulta = GetRecordset($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {FormatarCodigoNumerico(nrCMEFUF)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_CME").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as ObterCMEFUF; both codes are looked up in TBL_CME.
    ''' </summary>
    Public Function ObterCMEDUF(ByVal nrCMEDUF As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrCMEDUF.Length > 0 Then
                rsConsulta = GetRecordset($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {FormatarCodigoNumerico(nrCMEDUF)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_CME").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    Public Function ObterGradeTributaria(ByVal nrGradeTributaria As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrGradeTributaria.Length > 0 Then
                rsConsulta = GetRecordset($"SELECT DS_GRADE FROM TBL_GRADE_TRIBUTARIA WHERE CD_GRADE = {FormatarCodigoNumerico(nrGradeTributaria)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_GRADE").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The lot code text checked here is the form CriarProduto later converts with Convert.ToInt32
    ''' for item.cdLote.
    ''' </summary>
    Public Function ObterLote(ByVal nrLote As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrLote.Length > 0 Then
                rsConsulta = GetRecordset($"SELECT DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {FormatarCodigoNumerico(nrLote)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_LOTE").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The warehouse code text checked here is the form CriarProduto later converts with
    ''' Convert.ToInt32 for item.cdAlmoxarifado.
    ''' </summary>
    Public Function ObterAlmoxarifado(ByVal nrAlmoxarifado As String) As String
        Dim rsConsulta As Recordset = New Recordset()
        Try
            If nrAlmoxarifado.Length > 0 Then
                rsConsulta = GetRecordset($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {FormatarCodigoNumerico(nrAlmoxarifado)}", True)
                If rsConsulta.RecordCount > 0 Then Return rsConsulta.Fields("DS_ALMOXARIFADO").Value
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        Finally
            If rsConsulta.State > 0 Then rsConsulta.Close()
            rsConsulta = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies header data from the parsed declaration into a DeclaracaoImportacaoModel for the
    ''' current branch with cdStatus 1, and attaches the cdFornecedor and cdTransportador codes. It
    ''' returns whatever DeclaracaoImportacaoViewModel.CriarDeclaracao returns. cdAdquirente is set
    ''' only when positive, so a 0 from ObterAdquirente leaves the model's own default in place.
    ''' </summary>
    Public Function CriarDeclaracao(ByVal declaracao As DeclaracaoImportacao, ByVal cdFornecedor As Integer, ByVal cdTransportador As Integer, ByVal cdAdquirente As Integer) As Integer
        Try

            Dim declaracaoImportacao As New DeclaracaoImportacaoModel()
            declaracaoImportacao.cdFilial = Codigo_Filial
            declaracaoImportacao.cdStatus = 1
            declaracaoImportacao.nrDi = declaracao.NumeroDI
            declaracaoImportacao.dtRegistro = declaracao.DataRegistro
            declaracaoImportacao.cdFornecedor = cdFornecedor
            declaracaoImportacao.cdTransportador = cdTransportador
            declaracaoImportacao.dsLocalDesembaraco = declaracao.CargaUrfEntradaNome
            If cdAdquirente > 0 Then declaracaoImportacao.cdAdquirente = cdAdquirente
            declaracaoImportacao.dtDesembaraco = declaracao.DataDesembaraco
            declaracaoImportacao.nrViaTransporte = declaracao.ViaTransporteCodigo
            declaracaoImportacao.nrFormaImportacao = declaracao.CaracterizacaoOperacaoCodigoTipo
            declaracaoImportacao.vlFrete = declaracao.FreteTotalReais
            declaracaoImportacao.vlSeguro = declaracao.SeguroTotalReais
            declaracaoImportacao.vlPesoLiquido = declaracao.CargaPesoLiquido
            declaracaoImportacao.vlPesoBruto = declaracao.CargaPesoBruto
            ' The complementary information is cut to 10,000 characters, so a 12,500-character
            ' text keeps its first 10,000; a Nothing value throws here.
            declaracaoImportacao.dsInformacaoComplementar = declaracao.InformacaoComplementar.Substring(0, System.Math.Min(declaracao.InformacaoComplementar.Length, 10000))
            Dim declaracaoImportacaoViewModel As New DeclaracaoImportacaoViewModel
            Return declaracaoImportacaoViewModel.CriarDeclaracao(declaracaoImportacao)

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps one addition's figures into a DeclaracaoImportacaoAdicaoModel under cdDeclaracao,
    ''' recording cdFornecedor as cdFabricante, and returns the result of
    ''' DeclaracaoImportacaoAdicaoViewModel.CriarAdicao. II, IPI, PIS and COFINS rates and amounts
    ''' are copied as given; the IPI base is the only value derived.
    ''' </summary>
    Public Function CriarAdicao(ByVal adicao As Adicao, ByVal cdFornecedor As Integer, ByVal cdDeclaracao As Integer) As Integer
        Try

            Dim declaracaoImportacaoAdicao As New DeclaracaoImportacaoAdicaoModel()
            declaracaoImportacaoAdicao.cdDeclaracao = cdDeclaracao
            declaracaoImportacaoAdicao.cdFabricante = cdFornecedor
            declaracaoImportacaoAdicao.nrAdicao = adicao.NumeroAdicao
            declaracaoImportacaoAdicao.vlPesoLiquido = adicao.DadosMercadoriaPesoLiquido
            declaracaoImportacaoAdicao.vlBCII = adicao.IiBaseCalculo
            declaracaoImportacaoAdicao.prBCII = adicao.IiAliquotaAdValorem
            declaracaoImportacaoAdicao.vlII = adicao.IiAliquotaValorRecolher
            declaracaoImportacaoAdicao.prIPI = adicao.IpiAliquotaAdValorem
            declaracaoImportacaoAdicao.vlIPI = adicao.IpiAliquotaValorRecolher

            ' The IPI rate arrives as a percentage, so the base is recovered as amount divided by
            ' rate/100: 150.00 due at a rate of 15 gives 150 / 0.15 = 1000.00. A rate of 0 leaves
            ' the base unset and avoids dividing by zero.
            Dim prIPI As Decimal = declaracaoImportacaoAdicao.prIPI / 100.0
            If prIPI > 0 Then
                declaracaoImportacaoAdicao.vlBCIPI = (declaracaoImportacaoAdicao.vlIPI / prIPI)
            End If
            ' PIS and COFINS share the single PisCofinsBaseCalculoValor, so vlBCCofinfs and
            ' vlBCPIS always hold the same value.
            declaracaoImportacaoAdicao.vlBCCofinfs = adicao.PisCofinsBaseCalculoValor
            declaracaoImportacaoAdicao.prCofins = adicao.CofinsAliquotaAdValorem
            declaracaoImportacaoAdicao.vlCofins = adicao.CofinsAliquotaValorRecolher
            declaracaoImportacaoAdicao.vlBCPIS = adicao.PisCofinsBaseCalculoValor
            declaracaoImportacaoAdicao.prPIS = adicao.PisPasepAliquotaAdValorem
            declaracaoImportacaoAdicao.vlPIS = adicao.PisPasepAliquotaValorRecolher

            Dim declaracaoImportacaoAdicaoViewModel As New DeclaracaoImportacaoAdicaoViewModel
            Return declaracaoImportacaoAdicaoViewModel.CriarAdicao(declaracaoImportacaoAdicao)

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one item of an addition and returns the result of
    ''' DeclaracaoImportacaoAdicaoItensViewModel.CriarItem. The parsed Mercadoria supplies the
    ''' material code, the CdCME nature code, the unit conversion, the quantity and the unit price.
    ''' Net weight, item number, ICMS rate, lot and warehouse come from the arguments.
    ''' </summary>
    Public Function CriarProduto(ByVal mercadoria As Mercadoria, ByVal adicao As Adicao, ByVal cdDeclaracao As Integer, ByVal peso As Decimal, ByVal cdItem As Integer, ByVal vlPrIcms As Decimal, ByVal cdLote As String, ByVal cdAlmoxarifado As String) As Integer
        Try

            Dim itemViewModel As New DeclaracaoImportacaoAdicaoItensViewModel
            Dim item As New DeclaracaoImportacaoAdicaoItemModel()
            item.cdDeclaracao = cdDeclaracao
            item.nrAdicao = adicao.NumeroAdicao
            item.cdItem = cdItem
            item.nrItemAdicao = mercadoria.NumeroSequencialItem
            item.cdMaterial = mercadoria.Codigo
            item.cdNatureza = mercadoria.CdCME
            item.cdUnidadeConversao = mercadoria.CdUnidadeConversao
            item.nrQuantidade = mercadoria.Quantidade
            item.vlUnitario = mercadoria.ValorUnitario
            item.vlPesoLiquido = peso
            ' The unit of measure is looked up in the database by ObterUnidade with
            ' mercadoria.Codigo rather than taken from the parsed data; a miss gives 0.
            item.cdUnidadeMedida = ObterUnidade(mercadoria.Codigo)
            item.vlPrIcms = vlPrIcms

            ' Each regime flag is 1 only when the regime name equals "SUSPENSAO" and 0 for any
            ' other name, including Nothing.
            item.ipiRegimeTributacao = If(adicao.IpiRegimeTributacaoNome = "SUSPENSAO", 1, 0)
            item.pisCofinsRegimeTributacao = If(adicao.PisCofinsRegimeTributacaoNome = "SUSPENSAO", 1, 0)
            item.iiRegimeTributacao = If(adicao.IiRegimeTributacaoNome = "SUSPENSAO", 1, 0)

            ' Lot and warehouse codes are optional text. An empty string, and under Visual Basic
            ' string comparison also Nothing, skips the field. Non-numeric text makes
            ' Convert.ToInt32 throw, and no item is created.
            If cdLote <> "" Then item.cdLote = Convert.ToInt32(cdLote)
            If cdAlmoxarifado <> "" Then item.cdAlmoxarifado = Convert.ToInt32(cdAlmoxarifado)

            Return itemViewModel.CriarItem(item)

        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
