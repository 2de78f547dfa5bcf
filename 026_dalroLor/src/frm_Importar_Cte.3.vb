' Imports CT-e XML files and registers their parties as customers or suppliers in TBL_ENTIDADES.
' Importar_XML reads a single file or every file in a folder through an Importar_CTe reader, fills
' the form's Nota and Documentos lists, then runs Importar_Dados and Carrega_Grid and reports the
' rows in TMP_CTE_IMPORTAR for the current user. Gravar_Cliente and Gravar_Fornecedor take an
' nEmitente, resolve its city, mask its CNPJ/CPF, and then either flag an existing entity or
' insert a new one. Both save methods return the entity code through a ByRef argument, show
' progress on frm_Principal's status bar, and send exceptions to Trata_Erros.
Imports ADODB
Imports System.IO
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Utilitarios
Imports dalroLor._Importar_CTe

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the entity already existed or was inserted. It returns False after a
    ''' message when the city is unknown, and also when an exception is caught, because the Catch
    ''' block has no Return and the function ends with its default False. Cod_Entidade comes back
    ''' holding either the code found by CNPJ or the new identity.
    ''' </summary>
    Private Function Gravar_Cliente(ByRef Cod_Entidade As String,
                                    ByVal Cliente As nEmitente) As Boolean

        Try

            Dim Razao_Social, Cod_Cidade_Tabela, Cod_Cidade, CEP, Logradouro, Bairro, Numero, CNPJ, IE As String
            Razao_Social = Cliente.xNome
            Cod_Cidade_Tabela = Cliente.cMun
            Cod_Cidade = ""
            CEP = Cliente.CEP
            Logradouro = Cliente.xLgr
            Bairro = Cliente.xBairro
            Numero = Cliente.nro
            CNPJ = Cliente.CNPJ
            IE = Cliente.IE

            ' *** CIDADE *** '

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            Application.DoEvents()

            ' Maps the XML municipality code to the system's city through CD_RAIS. Val turns a
            ' value such as "3550308" into the number 3550308, and turns empty or non-numeric text
            ' into 0.
            Cod_Cidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            "CD_CIDADE",
                                            "TBL_ENDERECO_CIDADES",
                                            "CD_RAIS = " & Val(Cod_Cidade_Tabela),
                                            "",
                                            "")

            ' Any result that is not numeric counts as not found, and the method stops before it
            ' touches TBL_ENTIDADES, so no entity is created without a city.
            If Not IsNumeric(Cod_Cidade) Then

                MsgBox("Cidade do Cliente não Localizada no Banco de Dados do Sistema!" & vbNewLine &
                       "Impossível Cadastrar o Cliente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False

            End If

            ' *** AJUSTE NA MASCARA DE CNPJ/CPF *** '

            If Len(CNPJ) = 14 Then

                ' Fourteen characters get the CNPJ mask, so "12345678000190" becomes
                ' "12.345.678/0001-90". Any other length gets the CPF mask, so "12345678901"
                ' becomes "123.456.789-01". The masked text is what gets looked up and stored in
                ' NR_CPFCNPJ, so existing rows only match if they were saved with the same
                ' punctuation. The Boolean that Set returns is not checked.
                Dim _CNPJ As New System.ComponentModel.MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")
                _CNPJ.Set(CNPJ)
                CNPJ = _CNPJ.ToString

            Else

                Dim _CNPJ As New System.ComponentModel.MaskedTextProvider("999\.999\.999\-99")
                _CNPJ.Set(CNPJ)
                CNPJ = _CNPJ.ToString

            End If

            ' A house number that is not numeric, such as "S/N", is replaced by 0. Because Numero
            ' is a String, it is stored as "0".
            If Not IsNumeric(Numero) Then Numero = 0

            ' *** VERIFICA SE E NOVO OU ANTIGO *** '

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Cliente Existe."
            Application.DoEvents()

            ' Cod_Entidade is ByRef, so the caller receives this lookup result directly whenever
            ' the entity already exists.
            Cod_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                              Me.Name,
                                              "CD_ENTIDADE",
                                              "TBL_ENTIDADES",
                                              "NR_CPFCNPJ = '" & CNPJ & "'",
                                              "",
                                              "")

            ' An existing entity only has its customer flag set. Its name and address are not
            ' overwritten with the XML data. The UPDATE matches on the masked CNPJ, so every row
            ' that shares that number is flagged.
            If IsNumeric(Cod_Entidade) Then

                ' *** ATUALIZA A ENTIDADE COMO CLIENTE *** '

                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Cliente."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES " &
                                          "SET X_CLIENTE = 1 " &
                                          "WHERE NR_CPFCNPJ = '" & CNPJ & "'")

            Else

                ' *** INSERE NOVO CLIENTE *** '

                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Cliente."
                Application.DoEvents()

                ' The filter CD_ENTIDADE = 0 opens a recordset that gives the table's columns so
                ' that AddNew can build a new row. It uses a client-side cursor with optimistic
                ' locking.
                Dim Rst_Cliente As New ADODB.RecordsetClass
                Dim Select_Cliente As String = ""

                Rst_Cliente.ActiveConnection = ConexaoBd.CnBanco
                Rst_Cliente.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Select_Cliente = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                Rst_Cliente.Open(Select_Cliente, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                Select_Cliente = String.Empty

                Rst_Cliente.AddNew()

                ' Apostrophes are removed from the text fields before they are written to the new
                ' row.
                IE = Replace(IE, "'", "",, , vbBinaryCompare)
                CNPJ = Replace(CNPJ, "'", "",, , vbBinaryCompare)
                CEP = Replace(CEP, "'", "",, , vbBinaryCompare)
                Razao_Social = Replace(Razao_Social, "'", "",, , vbBinaryCompare)
                Logradouro = Replace(Logradouro, "'", "",, , vbBinaryCompare)
                Bairro = Replace(Bairro, "'", "",, , vbBinaryCompare)

                Rst_Cliente.Fields("NR_IE").Value = IE
                Rst_Cliente.Fields("NR_CPFCNPJ").Value = CNPJ
                Rst_Cliente.Fields("DS_ENTIDADE").Value = Razao_Social
                Rst_Cliente.Fields("DS_FANTASIA").Value = Razao_Social
                Rst_Cliente.Fields("NR_CEP").Value = CEP
                Rst_Cliente.Fields("CD_CIDADE").Value = Cod_Cidade
                Rst_Cliente.Fields("DS_ENDERECO").Value = Logradouro
                Rst_Cliente.Fields("NR_NUMERO").Value = Numero
                Rst_Cliente.Fields("DS_BAIRRO").Value = Bairro
                ' Codigo_Filial and Codigo_Usuario are shared values defined outside this method.
                ' The same user is recorded as both creator and last updater.
                Rst_Cliente.Fields("CD_FILIAL").Value = Codigo_Filial
                Rst_Cliente.Fields("CD_USUARIO").Value = Codigo_Usuario
                Rst_Cliente.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                Rst_Cliente.Fields("X_CLIENTE").Value = 1
                ' Update writes the row, and Close releases the recordset before Busca_Identity is
                ' asked for the key generated in TBL_ENTIDADES.
                Rst_Cliente.Update()
                Rst_Cliente.Close()

                ' *** GERA CONTA CONTABIL *** '

                Cod_Entidade = Busca_Identity("TBL_ENTIDADES")

                ' An accounting account is generated only when the company setting enables it.
                ' X_Criar_Conta_Contabil_Plano_Todas_Empresas chooses between the current
                ' company's chart and every company's chart. In both calls this customer path
                ' passes "" where the supplier path passes the entity code.
                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                    If Not X_Criar_Conta_Contabil_Plano_Todas_Empresas Then

                        Gera_Conta_CTB_Clientes(CNPJ, Razao_Social, False, "", Codigo_Empresa, "", False)

                    Else

                        Gera_Conta_CTB_Clientes_Todas_Empresas(CNPJ, Razao_Social, False, "", "")

                    End If

                End If

            End If

            Return True

        Catch ex As Exception

            ' The error text carries the method name from reflection, and the function then
            ' returns False.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Follows the same path as Gravar_Cliente but sets X_FORNECEDOR instead of X_CLIENTE. It
    ''' returns False on an unknown city or a caught exception, and True otherwise, with
    ''' Cod_Fornecedor holding the code that was found or the new identity.
    ''' </summary>
    Private Function Gravar_Fornecedor(ByRef Cod_Fornecedor As String,
                                       ByVal Fornecedor As nEmitente) As Boolean

        Try

            Dim Razao_Social, Cod_Cidade_Tabela, Cod_Cidade, CEP, Logradouro, Bairro, Numero, CNPJ, IE As String
            Razao_Social = Fornecedor.xNome
            Cod_Cidade_Tabela = Fornecedor.cMun
            Cod_Cidade = ""
            CEP = Fornecedor.CEP
            Logradouro = Fornecedor.xLgr
            Bairro = Fornecedor.xBairro
            Numero = Fornecedor.nro
            CNPJ = Fornecedor.CNPJ
            IE = Fornecedor.IE

            ' *** CIDADE *** '

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            Application.DoEvents()

            Cod_Cidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            "CD_CIDADE",
                                            "TBL_ENDERECO_CIDADES",
                                            "CD_RAIS = " & Val(Cod_Cidade_Tabela),
                                            "",
                                            "")

            If Not IsNumeric(Cod_Cidade) Then

                MsgBox("Cidade do Fornecedor não Localizada no Banco de Dados do Sistema!" & vbNewLine &
                       "Impossível Cadastrar o Fornecedor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False

            End If

            ' *** AJUSTE NA MASCARA DE CNPJ/CPF *** '

            If Len(CNPJ) = 14 Then

                Dim _CNPJ As New System.ComponentModel.MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")
                _CNPJ.Set(CNPJ)
                CNPJ = _CNPJ.ToString

            Else

                Dim _CNPJ As New System.ComponentModel.MaskedTextProvider("999\.999\.999\-99")
                _CNPJ.Set(CNPJ)
                CNPJ = _CNPJ.ToString

            End If

            ' A non-numeric number, such as "S/N", is stored as "0".
            If Not IsNumeric(Numero) Then Numero = 0

            ' *** VERIFICA SE E NOVO OU ANTIGO *** '

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Fornecedor Existe."
            Application.DoEvents()

            Cod_Fornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                Me.Name,
                                                "CD_ENTIDADE",
                                                "TBL_ENTIDADES",
                                                "NR_CPFCNPJ = '" & CNPJ & "'",
                                                "",
                                                "")

            ' An existing supplier keeps its stored name and address. Only the supplier flag is
            ' set, on every row with this masked CNPJ.
            If IsNumeric(Cod_Fornecedor) Then

                ' *** ATUALIZA A ENTIDADE COMO FORNECEDOR *** '

                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Fornecedor."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES " &
                                          "SET X_FORNECEDOR = 1 " &
                                          "WHERE NR_CPFCNPJ = '" & CNPJ & "'")

            Else

                ' *** INSERE NOVO FORNECEDOR *** '

                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Fornecedor."
                Application.DoEvents()

                Dim Rst_Fornecedor As New ADODB.RecordsetClass
                Dim Select_Fornecedor As String = ""

                Rst_Fornecedor.ActiveConnection = ConexaoBd.CnBanco
                Rst_Fornecedor.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Opens an empty recordset through the CD_ENTIDADE = 0 filter only to obtain the
                ' column layout for AddNew.
                Select_Fornecedor = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                Rst_Fornecedor.Open(Select_Fornecedor, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                Select_Fornecedor = String.Empty

                Rst_Fornecedor.AddNew()

                IE = Replace(IE, "'", "",, , vbBinaryCompare)
                CNPJ = Replace(CNPJ, "'", "",, , vbBinaryCompare)
                CEP = Replace(CEP, "'", "",, , vbBinaryCompare)
                Razao_Social = Replace(Razao_Social, "'", "",, , vbBinaryCompare)
                Logradouro = Replace(Logradouro, "'", "",, , vbBinaryCompare)
                Bairro = Replace(Bairro, "'", "",, , vbBinaryCompare)

                Rst_Fornecedor.Fields("NR_IE").Value = IE
                Rst_Fornecedor.Fields("NR_CPFCNPJ").Value = CNPJ
                Rst_Fornecedor.Fields("DS_ENTIDADE").Value = Razao_Social
                Rst_Fornecedor.Fields("DS_FANTASIA").Value = Razao_Social
                Rst_Fornecedor.Fields("NR_CEP").Value = CEP
                Rst_Fornecedor.Fields("CD_CIDADE").Value = Cod_Cidade
                Rst_Fornecedor.Fields("DS_ENDERECO").Value = Logradouro
                Rst_Fornecedor.Fields("NR_NUMERO").Value = Numero
                Rst_Fornecedor.Fields("DS_BAIRRO").Value = Bairro
                Rst_Fornecedor.Fields("CD_FILIAL").Value = Codigo_Filial
                Rst_Fornecedor.Fields("CD_USUARIO").Value = Codigo_Usuario
                Rst_Fornecedor.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                Rst_Fornecedor.Fields("X_FORNECEDOR").Value = 1
                Rst_Fornecedor.Update()
                Rst_Fornecedor.Close()

                ' *** GERA CONTA CONTABIL *** '

                Cod_Fornecedor = Busca_Identity("TBL_ENTIDADES")

                ' This path has no all-companies branch. It passes the identity just read into
                ' Cod_Fornecedor to Gera_Conta_CTB_Fornecedor.
                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                    Gera_Conta_CTB_Fornecedor(CNPJ, Razao_Social, False, Cod_Fornecedor, Codigo_Empresa, "", False)

                End If

            End If

            Return True

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Does not import directly. It sends the key named by Busca_Descricao_Tecla(Cd_Pesquisar) to
    ''' the active window in SendKeys brace syntax, so a key name such as "F5" is sent as "{F5}",
    ''' and the form's handler for that key does the work.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' ed_ArquivoXML can hold a file path or a folder path. An existing file is imported on its own
    ''' with a branch check, and any other path is treated as a folder whose files are all read
    ''' without that check.
    ''' </summary>
    Private Sub Importar_XML()

        Try

            Dim XML_Nota As XDocument
            Dim Select_Item As String

            ' A blank path exits before the loading indicator starts, so nothing needs closing.
            If Trim(ed_ArquivoXML.Text) = "" Then Exit Sub

            Loading_Inicia(False)

            If File.Exists(ed_ArquivoXML.Text) Then

                ' A new reader and new lists are created for each import, so notes from an earlier
                ' run are not mixed in.
                CTe = New Importar_CTe
                Nota = New List(Of nCTe)
                Documentos = New List(Of nDocumentos)

                XML_Nota = XDocument.Load(ed_ArquivoXML.Text)

                ' Ler_Xml fills the reader's CTe and Documentos_Lista. A single-file import
                ' therefore adds exactly one nCTe to Nota.
                CTe.Ler_Xml(XML_Nota)

                Nota.Add(CTe.CTe)
                Documentos = CTe.Documentos_Lista

                ' *** VERIFICA SE O CNPJ DO DESTINATÁRIO SA NOTA É O MESMO DO CNPJ DA FILIAL ATUAL *** '
                Dim Nr_CNPJ = (From xml_linq In XML_Nota.Descendants(XML_Nota.Root.Name.Namespace + "dest")
                              Select xml_linq).FirstOrDefault

                ' The party checked against the branch is taken from "dest". When there is no
                ' "dest" element, it falls back to "toma". Every element lookup uses the root
                ' element's namespace.
                Dim Nr_CNPJ_Proprio

                If Nr_CNPJ IsNot Nothing Then
                    Nr_CNPJ_Proprio = (From xml_linq In Nr_CNPJ.Descendants(XML_Nota.Root.Name.Namespace + "CNPJ")
                                       Select xml_linq).FirstOrDefault
                Else
                    Nr_CNPJ = (From xml_linq In XML_Nota.Descendants(XML_Nota.Root.Name.Namespace + "toma")
                              Select xml_linq).FirstOrDefault
                    If Nr_CNPJ IsNot Nothing Then
                        Nr_CNPJ_Proprio = (From xml_linq In Nr_CNPJ.Descendants(XML_Nota.Root.Name.Namespace + "CNPJ")
                                           Select xml_linq).FirstOrDefault
                    End If
                End If

                Dim Nr_CNPJ_Emitente = (From xml_linq In XML_Nota.Descendants(XML_Nota.Root.Name.Namespace + "emit")
                            Select xml_linq).FirstOrDefault
                ' The emitter's CNPJ is the first CNPJ element anywhere under "emit".
                Dim Nr_CNPJ_Emitente_Proprio As XElement = Nr_CNPJ_Emitente.Descendants(XML_Nota.Root.Name.Namespace + "CNPJ").FirstOrDefault

                Dim Nr_CNPJ_Remetente = (From xml_linq In XML_Nota.Descendants(XML_Nota.Root.Name.Namespace + "rem")
                              Select xml_linq).FirstOrDefault
                Dim nrcnpjremetente
                ' If the XML has no "rem" element, the emitter's CNPJ stands in for the remitter's
                ' CNPJ.
                If Nr_CNPJ_Remetente IsNot Nothing Then

                    nrcnpjremetente = (From xml_linq In Nr_CNPJ_Remetente.Descendants(XML_Nota.Root.Name.Namespace + "CNPJ")
                                           Select xml_linq).FirstOrDefault
                ElseIf Nr_CNPJ_Emitente_Proprio IsNot Nothing Then
                    nrcnpjremetente = Nr_CNPJ_Emitente_Proprio

                End If

                ' The flag is True only when all three differ from the branch CNPJ with its
                ' formatting removed: the dest/toma CNPJ, the emitter CNPJ, and the remitter CNPJ
                ' (or "rem" is absent). For a branch "12.345.678/0001-90", the comparison value is
                ' "12345678000190", and a match on any one party clears the flag. The operators
                ' are And, not AndAlso, so every operand is evaluated.
                Dim CNPJ_Diferente_Filial = Nr_CNPJ IsNot Nothing And Nr_CNPJ_Proprio <> UtilitarioTexto.RemoverFormatacaoCnpjCpf(Nr_CNPJ_Filial) And
                                            (Nr_CNPJ_Emitente IsNot Nothing And CStr(Nr_CNPJ_Emitente_Proprio) <> UtilitarioTexto.RemoverFormatacaoCnpjCpf(Nr_CNPJ_Filial)) And
                                            (Nr_CNPJ_Remetente Is Nothing OrElse nrcnpjremetente <> UtilitarioTexto.RemoverFormatacaoCnpjCpf(Nr_CNPJ_Filial))

                ' The purchase configuration is read on every import, so a changed setting takes
                ' effect on the next run.
                Dim Permite_Diferente_Filial As Boolean = _compraConfiguracaoServico.BuscarConfiguracaoCompras().BoolPermiteImportarXmlDiferenteFilial

                ' On a mismatch, the user is only warned when the setting allows it. Otherwise the
                ' loading indicator is closed and the import stops before Importar_Dados runs.
                If CNPJ_Diferente_Filial Then

                    If Permite_Diferente_Filial Then
                        MsgBox("DESTINATÁRIO/EMITENTE/REMETENTE DO CT-e DIFERENTE DA FILIAL ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else
                        MsgBox("DESTINATÁRIO/EMITENTE/REMETENTE DO CT-e DIFERENTE DA FILIAL ATUAL CONFORME CONFIGURAÇÕES DE COMPRAS, A IMPORTAÇÃO NÃO SERÁ REALIZADA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Loading_Fim(False)
                        Exit Sub
                    End If

                End If

            Else

                ' Folder mode reads every file with the same reader instance. A file that fails to
                ' load or parse is skipped without any message by the empty Catch.
                Dim FileEntries() As String
                FileEntries = Directory.GetFiles(ed_ArquivoXML.Text)

                CTe = New Importar_CTe
                Nota = New List(Of nCTe)
                Documentos = New List(Of nDocumentos)

                For iNF = 0 To UBound(FileEntries) Step 1

                    Try

                        Dim vAquivoXml As String
                        vAquivoXml = Split(FileEntries(iNF).ToString, ed_ArquivoXML.Text)(1)
                        XML_Nota = XDocument.Load(FileEntries(iNF))
                        CTe.Ler_Xml(XML_Nota)
                        Nota.Add(CTe.CTe)
                        ' Documentos is reassigned on each iteration, so after the loop it holds
                        ' whatever the reader exposes after the last file that loaded.
                        Documentos = CTe.Documentos_Lista

                    Catch

                    End Try

                Next

            End If

            ' Both modes reach this point only after Nota and Documentos are filled.
            ' Importar_Dados runs before Carrega_Grid, so the grid shows the data that was just
            ' processed.
            Importar_Dados()
            Carrega_Grid()

            ' *** VERIFICA SE TEM NOTA PARA IMPORTAR *** '

            Dim RstCheck As New ADODB.RecordsetClass
            RstCheck.ActiveConnection = ConexaoBd.CnBanco
            RstCheck.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The count is taken over TMP_CTE_IMPORTAR for the current user, not over the files
            ' that were read. Folder files that were skipped do not lower it directly.
            Select_Item = "SELECT COUNT(*) AS QUANTIDADE "
            Select_Item = Select_Item & " FROM DBO.TMP_CTE_IMPORTAR"
            Select_Item = Select_Item & " WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

            RstCheck.Open(Select_Item, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Select_Item = String.Empty

            ' The loading indicator is closed before the modal message box opens.
            Loading_Fim(False)

            ' COUNT(*) always returns one row, so the field is read without an EOF check. It is 0
            ' when nothing was loaded.
            Dim Quantidade As Integer = RstCheck.Fields("QUANTIDADE").Value

            MsgBox("Quantidade de notas carregadas: " & Quantidade & ".", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception

            ' Failures before the loop, such as a single file that cannot be loaded, end here with
            ' the method name in the message.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
