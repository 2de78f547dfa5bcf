' Builds the unsigned NF-e 4.00 XML for one note from database views and writes it to disk. Both
' public entry points call the same generator; a flag picks the views and the key column. The
' generator reads the note, its DANFE header, the items and the installments through "?"-parameter
' queries. It reuses or composes the 44-digit access key and streams every group forward-only
' through an XmlTextWriter. While writing the items it adds up the amounts that the total group
' needs, so that group can only be written after the item loop. The small shared helpers turn
' database fields into trimmed text, digits only, or dot-decimal numbers.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

''' <summary>
''' NF-e 4.00 builders for sales invoices (SEL_NOTAS_FATURAMENTO, key CD_LANCAMENTO) and other
''' notes (SEL_NOTAS_EMITIDAS, key CD_NOTA). Each writes the unsigned NFe\Geradas\&lt;key&gt;-nfe.xml
''' that Assinar type "0" signs, and returns the 44-digit access key in Nr_ChaveNFE.
''' </summary>
Partial Public Class nfe

    ''' <summary>
    ''' Passes False, so the generator reads the FATURAMENTO views keyed on CD_LANCAMENTO. If the
    ''' note or its DANFE header has no row, the generator returns before touching Nr_ChaveNFE, and
    ''' the caller's value stays as it was.
    ''' </summary>
    Public Sub CriaXmlNfeFaturamento(ByRef Nr_ChaveNFE As String, ByVal Cod_Lancamento As String)
        Gerar_XML_NFe_4_00(Nr_ChaveNFE, Cod_Lancamento, False)
    End Sub

    ''' <summary>
    ''' Passes True, so the generator reads the EMITIDAS views keyed on CD_NOTA and the OUTRAS_NOTAS
    ''' DANFE view.
    ''' </summary>
    Public Sub XML_NFE_Outras_Notas_3_10(ByRef Nr_ChaveNFE As String, ByVal Cod_Lancamento As String)
        Gerar_XML_NFe_4_00(Nr_ChaveNFE, Cod_Lancamento, True)
    End Sub

    ''' <summary> Runs a query whose "?" markers take the given values in order. </summary>
    Private Function Consulta_NFe(ByVal Ds_SQL As String, ByVal ParamArray Valores() As Object) As ADODB.Recordset
        ' Each value becomes one positional input parameter. Strings are sent as adVarChar with
        ' size 255; any other value is sent as adBigInt, which is why callers pass Long values.
        ' Only values are parameters, so table and column names must be joined into Ds_SQL by the
        ' caller.
        Dim comando As New ADODB.Command
        comando.ActiveConnection = ConexaoBd.CnBanco
        comando.CommandText = Ds_SQL
        For Each valor As Object In Valores
            comando.Parameters.Append(comando.CreateParameter("", If(TypeOf valor Is String, ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adBigInt), ADODB.ParameterDirectionEnum.adParamInput, 255, valor))
        Next
        ' Returns the open recordset; every caller tests EOF before reading fields.
        Return comando.Execute()
    End Function

    ''' <summary> The field as trimmed text, "" for DBNull. </summary>
    Private Shared Function Campo_NFe(ByVal rs As ADODB.Recordset, ByVal Ds_Campo As String) As String
        ' CStr formats numbers and dates with the current culture, so numeric fields that must
        ' keep a dot decimal go through Numero_Campo_NFe or Valor_NFe instead.
        Dim valor As Object = rs.Fields(Ds_Campo).Value
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return Trim(CStr(valor))
    End Function

    Private Shared Function Numeros_NFe(ByVal Ds_Texto As String) As String
        ' Appending "" turns Nothing into an empty string before the regex runs. For example,
        ' "(11) 4567-89" becomes "11456789". The callers use this for CNPJ, CPF, IE, CEP, NCM,
        ' CFOP, phone and municipality codes.
        Return Regex.Replace(Ds_Texto & "", "[^0-9]", "")
    End Function

    ''' <summary> A number with a dot and the given decimals, e.g. 12.5 with 2 gives "12.50". </summary>
    Private Shared Function Valor_NFe(ByVal Valor As Object, Optional ByVal Casas As Integer = 2) As String
        ' Nothing, DBNull and non-numeric input all format as zero, e.g. "0.00". The "F" format
        ' rounds to Casas decimals with the invariant culture, so 1.23456 with 4 gives "1.2346"
        ' whatever the machine's locale.
        Dim numero As Double = If(Valor Is Nothing OrElse IsDBNull(Valor) OrElse Not IsNumeric(Valor), 0, CDbl(Valor))
        Return numero.ToString("F" & Casas, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Applies the same zero rules as Valor_NFe but returns a Double. This is the form used for
    ''' sums, for the "&gt; 0" tests that decide optional tags, and for the totals.
    ''' </summary>
    Private Shared Function Numero_Campo_NFe(ByVal rs As ADODB.Recordset, ByVal Ds_Campo As String) As Double
        Dim valor As Object = rs.Fields(Ds_Campo).Value
        If valor Is Nothing OrElse IsDBNull(valor) OrElse Not IsNumeric(valor) Then Return 0
        Return CDbl(valor)
    End Function

    ''' <summary> CNPJ for 14 digits, else CPF. </summary>
    Private Shared Sub Documento_NFe(ByVal xml As XmlTextWriter, ByVal Nr_Documento As String)
        ' Only an exact length of 14 gives CNPJ. Any other length, 11 digits or an empty string
        ' included, is written as CPF, so callers pass digits only.
        xml.WriteElementString(If(Len(Nr_Documento) = 14, "CNPJ", "CPF"), Nr_Documento)
    End Sub

    ''' <summary>
    ''' The groups are written strictly in document order: ide, emit, dest, each det, total, transp,
    ''' cobr, pag, infAdic. Moving a block changes the element order in the file. Nr_ChaveNFE must
    ''' be settled before the file name and the Id attribute are built.
    ''' </summary>
    Private Sub Gerar_XML_NFe_4_00(ByRef Nr_ChaveNFE As String, ByVal Cod_Lancamento As String, ByVal X_Outras As Boolean)
        Dim xml As XmlTextWriter = Nothing
        Try
            ' DoEvents lets the status bar repaint before the queries and the file writing start.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo XML NF-e."
            System.Windows.Forms.Application.DoEvents()

            ' Val reads leading digits only, so "123abc" gives 123 and an empty key gives 0. A key
            ' of 0 normally finds no row and makes the method exit at the EOF test.
            Dim Cd_Lancamento As Long = CLng(Val(Cod_Lancamento))
            Dim Ds_Campo As String = If(X_Outras, "CD_NOTA", "CD_LANCAMENTO")
            Dim Ds_Sufixo As String = If(X_Outras, "EMITIDAS", "FATURAMENTO")

            Dim nota As ADODB.Recordset = Consulta_NFe("SELECT * FROM DBO.SEL_NOTAS_" & Ds_Sufixo & " WHERE " & Ds_Campo & " = ?", Cd_Lancamento)
            ' The DANFE header view is always filtered on CD_LANCAMENTO, with the same number used
            ' for the note view, even when the note view is keyed on CD_NOTA.
            Dim cab As ADODB.Recordset = Consulta_NFe("SELECT * FROM DBO.SRE_NFE_" & If(X_Outras, "OUTRAS_NOTAS", "FATURAMENTO") & "_DANFE WHERE CD_LANCAMENTO = ?", Cd_Lancamento)
            ' Returns without a file and without an error when either row is missing.
            If nota.EOF OrElse cab.EOF Then Exit Sub

            ' The first item gives the nature of the operation and, by the length of its tax
            ' situation (origin + CST, or origin + CSOSN), the tax regime.
            Dim primeiro As ADODB.Recordset = Consulta_NFe("SELECT TOP 1 DS_NATUREZA, DS_SITTRIBUTARIA FROM DBO.SEL_NOTAS_" & Ds_Sufixo & "_ITENS WHERE " & Ds_Campo & " = ? ORDER BY CD_ITEM", Cd_Lancamento)
            Dim Ds_Natureza As String = If(primeiro.EOF, "", Campo_NFe(primeiro, "DS_NATUREZA"))
            ' For example, "0102" has four characters, so the note is treated as Simples and CRT
            ' becomes 1. "000" has three, and an empty item list leaves X_Simples False, which
            ' writes CRT 3.
            Dim X_Simples As Boolean = Not primeiro.EOF AndAlso Len(Campo_NFe(primeiro, "DS_SITTRIBUTARIA")) = 4

            Dim Nr_CNPJ_Emitente As String = Numeros_NFe(Campo_NFe(cab, "NR_CPFCNPJ_EMITENTE"))
            Dim Ds_UF_Emitente As String = Campo_NFe(cab, "DS_UF_EMITENTE")
            Dim Ds_UF_Cliente As String = Campo_NFe(cab, "DS_UF_CLIENTE")
            ' A null or unreadable DT_EMISSAO makes CDate throw, which ends in the Catch below.
            Dim Dt_Emissao As Date = CDate(nota.Fields("DT_EMISSAO").Value)
            ' Going through Val and CLng drops leading zeros, so "000123" becomes "123" for both
            ' nNF and the key. The series is normalised the same way.
            Dim Nr_Documento As String = CStr(CLng(Val(Campo_NFe(nota, "NR_DOCUMENTO"))))
            Dim Nr_Serie As String = CStr(CLng(Val(Campo_NFe(cab, "NR_SERIE_DANFE"))))

            ' The key stored at billing is kept; without one it is composed as at billing.
            Nr_ChaveNFE = Numeros_NFe(Campo_NFe(nota, "NR_CHAVE_NFE"))
            ' Any stored value that does not reduce to exactly 44 digits is replaced by a composed
            ' key. cDV and cNF receive output from the call, but the XML below reads both back
            ' from the key itself.
            If Len(Nr_ChaveNFE) <> 44 Then
                Dim cDV As String = "", cNF As String = ""
                Nr_ChaveNFE = ChaveAcesso_NFE_3_10(CStr(UF_N(Ds_UF_Emitente)), Format(Dt_Emissao, "yy"), Format(Dt_Emissao, "MM"), Nr_CNPJ_Emitente, "55", Nr_Serie, Nr_Documento, "1", cDV, cNF, Cd_Lancamento)
            End If

            Dim Ds_Ambiente As String = Ambiente_NFE()
            Dim filial As ADODB.Recordset = Consulta_NFe("SELECT CD_RAIS_FILIAL FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", CLng(Val(Campo_NFe(nota, "CD_EMPRESA"))), CLng(Val(Campo_NFe(nota, "CD_FILIAL"))))
            ' A missing branch or city row leaves the municipality code empty, and an empty cMunFG
            ' or cMun element is then written.
            Dim Cd_Mun_Emitente As String = If(filial.EOF, "", Numeros_NFe(Campo_NFe(filial, "CD_RAIS_FILIAL")))
            Dim cidade As ADODB.Recordset = Consulta_NFe("SELECT CD_RAIS FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = ?", CLng(Val(Campo_NFe(nota, "CD_CIDADE_CLIENTE"))))
            Dim Cd_Mun_Cliente As String = If(cidade.EOF, "", Numeros_NFe(Campo_NFe(cidade, "CD_RAIS")))

            ' Server time on the emission date with the local UTC offset, as the cancellation file.
            Dim Dh_Servidor As Date = CDate(Busca_DataHora_Servidor(4))
            ' TimeSpan.ToString gives "-03:00:00" for a negative offset, and the first six
            ' characters give "-03:00". A positive "01:00:00" is cut to "01:00" and prefixed to
            ' "+01:00"; zero gives "+00:00". The offset is taken at the current moment, not at the
            ' emission date.
            Dim Ds_Offset As String = Mid(System.TimeZone.CurrentTimeZone.GetUtcOffset(Now).ToString, 1, 6)
            If Not Ds_Offset.StartsWith("-") Then Ds_Offset = "+" & Mid(Ds_Offset, 1, 5)

            ' The file name is the access key, so the existing file for the same key is deleted
            ' first and the writer starts from nothing.
            Dim Ds_Arquivo As String = My.Application.Info.DirectoryPath & "\NFe\Geradas\" & Nr_ChaveNFE & "-nfe.xml"
            Directory.CreateDirectory(Path.GetDirectoryName(Ds_Arquivo))
            If File.Exists(Ds_Arquivo) Then File.Delete(Ds_Arquivo)

            ' UTF8Encoding(False) writes no byte-order mark; WriteStartDocument adds the XML
            ' declaration.
            xml = New XmlTextWriter(Ds_Arquivo, New System.Text.UTF8Encoding(False))
            xml.WriteStartDocument()
            xml.WriteStartElement("NFe")
            ' The default namespace comes from Ds_Namespace_NFe; every child is written without a
            ' prefix and so inherits it.
            xml.WriteAttributeString("xmlns", Ds_Namespace_NFe)
            xml.WriteStartElement("infNFe")
            xml.WriteAttributeString("versao", "4.00")
            ' Id is "NFe" followed by the 44 digits, 47 characters in all.
            xml.WriteAttributeString("Id", "NFe" & Nr_ChaveNFE)

            '--- ide
            Dim Nr_Finalidade As String = Campo_NFe(nota, "NR_FINALIDADE_NFE")
            ' A finality that is empty or non-numeric falls back to "1". The value "3" or "4"
            ' later removes cobr and switches pag to tPag 90.
            If Not IsNumeric(Nr_Finalidade) Then Nr_Finalidade = "1"
            xml.WriteStartElement("ide")
            ' cUF (positions 1-2), cNF (36-43) and cDV (the last character) are sliced from the
            ' key with 1-based Mid and Right. They always agree with the key, whether it was
            ' stored or composed.
            xml.WriteElementString("cUF", Mid(Nr_ChaveNFE, 1, 2))
            xml.WriteElementString("cNF", Mid(Nr_ChaveNFE, 36, 8))
            xml.WriteElementString("natOp", Left(RemoverCaracteresEspeciais(Ds_Natureza), 60))
            xml.WriteElementString("mod", "55")
            xml.WriteElementString("serie", Nr_Serie)
            xml.WriteElementString("nNF", Nr_Documento)
            ' The date comes from the emission date and the time of day from the server, giving
            ' the form yyyy-MM-ddTHH:mm:ss followed by the offset, e.g. "-03:00".
            xml.WriteElementString("dhEmi", Format(Dt_Emissao, "yyyy-MM-dd") & "T" & Format(Dh_Servidor, "HH:mm:ss") & Ds_Offset)
            ' Only a header value of exactly "0" writes tpNF 0; anything else, empty included,
            ' writes 1.
            xml.WriteElementString("tpNF", If(Campo_NFe(cab, "NR_TIPO_NFE") = "0", "0", "1"))
            ' A client UF of "EX" gives 3 and the same UF as the emitter gives 1. Every other case
            ' gives 2, including an empty client UF when the emitter's UF is filled.
            xml.WriteElementString("idDest", If(Ds_UF_Cliente = "EX", "3", If(Ds_UF_Cliente = Ds_UF_Emitente, "1", "2")))
            xml.WriteElementString("cMunFG", Cd_Mun_Emitente)
            xml.WriteElementString("tpImp", "1")
            xml.WriteElementString("tpEmis", "1")
            xml.WriteElementString("cDV", Right(Nr_ChaveNFE, 1))
            xml.WriteElementString("tpAmb", Ds_Ambiente)
            xml.WriteElementString("finNFe", Nr_Finalidade)
            ' indFinal is 1 whenever the client IE has no digits, which includes the text
            ' "ISENTO".
            xml.WriteElementString("indFinal", If(Numeros_NFe(Campo_NFe(cab, "NR_IE_CLIENTE")) = "", "1", "0"))
            xml.WriteElementString("indPres", "9")
            xml.WriteElementString("procEmi", "0")
            xml.WriteElementString("verProc", Left(My.Application.Info.Version.ToString, 20))
            xml.WriteEndElement()

            '--- emit
            xml.WriteStartElement("emit")
            Documento_NFe(xml, Nr_CNPJ_Emitente)
            xml.WriteElementString("xNome", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_EMITENTE")), 60))
            xml.WriteStartElement("enderEmit")
            xml.WriteElementString("xLgr", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_ENDERECO_EMITENTE")), 60))
            ' An empty number becomes "SN" before cleaning and the cut to 60 characters.
            xml.WriteElementString("nro", Left(RemoverCaracteresEspeciais(If(Campo_NFe(cab, "NR_NUMERO_EMITENTE") = "", "SN", Campo_NFe(cab, "NR_NUMERO_EMITENTE"))), 60))
            xml.WriteElementString("xBairro", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_BAIRRO_EMITENTE")), 60))
            xml.WriteElementString("cMun", Cd_Mun_Emitente)
            xml.WriteElementString("xMun", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_CIDADE_EMITENTE")), 60))
            xml.WriteElementString("UF", Ds_UF_Emitente)
            xml.WriteElementString("CEP", Numeros_NFe(Campo_NFe(cab, "NR_CEP_FILIAL")))
            xml.WriteElementString("cPais", "1058")
            xml.WriteElementString("xPais", "BRASIL")
            Dim Nr_Fone_Emitente As String = Numeros_NFe(Campo_NFe(cab, "NR_DDD_EMITENTE") & Campo_NFe(cab, "NR_TELEFONE_EMITENTE"))
            ' The area code and number are joined and stripped to digits; "11" and "3456-7890"
            ' give "1134567890". The phone is written only when at least 6 digits remain, cut to
            ' 14.
            If Len(Nr_Fone_Emitente) >= 6 Then xml.WriteElementString("fone", Left(Nr_Fone_Emitente, 14))
            xml.WriteEndElement()
            xml.WriteElementString("IE", Numeros_NFe(Campo_NFe(cab, "NR_IE_EMITENTE")))
            ' X_Simples comes from the length of the first item's tax situation, so a single note
            ' never mixes CRT values.
            xml.WriteElementString("CRT", If(X_Simples, "1", "3"))
            xml.WriteEndElement()

            '--- dest
            Dim Nr_CNPJ_Cliente As String = Numeros_NFe(Campo_NFe(cab, "NR_CPFCNPJ_CLIENTE"))
            Dim Nr_IE_Cliente As String = Campo_NFe(cab, "NR_IE_CLIENTE")
            xml.WriteStartElement("dest")
            If Ds_UF_Cliente = "EX" Then
                ' Foreign clients get the digits of the CPF/CNPJ field as idEstrangeiro; the value
                ' may be empty.
                xml.WriteElementString("idEstrangeiro", Nr_CNPJ_Cliente)
            Else
                Documento_NFe(xml, Nr_CNPJ_Cliente)
            End If
            ' With Ds_Ambiente "2" the client name is replaced by fixed text; the address and
            ' documents are still the real ones.
            If Ds_Ambiente = "2" Then
                xml.WriteElementString("xNome", "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL")
            Else
                xml.WriteElementString("xNome", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_CLIENTE")), 60))
            End If
            xml.WriteStartElement("enderDest")
            xml.WriteElementString("xLgr", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_ENDERECO_CLIENTE")), 60))
            xml.WriteElementString("nro", Left(RemoverCaracteresEspeciais(If(Campo_NFe(cab, "NR_NUMERO_CLIENTE") = "", "SN", Campo_NFe(cab, "NR_NUMERO_CLIENTE"))), 60))
            If Campo_NFe(cab, "DS_COMPLEMENTO_CLIENTE") <> "" Then xml.WriteElementString("xCpl", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_COMPLEMENTO_CLIENTE")), 60))
            xml.WriteElementString("xBairro", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_BAIRRO_CLIENTE")), 60))
            ' "EX" clients get the fixed municipality code and name. The three tags that follow
            ' are skipped for them, so a foreign address has no CEP or country.
            xml.WriteElementString("cMun", If(Ds_UF_Cliente = "EX", "9999999", Cd_Mun_Cliente))
            xml.WriteElementString("xMun", If(Ds_UF_Cliente = "EX", "EXTERIOR", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_CIDADE_CLIENTE")), 60)))
            xml.WriteElementString("UF", Ds_UF_Cliente)
            If Ds_UF_Cliente <> "EX" Then
                xml.WriteElementString("CEP", Numeros_NFe(Campo_NFe(cab, "NR_CEP_CLIENTE")))
                xml.WriteElementString("cPais", "1058")
                xml.WriteElementString("xPais", "BRASIL")
            End If
            Dim Nr_Fone_Cliente As String = Numeros_NFe(Campo_NFe(cab, "NR_DDD_CLIENTE") & Campo_NFe(cab, "NR_TELEFONE_CLIENTE"))
            If Len(Nr_Fone_Cliente) >= 6 Then xml.WriteElementString("fone", Left(Nr_Fone_Cliente, 14))
            xml.WriteEndElement()
            ' 1 contributor with IE, 2 exempt ("ISENTO"), 9 non-contributor.
            If UCase(Nr_IE_Cliente) = "ISENTO" Then
                xml.WriteElementString("indIEDest", "2")
            ElseIf Numeros_NFe(Nr_IE_Cliente) <> "" AndAlso Ds_UF_Cliente <> "EX" Then
                xml.WriteElementString("indIEDest", "1")
                xml.WriteElementString("IE", Numeros_NFe(Nr_IE_Cliente))
            Else
                xml.WriteElementString("indIEDest", "9")
            End If
            xml.WriteEndElement()

            '--- det: the item view joined to its table for the PIS/COFINS base and rate
            Dim itens As ADODB.Recordset = Consulta_NFe("SELECT I.*, T.AL_PIS AS AL_PIS_NFE, T.VL_BASE_PIS AS VL_BASE_PIS_NFE, T.AL_COFINS AS AL_COFINS_NFE, T.VL_BASE_COFINS AS VL_BASE_COFINS_NFE " &
                                                         "FROM DBO.SEL_NOTAS_" & Ds_Sufixo & "_ITENS I INNER JOIN DBO.TBL_NOTAS_" & Ds_Sufixo & "_ITENS T ON T.CD_ID = I.CD_ID " &
                                                         "WHERE I." & Ds_Campo & " = ? ORDER BY I.CD_ITEM", Cd_Lancamento)
            ' The accumulators start at zero and are written in the total group after the loop.
            Dim Vl_BC As Double, Vl_ICMS As Double, Vl_BCST As Double, Vl_ST As Double, Vl_Prod As Double, Vl_Frete As Double, Vl_Seg As Double
            Dim Vl_Desc As Double, Vl_IPI As Double, Vl_PIS As Double, Vl_COFINS As Double, Vl_Outro As Double
            Dim Nr_Item As Integer = 0
            Do While Not itens.EOF
                Nr_Item += 1
                ' vProd is computed here, not read: quantity times unit price, rounded to 2
                ' decimals. For example, 3 × 0.3333 = 0.9999 gives 1.00. Math.Round sends exact
                ' midpoints to the even digit.
                Dim Vl_Produto As Double = Math.Round(Numero_Campo_NFe(itens, "NR_QUANTIDADE") * Numero_Campo_NFe(itens, "VL_UNITARIO"), 2)
                ' The item's own discount and its share of the note discount are added into one
                ' vDesc.
                Dim Vl_Desconto As Double = Numero_Campo_NFe(itens, "VL_DESCONTO_ITEM") + Numero_Campo_NFe(itens, "VL_DESCONTO_RATEADO")
                Dim Vl_Frete_Item As Double = Numero_Campo_NFe(itens, "VL_FRETE")
                Dim Vl_Seguro_Item As Double = Numero_Campo_NFe(itens, "VL_SEGURO")
                Dim Vl_Outras_Item As Double = Numero_Campo_NFe(itens, "VL_OUTRAS")

                xml.WriteStartElement("det")
                xml.WriteAttributeString("nItem", CStr(Nr_Item))
                xml.WriteStartElement("prod")
                xml.WriteElementString("cProd", Campo_NFe(itens, "CD_MATERIAL"))
                xml.WriteElementString("cEAN", "SEM GTIN")
                xml.WriteElementString("xProd", Left(RemoverCaracteresEspeciais(Campo_NFe(itens, "DS_MATERIAL")), 120))
                xml.WriteElementString("NCM", Numeros_NFe(Campo_NFe(itens, "CD_NCM")))
                xml.WriteElementString("CFOP", Numeros_NFe(Campo_NFe(itens, "DS_CFOP")))
                xml.WriteElementString("uCom", Left(Campo_NFe(itens, "DS_UNIDADE"), 6))
                ' Quantity uses 4 decimals and unit price 10, read from the raw fields, so the
                ' vProd above can differ from quantity × vUnCom as written.
                xml.WriteElementString("qCom", Valor_NFe(itens.Fields("NR_QUANTIDADE").Value, 4))
                xml.WriteElementString("vUnCom", Valor_NFe(itens.Fields("VL_UNITARIO").Value, 10))
                xml.WriteElementString("vProd", Valor_NFe(Vl_Produto))
                xml.WriteElementString("cEANTrib", "SEM GTIN")
                xml.WriteElementString("uTrib", Left(Campo_NFe(itens, "DS_UNIDADE"), 6))
                xml.WriteElementString("qTrib", Valor_NFe(itens.Fields("NR_QUANTIDADE").Value, 4))
                xml.WriteElementString("vUnTrib", Valor_NFe(itens.Fields("VL_UNITARIO").Value, 10))
                ' Freight, insurance, discount and other charges are optional tags written only
                ' when positive; zero or negative values are left out of the item.
                If Vl_Frete_Item > 0 Then xml.WriteElementString("vFrete", Valor_NFe(Vl_Frete_Item))
                If Vl_Seguro_Item > 0 Then xml.WriteElementString("vSeg", Valor_NFe(Vl_Seguro_Item))
                If Vl_Desconto > 0 Then xml.WriteElementString("vDesc", Valor_NFe(Vl_Desconto))
                If Vl_Outras_Item > 0 Then xml.WriteElementString("vOutro", Valor_NFe(Vl_Outras_Item))
                xml.WriteElementString("indTot", "1")
                xml.WriteEndElement()

                xml.WriteStartElement("imposto")
                ' Writes the ICMS group first inside imposto. The return value tells whether this
                ' item's own ICMS base and value go into the totals.
                Dim X_ICMS_Proprio As Boolean = Gerar_ICMS_NFe(xml, itens)

                ' IPI only where the item carries it, taxed output (CST 50, one of listaCSTGeraTagIPI).
                Dim Vl_IPI_Item As Double = Numero_Campo_NFe(itens, "VL_IPI")
                ' The item's IPI value alone decides whether the group exists; cEnq and CST are
                ' fixed values.
                If Vl_IPI_Item > 0 Then
                    xml.WriteStartElement("IPI")
                    xml.WriteElementString("cEnq", "999")
                    xml.WriteStartElement("IPITrib")
                    xml.WriteElementString("CST", "50")
                    xml.WriteElementString("vBC", Valor_NFe(itens.Fields("VL_BASE_IPI").Value))
                    xml.WriteElementString("pIPI", Valor_NFe(itens.Fields("AL_IPI").Value, 4))
                    xml.WriteElementString("vIPI", Valor_NFe(Vl_IPI_Item))
                    xml.WriteEndElement()
                    xml.WriteEndElement()
                End If

                Dim Vl_PIS_Item As Double = Numero_Campo_NFe(itens, "VL_PIS")
                Dim Vl_COFINS_Item As Double = Numero_Campo_NFe(itens, "VL_COFINS")
                ' The base and rate come from the aliased table columns of the join, while the PIS
                ' and COFINS values come from the view.
                Gerar_PIS_COFINS_NFe(xml, "PIS", Vl_PIS_Item, itens.Fields("VL_BASE_PIS_NFE").Value, itens.Fields("AL_PIS_NFE").Value)
                Gerar_PIS_COFINS_NFe(xml, "COFINS", Vl_COFINS_Item, itens.Fields("VL_BASE_COFINS_NFE").Value, itens.Fields("AL_COFINS_NFE").Value)
                xml.WriteEndElement()

                ' infAdProd follows imposto inside det and is limited to 500 characters.
                If Campo_NFe(itens, "DS_INFO_ADICIONAL_NFE") <> "" Then xml.WriteElementString("infAdProd", Left(RemoverCaracteresEspeciais(Campo_NFe(itens, "DS_INFO_ADICIONAL_NFE")), 500))
                xml.WriteEndElement()

                ' In a single-line If, every statement after Then is conditional, so both the ICMS
                ' base and the ICMS value are summed only when the group carries them.
                ' Substitution amounts on the next line are always summed.
                If X_ICMS_Proprio Then Vl_BC += Numero_Campo_NFe(itens, "VL_BASE_ICMS") : Vl_ICMS += Numero_Campo_NFe(itens, "VL_ICMS")
                Vl_BCST += Numero_Campo_NFe(itens, "VL_BASE_ICMS_SUBST") : Vl_ST += Numero_Campo_NFe(itens, "VL_ICMS_SUBST")
                Vl_Prod += Vl_Produto : Vl_Frete += Vl_Frete_Item : Vl_Seg += Vl_Seguro_Item : Vl_Desc += Vl_Desconto
                Vl_IPI += Vl_IPI_Item : Vl_PIS += Vl_PIS_Item : Vl_COFINS += Vl_COFINS_Item : Vl_Outro += Vl_Outras_Item
                itens.MoveNext()
            Loop
            ' For example, products 100, discount 10, ST 5, freight 8, insurance 0, other 2 and
            ' IPI 4 give a vNF of 109. ICMS, PIS and COFINS are not added.
            Dim Vl_NF As Double = Vl_Prod - Vl_Desc + Vl_ST + Vl_Frete + Vl_Seg + Vl_Outro + Vl_IPI

            '--- total
            xml.WriteStartElement("total")
            xml.WriteStartElement("ICMSTot")
            xml.WriteElementString("vBC", Valor_NFe(Vl_BC))
            xml.WriteElementString("vICMS", Valor_NFe(Vl_ICMS))
            ' Amounts for groups that no item ever writes are fixed at "0.00".
            xml.WriteElementString("vICMSDeson", "0.00")
            xml.WriteElementString("vFCP", "0.00")
            xml.WriteElementString("vBCST", Valor_NFe(Vl_BCST))
            xml.WriteElementString("vST", Valor_NFe(Vl_ST))
            xml.WriteElementString("vFCPST", "0.00")
            xml.WriteElementString("vFCPSTRet", "0.00")
            xml.WriteElementString("vProd", Valor_NFe(Vl_Prod))
            xml.WriteElementString("vFrete", Valor_NFe(Vl_Frete))
            xml.WriteElementString("vSeg", Valor_NFe(Vl_Seg))
            xml.WriteElementString("vDesc", Valor_NFe(Vl_Desc))
            xml.WriteElementString("vII", "0.00")
            xml.WriteElementString("vIPI", Valor_NFe(Vl_IPI))
            xml.WriteElementString("vIPIDevol", "0.00")
            xml.WriteElementString("vPIS", Valor_NFe(Vl_PIS))
            xml.WriteElementString("vCOFINS", Valor_NFe(Vl_COFINS))
            xml.WriteElementString("vOutro", Valor_NFe(Vl_Outro))
            xml.WriteElementString("vNF", Valor_NFe(Vl_NF))
            xml.WriteEndElement()
            xml.WriteEndElement()

            '--- transp
            xml.WriteStartElement("transp")
            ' A numeric CD_FRETE is used as it stands; an empty or non-numeric value writes "9".
            xml.WriteElementString("modFrete", If(IsNumeric(Campo_NFe(cab, "CD_FRETE")), Campo_NFe(cab, "CD_FRETE"), "9"))
            ' The carrier block appears only with a carrier name, and each child tag only when its
            ' field has content.
            If Campo_NFe(cab, "DS_TRANSPORTADOR") <> "" Then
                xml.WriteStartElement("transporta")
                If Numeros_NFe(Campo_NFe(cab, "NR_CPFCNPJ_TRANSPORTADOR")) <> "" Then Documento_NFe(xml, Numeros_NFe(Campo_NFe(cab, "NR_CPFCNPJ_TRANSPORTADOR")))
                xml.WriteElementString("xNome", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_TRANSPORTADOR")), 60))
                If Numeros_NFe(Campo_NFe(cab, "NR_IE_TRANSPORTADOR")) <> "" Then xml.WriteElementString("IE", Numeros_NFe(Campo_NFe(cab, "NR_IE_TRANSPORTADOR")))
                ' The street and number are joined with a space before cleaning, then cut to 60
                ' characters.
                If Campo_NFe(cab, "DS_ENDERECO_TRANSPORTADOR") <> "" Then xml.WriteElementString("xEnder", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_ENDERECO_TRANSPORTADOR") & " " & Campo_NFe(cab, "NR_NUMERO_TRANSPORTADOR")), 60))
                If Campo_NFe(cab, "DS_CIDADE_TRANSPORTADOR") <> "" Then xml.WriteElementString("xMun", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_CIDADE_TRANSPORTADOR")), 60))
                If Campo_NFe(cab, "DS_UF_TRANSPORTADOR") <> "" Then xml.WriteElementString("UF", Campo_NFe(cab, "DS_UF_TRANSPORTADOR"))
                xml.WriteEndElement()
            End If
            ' The vehicle is informed on operations inside the state only.
            If Campo_NFe(cab, "NR_PLACA") <> "" AndAlso Ds_UF_Cliente = Ds_UF_Emitente Then
                xml.WriteStartElement("veicTransp")
                ' Non-alphanumerics are removed and the result is uppercased, so "abc-1d23"
                ' becomes "ABC1D23".
                xml.WriteElementString("placa", UCase(Regex.Replace(Campo_NFe(cab, "NR_PLACA"), "[^A-Za-z0-9]", "")))
                xml.WriteElementString("UF", Campo_NFe(cab, "DS_UF_PLACA"))
                If Campo_NFe(cab, "NR_ANTT") <> "" Then xml.WriteElementString("RNTC", Left(Campo_NFe(cab, "NR_ANTT"), 20))
                xml.WriteEndElement()
            End If
            ' The vol block appears when either the quantity or the gross weight is positive. CLng
            ' rounds a fractional quantity to the nearest integer, sending halves to even, so 2.5
            ' becomes 2.
            If Numero_Campo_NFe(cab, "NR_QUANTIDADE") > 0 Or Numero_Campo_NFe(cab, "NR_PESO_BRUTO") > 0 Then
                xml.WriteStartElement("vol")
                xml.WriteElementString("qVol", CStr(CLng(Numero_Campo_NFe(cab, "NR_QUANTIDADE"))))
                If Campo_NFe(cab, "DS_ESPECIE") <> "" Then xml.WriteElementString("esp", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_ESPECIE")), 60))
                If Campo_NFe(cab, "DS_MARCA") <> "" Then xml.WriteElementString("marca", Left(RemoverCaracteresEspeciais(Campo_NFe(cab, "DS_MARCA")), 60))
                ' Weights use 3 decimals; an empty weight is written as "0.000".
                xml.WriteElementString("pesoL", Valor_NFe(cab.Fields("NR_PESO_LIQUIDO").Value, 3))
                xml.WriteElementString("pesoB", Valor_NFe(cab.Fields("NR_PESO_BRUTO").Value, 3))
                xml.WriteEndElement()
            End If
            xml.WriteEndElement()

            '--- cobr: the installments the DANFE details (X_DETALHAR_PARCELAS_XML_NFE = 1)
            Dim parcelas As ADODB.Recordset = Consulta_NFe("SELECT NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM DBO.SEL_NOTAS_" & Ds_Sufixo & "_PARCELAS WHERE " & Ds_Campo & " = ? AND X_DETALHAR_PARCELAS_XML_NFE = 1 ORDER BY NR_PARCELA", Cd_Lancamento)
            ' cobr is written only when installment rows exist and the finality is neither 3 nor
            ' 4. The same flag sets indPag below.
            Dim X_Parcelas As Boolean = Not parcelas.EOF AndAlso Nr_Finalidade <> "3" AndAlso Nr_Finalidade <> "4"
            If X_Parcelas Then
                xml.WriteStartElement("cobr")
                Do While Not parcelas.EOF
                    xml.WriteStartElement("dup")
                    ' The installment number is zero-padded to three digits, e.g. 1 gives "001";
                    ' 1000 stays "1000".
                    xml.WriteElementString("nDup", Format(CLng(Numero_Campo_NFe(parcelas, "NR_PARCELA")), "000"))
                    ' A null due date makes CDate throw, which is handled by the Catch.
                    xml.WriteElementString("dVenc", Format(CDate(parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd"))
                    xml.WriteElementString("vDup", Valor_NFe(parcelas.Fields("VL_PARCELA").Value))
                    xml.WriteEndElement()
                    parcelas.MoveNext()
                Loop
                xml.WriteEndElement()
            End If

            '--- pag: returns and adjustments (finNFe 3 or 4) carry no payment (90)
            xml.WriteStartElement("pag")
            xml.WriteStartElement("detPag")
            ' For finality 1 or 2, indPag is 1 when cobr was written and 0 otherwise, and vPag
            ' repeats vNF so payment equals the note total.
            If Nr_Finalidade = "3" OrElse Nr_Finalidade = "4" Then
                xml.WriteElementString("tPag", "90")
                xml.WriteElementString("vPag", "0.00")
            Else
                xml.WriteElementString("indPag", If(X_Parcelas, "1", "0"))
                xml.WriteElementString("tPag", "99")
                xml.WriteElementString("xPag", "Outros")
                xml.WriteElementString("vPag", Valor_NFe(Vl_NF))
            End If
            xml.WriteEndElement()
            xml.WriteEndElement()

            '--- infAdic
            Dim Ds_Obs As String = RemoverCaracteresEspeciais(Campo_NFe(nota, "DS_OBS"))
            If Ds_Obs <> "" Then
                xml.WriteStartElement("infAdic")
                ' Every run of whitespace, line breaks included, collapses to one space before the
                ' cut to 5000 characters.
                xml.WriteElementString("infCpl", Left(Regex.Replace(Ds_Obs, "\s+", " "), 5000))
                xml.WriteEndElement()
            End If

            ' The two end calls close infNFe and NFe, and Close flushes and releases the file.
            ' "Pronto." is shown only when this point is reached.
            xml.WriteEndElement()
            xml.WriteEndElement()
            xml.WriteEndDocument()
            xml.Close()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The writer is closed so the file handle is released; whatever was already written
            ' stays on disk. The error text carries the method name.
            If xml IsNot Nothing Then xml.Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The ICMS group of an item from DS_SITTRIBUTARIA: origin digit then CST (2 digits) or
    ''' CSOSN (3 digits, Simples Nacional). True when the group carries the item's own ICMS base and value.
    ''' </summary>
    Private Function Gerar_ICMS_NFe(ByVal xml As XmlTextWriter, ByVal itens As ADODB.Recordset) As Boolean
        ' Digits only: an empty value gives origin "0" and CST "00", and a single digit also gets
        ' CST "00". "0102" gives origin 0 and CSOSN 102 (group ICMSSN102); "060" gives origin 0
        ' and CST 60 (group ICMS60).
        Dim Ds_Situacao As String = Numeros_NFe(Campo_NFe(itens, "DS_SITTRIBUTARIA"))
        Dim Ds_Origem As String = If(Ds_Situacao = "", "0", Left(Ds_Situacao, 1))
        Dim Ds_CST As String = If(Len(Ds_Situacao) > 1, Mid(Ds_Situacao, 2), "00")
        Dim Ds_Grupo As String

        ' A three-digit code is read as a CSOSN. Several codes share one group, and any unlisted
        ' CSOSN falls to ICMSSN900.
        If Len(Ds_CST) = 3 Then
            Select Case Ds_CST
                Case "102", "103", "300", "400" : Ds_Grupo = "ICMSSN102"
                Case "202", "203" : Ds_Grupo = "ICMSSN202"
                Case "101", "201", "500" : Ds_Grupo = "ICMSSN" & Ds_CST
                Case Else : Ds_Grupo = "ICMSSN900"
            End Select
        Else
            Select Case Ds_CST
                ' CST 40, 41 and 50 share ICMS40, and any unlisted CST falls to ICMS90.
                Case "40", "41", "50" : Ds_Grupo = "ICMS40"
                Case "00", "10", "20", "30", "51", "60", "70" : Ds_Grupo = "ICMS" & Ds_CST
                Case Else : Ds_Grupo = "ICMS90"
            End Select
        End If

        ' Groups outside this list write only orig and CST/CSOSN, plus ST or credit tags where
        ' they apply. For example, ICMS60 writes just the two.
        Dim X_Proprio As Boolean = Ds_Grupo = "ICMS00" OrElse Ds_Grupo = "ICMS10" OrElse Ds_Grupo = "ICMS20" OrElse Ds_Grupo = "ICMS51" OrElse Ds_Grupo = "ICMS70" OrElse Ds_Grupo = "ICMS90" OrElse Ds_Grupo = "ICMSSN900"
        ' ICMS90 and ICMSSN900 get substitution tags only when the item has a positive
        ' substitution value; the other listed groups always get them.
        Dim X_ST As Boolean = Ds_Grupo = "ICMS10" OrElse Ds_Grupo = "ICMS30" OrElse Ds_Grupo = "ICMS70" OrElse Ds_Grupo = "ICMSSN201" OrElse Ds_Grupo = "ICMSSN202" OrElse
                              ((Ds_Grupo = "ICMS90" OrElse Ds_Grupo = "ICMSSN900") AndAlso Numero_Campo_NFe(itens, "VL_ICMS_SUBST") > 0)

        xml.WriteStartElement("ICMS")
        xml.WriteStartElement(Ds_Grupo)
        xml.WriteElementString("orig", Ds_Origem)
        xml.WriteElementString(If(Len(Ds_CST) = 3, "CSOSN", "CST"), Ds_CST)
        If X_Proprio Then
            xml.WriteElementString("modBC", "3")
            ' The base reduction is written only for ICMS20 and ICMS70, between modBC and vBC.
            If (Ds_Grupo = "ICMS20" OrElse Ds_Grupo = "ICMS70") Then xml.WriteElementString("pRedBC", Valor_NFe(itens.Fields("PR_REDUCAO").Value, 4))
            xml.WriteElementString("vBC", Valor_NFe(itens.Fields("VL_BASE_ICMS").Value))
            xml.WriteElementString("pICMS", Valor_NFe(itens.Fields("AL_ICMS").Value, 4))
            xml.WriteElementString("vICMS", Valor_NFe(itens.Fields("VL_ICMS").Value))
        End If
        If X_ST Then
            xml.WriteElementString("modBCST", "4")
            ' The margin tag is written only when positive; the base, rate and value are always
            ' written for ST groups.
            If Numero_Campo_NFe(itens, "AL_MARGEM_SUBST") > 0 Then xml.WriteElementString("pMVAST", Valor_NFe(itens.Fields("AL_MARGEM_SUBST").Value, 4))
            xml.WriteElementString("vBCST", Valor_NFe(itens.Fields("VL_BASE_ICMS_SUBST").Value))
            xml.WriteElementString("pICMSST", Valor_NFe(itens.Fields("AL_ICMS_SUBST").Value, 4))
            xml.WriteElementString("vICMSST", Valor_NFe(itens.Fields("VL_ICMS_SUBST").Value))
        End If
        ' Simples Nacional credit (CSOSN 101 and 201) from the item's ICMS rate and value.
        If Ds_Grupo = "ICMSSN101" OrElse Ds_Grupo = "ICMSSN201" Then
            xml.WriteElementString("pCredSN", Valor_NFe(itens.Fields("AL_ICMS").Value, 4))
            xml.WriteElementString("vCredICMSSN", Valor_NFe(itens.Fields("VL_ICMS").Value))
        End If
        xml.WriteEndElement()
        xml.WriteEndElement()
        ' The caller uses this result to decide whether VL_BASE_ICMS and VL_ICMS enter the totals.
        Return X_Proprio
    End Function

    ''' <summary> PIS or COFINS: taxed at a rate (CST 01) when the item has a value, else other operations (CST 99) at zero. </summary>
    Private Sub Gerar_PIS_COFINS_NFe(ByVal xml As XmlTextWriter, ByVal Ds_Tributo As String, ByVal Vl_Tributo As Double, ByVal Vl_Base As Object, ByVal Al_Tributo As Object)
        ' The group name is built by concatenation: "PIS" with "Aliq" gives PISAliq, and "COFINS"
        ' with "Outr" gives COFINSOutr. The rate tag becomes pPIS or pCOFINS. A value of zero or
        ' below takes the Outr branch, with a zero base and rate.
        xml.WriteStartElement(Ds_Tributo)
        xml.WriteStartElement(Ds_Tributo & If(Vl_Tributo > 0, "Aliq", "Outr"))
        xml.WriteElementString("CST", If(Vl_Tributo > 0, "01", "99"))
        xml.WriteElementString("vBC", If(Vl_Tributo > 0, Valor_NFe(Vl_Base), "0.00"))
        xml.WriteElementString("p" & Ds_Tributo, If(Vl_Tributo > 0, Valor_NFe(Al_Tributo, 4), "0.0000"))
        xml.WriteElementString("v" & Ds_Tributo, Valor_NFe(Vl_Tributo))
        xml.WriteEndElement()
        xml.WriteEndElement()
    End Sub

End Class
