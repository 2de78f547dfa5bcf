' Imports NF-e XML data into the "outras notas" import form. On load it reads the branch CNPJ,
' builds the financial repository and the tax-classification service, and copies user, system and
' billing settings into form fields. The carrier and supplier routines each re-read the XML file
' whose path is in ed_ArquivoXML.Text into a DataSet, pick the "transporta" or "emit"/"enderEmit"
' tables, and either flag an existing TBL_ENTIDADES row, matched by formatted CNPJ/CPF, or insert
' a new one through an ADODB recordset on ConexaoBd.CnBanco. All three routines update the main
' form's status bar with DoEvents and send exceptions to Trata_Erros; the two functions then
' return False.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios
Imports Ninject

Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All steps share one Try, so the first failure skips every later step, including the final
    ''' enabling of the accounting-table controls; the branch and company settings are loaded only
    ''' after the three settings datasets.
    ''' </summary>
    Private Sub frm_Outras_Notas_Importar_NFe_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            'NR_CPFCNPJ BUSCA CNPJ FILIAL
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            ' DoEvents lets the status bar repaint before the blocking database lookup that
            ' follows.
            System.Windows.Forms.Application.DoEvents()

            ' The filter is built by concatenating the numeric Codigo_Empresa and Codigo_Filial
            ' values, with no quotes around them.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS_PESQUISA", "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' The BancoContexto resolved from the Ninject kernel is the same instance handed to
            ' ClassificacaoTributariaServico.
            _bancoContexto = IoC.Kernel.Get(Of BancoContexto)()
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_bancoContexto)

            'VERIFICA CONFIGURACOES DA TELA DE CONFIGURACOES DO USUARIO

            Dim Configuracao_Usuario As New DataSet

            Configuracao_Usuario = Get_Configuracoes_Usuario()

            ' Each settings dataset is read only from row 0 of its first table; when there is no
            ' table or no row, the target field keeps its previous value.
            If Configuracao_Usuario.Tables.Count > 0 Then
                If Configuracao_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Permitir_Usuario_Almoxarifado = Configuracao_Usuario.Tables(0).Rows(0).Item("X_PERMITIR_INFORMAR_ALMOXARIFADO").ToString
                End If
            End If

            'VERIFICA CONFIGURACOES DA TELA DE CONFIGURACOES PADRAO DO SISTEMA
            Dim Configuracao_Padrao_Sistema As New DataSet

            Configuracao_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            If Configuracao_Padrao_Sistema.Tables.Count > 0 Then
                If Configuracao_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    Ds_Caminho_NFE = Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("DS_CAMINHO_IMPORTAR_NFE").ToString
                    ' CBool is applied to the raw column value, so a DBNull here raises, and the
                    ' Catch below then skips the rest of the load.
                    utilizarCodigoInternoImportacaoXML = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML"))
                    validarFiliaisCarteiraPagamento = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL"))

                End If
            End If

            'VERIFICA CONFIGURACOES DA TELA DE CONFIGURACOES DO FATURAMENTO

            Dim Configuracao_Usuario_Faturamento As New DataSet

            Configuracao_Usuario_Faturamento = Get_Configuracoes_Faturamento()

            If Configuracao_Usuario_Faturamento.Tables.Count > 0 Then
                If Configuracao_Usuario_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Importar_IPI_Cadastro_Produto = Configuracao_Usuario_Faturamento.Tables(0).Rows(0).Item("X_IMPORTAR_IPI_XML_NFE_CADASTRO_PRODUTO").ToString
                End If
            End If

            Carrega_Configuracoes_Filial()

            Carrega_Configuracoes_Empresa()

            Cria_TxtFoco(Me)

            Alinha_Header()

            ' These four accounting-table controls end up enabled only when every earlier step
            ' completed without an exception.
            txtTabelaContabil.Enabled = True
            labTabelaContabil.Enabled = True
            lblTabelaContabil.Enabled = True
            btnTabelaContabil.Enabled = True

        Catch ex As Exception
            ' The error text carries the method name; because the exception is caught, the load
            ' handler returns normally.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Transportador"

    ''' <summary>
    ''' Registers the NF-e carrier as an entity and returns True when it exists or was created.
    ''' Because the parameter is ByRef, the caller's variable comes back masked, and on the insert
    ''' path also stripped of single quotes.
    ''' </summary>
    Private Function Gravar_Transportador(ByRef CNPJ_Transportador As String) As Boolean

        ' A blank or whitespace-only document returns False before the XML file is opened.
        If Trim(CNPJ_Transportador) = "" Then
            Gravar_Transportador = False
            Exit Function
        End If


        Try

            Dim Dados_Dt As New DataSet

            Dados_Dt.Clear()
            ' The file is read again on every call; ReadXml maps repeated elements to tables named
            ' after them, which is how "transporta" becomes a table below.
            Dados_Dt.ReadXml(ed_ArquivoXML.Text)

            Dim Nome_Transportador As String = ""
            Dim Cidade_Transportador As String = ""
            Dim Uf_Transportador As String = ""
            Dim Cod_Cidade As String = ""
            Dim CEP_Transportador As String = ""
            Dim Endereco_Transportador As String = ""
            Dim Numero_Transportador As String = ""
            Dim Bairro_Transportador As String = ""
            Dim Numero_IE As String = ""

            Dim Campos_Transportador As DataView

            ' Without a "transporta" element, Tables returns Nothing and DefaultView raises, so
            ' control goes to the outer Catch and the result is False.
            Campos_Transportador = Dados_Dt.Tables("transporta").DefaultView

            ' The name is the only required carrier field: if the row or the xNome column is
            ' missing, the user is told and the function returns False.
            Try
                Nome_Transportador = Campos_Transportador.Item(0).Row.Item("xNome").ToString
            Catch
                MsgBox("O TRANSPORTADOR DEVERÁ SER CADASTRADO MANUALMENTE!" & vbNewLine & "NOME DO TRANSPORTADOR NÃO INFORMADO NO ARQUIVO NF-e.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Gravar_Transportador = False
                Exit Function
            End Try

            ' IE and xEnder are optional: any failure to read them is swallowed, and the variables
            ' stay empty.
            Try
                Numero_IE = Campos_Transportador.Item(0).Row.Item("IE").ToString
            Catch ex As Exception

            End Try

            '--------> VERIFICA ENDERECO TRANSPORTADOR <----------------------
            Try
                Endereco_Transportador = Campos_Transportador.Item(0).Row.Item("xEnder").ToString
            Catch ex As Exception

            End Try

            ' The code reads no number or district from the carrier element, so fixed values fill
            ' these fields.
            Numero_Transportador = CStr(0)

            Bairro_Transportador = "NAO INFORMADO"

            '--------> BUSCA CIDADE <-----------------------------------------

            Cidade_Transportador = Campos_Transportador.Item(0).Row.Item("xMun").ToString
            ' xMun and UF are read outside any inner Try, so their absence goes straight to the
            ' outer Catch.
            Uf_Transportador = Campos_Transportador.Item(0).Row.Item("UF").ToString

            'Verifica_Cod_Cidade
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            System.Windows.Forms.Application.DoEvents()

            ' The city is matched by name and UF. The name is trimmed, uppercased and passed
            ' through TirarAcento, and single quotes are doubled to fit the SQL literal. The CEP
            ' comes from the same city row, not from the XML.
            Cod_Cidade = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CIDADE", "TBL_ENDERECO_CIDADES", "DS_CIDADE = '" & Replace(TirarAcento(Cidade_Transportador.ToString.Trim.ToUpper), "'", "''") & "' AND " & "DS_UF = '" & Replace(Uf_Transportador, "'", "''") & "'", "", "")
            CEP_Transportador = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CEP", "TBL_ENDERECO_CIDADES", "DS_CIDADE = '" & Replace(TirarAcento(Cidade_Transportador.ToString.Trim.ToUpper), "'", "''") & "' AND " & "DS_UF = '" & Replace(Uf_Transportador, "'", "''") & "'", "", "")

            ' A non-numeric lookup result is treated as "city not found", and nothing is written.
            If Not IsNumeric(Cod_Cidade) Then
                MsgBox("Cidade do Transportador não Localizada no Banco de Dados do Sistema!" & vbNewLine & "Impossível Cadastrar o Transportador.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Gravar_Transportador = False
                Exit Function
            End If


            '--------> VERIFICA CNPJ/CPF TRANSPORTADOR <----------------------

            If Len(CNPJ_Transportador) = 14 Then ' Tamanho do CNPJ

                ' A 14-character document gets the CNPJ mask; for example, "12345678000195"
                ' becomes "12.345.678/0001-95".
                Dim mskProvider As New System.ComponentModel.MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")

                mskProvider.Set(CNPJ_Transportador)

                CNPJ_Transportador = mskProvider.ToString

            Else

                ' Any other length gets the CPF mask; for example, "12345678901" becomes
                ' "123.456.789-01".
                Dim mskProvider As New System.ComponentModel.MaskedTextProvider("999\.999\.999\-99")

                mskProvider.Set(CNPJ_Transportador)

                CNPJ_Transportador = mskProvider.ToString

            End If

            ' An empty address is stored as a placeholder text instead of an empty string.
            If Trim(Endereco_Transportador) = "" Then
                Endereco_Transportador = "NAO INFORMADO"
            End If

            Dim CD_TRANPORTADORA As String


            frm_Principal.st_Status.Text = "Aguarde... Verificando se Transportador Existe."
            System.Windows.Forms.Application.DoEvents()

            ' Existence is checked against the exact masked text, so stored NR_CPFCNPJ values must
            ' use the same punctuation to match.
            CD_TRANPORTADORA = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", "NR_CPFCNPJ = '" & CNPJ_Transportador & "'", "", "")


            ' For an existing entity, only X_TRANSPORTADOR is set to 1; every row with that
            ' document is updated, and its other data is left as it was.
            If IsNumeric(CD_TRANPORTADORA) Then '--> SE TRANSPORTADOR JÁ EXISTIR!

                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Transportador."
                System.Windows.Forms.Application.DoEvents()

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET X_TRANSPORTADOR = 1 WHERE NR_CPFCNPJ = '" & CNPJ_Transportador & "'")

            Else

                'CRIA UM NOVO CLIENTE TRANSPORTADOR
                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Transportador."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Cadastro_Entidade As New ADODB.Recordset

                Dim Query As String = ""

                Try

                    With rst_Cadastro_Entidade
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Filtering on CD_ENTIDADE = 0 opens the table's column layout so AddNew
                        ' has a row to fill; it is not used to fetch existing data.
                        Query = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                        .Open(Query, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        Query = String.Empty
                        .AddNew()

                        ' Single quotes are removed before the values are stored; since
                        ' CNPJ_Transportador is ByRef, the caller's copy loses them too.
                        Numero_IE = Replace(Numero_IE, "'", "")
                        CNPJ_Transportador = Replace(CNPJ_Transportador, "'", "")
                        Nome_Transportador = Replace(Nome_Transportador, "'", "")
                        CEP_Transportador = Replace(CEP_Transportador, "'", "")
                        Endereco_Transportador = Replace(Endereco_Transportador, "'", "")
                        Bairro_Transportador = Replace(Bairro_Transportador, "'", "")

                        .Fields("NR_IE").Value = Numero_IE
                        .Fields("NR_CPFCNPJ").Value = CNPJ_Transportador
                        .Fields("DS_ENTIDADE").Value = Nome_Transportador
                        .Fields("DS_FANTASIA").Value = Nome_Transportador
                        .Fields("NR_CEP").Value = CEP_Transportador

                        .Fields("CD_CIDADE").Value = Cod_Cidade
                        .Fields("DS_ENDERECO").Value = Endereco_Transportador
                        .Fields("NR_NUMERO").Value = Numero_Transportador
                        .Fields("DS_BAIRRO").Value = Bairro_Transportador

                        .Fields("CD_FILIAL").Value = Codigo_Filial
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                        .Fields("X_TRANSPORTADOR").Value = 1

                        ' When validarFiliaisPermitidas is True, the new entity is also tied to
                        ' the current branch through DS_FILIAL_ENTIDADE.
                        If validarFiliaisPermitidas Then
                            .Fields("DS_FILIAL_ENTIDADE").Value = Codigo_Filial
                        End If

                        .Update()

                        ' The new code is read through Busca_Identity after Update, but it stays
                        ' in a local variable; the caller only receives True.
                        CD_TRANPORTADORA = Busca_Identity("TBL_ENTIDADES")

                    End With

                Catch
                    ' A pending row is cancelled only when the recordset is open and positioned.
                    ' Throw rethrows to the outer Catch after Finally has closed the recordset.
                    If rst_Cadastro_Entidade.State = ObjectStateEnum.adStateOpen AndAlso Not rst_Cadastro_Entidade.BOF AndAlso Not rst_Cadastro_Entidade.EOF Then rst_Cadastro_Entidade.CancelUpdate()
                    Throw
                Finally
                    If rst_Cadastro_Entidade.State = ObjectStateEnum.adStateOpen Then rst_Cadastro_Entidade.Close()
                End Try

            End If

            ' Both the existing-entity and the new-entity paths reach here.
            Gravar_Transportador = True

        Catch ex As Exception
            ' The Boolean result is never assigned on this path, so the function returns its
            ' default False after reporting the error.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Function

#End Region

#Region "Fornecedor"

    ''' <summary>
    ''' Registers the NF-e issuer as a supplier. Cod_Fornecedor is an output only: it is overwritten
    ''' with the found or newly created CD_ENTIDADE.
    ''' </summary>
    Private Function Gravar_Fornecedor(ByRef Cod_Fornecedor As String) As Boolean

        Try

            Dim Dados_Dt As New DataSet

            Dados_Dt.Clear()
            Dados_Dt.ReadXml(ed_ArquivoXML.Text)

            Dim Nome_Fornecedor As String = ""
            Dim Cod_Cidade_Forn As String = ""
            Dim CD_CIDADE As String = ""
            Dim CEP_Fornecedor As String = ""
            Dim Endereco_Fornecedor As String = ""
            Dim Numero_Fornecedor As String = ""
            Dim Bairro_Fornecedor As String = ""
            Dim CNPJCPF_Fornecedor As String = ""
            Dim Numero_IE As String = ""

            Dim Campos_Fornecedor As DataView

            Campos_Fornecedor = Dados_Dt.Tables("emit").DefaultView
            ' The "emit" table and its xNome column are read with no inner Try, so if either is
            ' missing the function returns False through the outer Catch.
            Nome_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("xNome").ToString

            ' CNPJ is preferred over CPF; when neither column exists, "0" is used, and it later
            ' goes through the CPF mask branch.
            If Campos_Fornecedor.Item(0).Row.Table.Columns.IndexOf("CNPJ") >= 0 Then

                CNPJCPF_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("CNPJ").ToString

            ElseIf Campos_Fornecedor.Item(0).Row.Table.Columns.IndexOf("CPF") >= 0 Then

                CNPJCPF_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("CPF").ToString

            Else

                CNPJCPF_Fornecedor = "0"

            End If

            ' IE is read directly here, so a missing column raises, which the carrier path does
            ' not do.
            Numero_IE = Campos_Fornecedor.Item(0).Row.Item("IE").ToString


            Campos_Fornecedor = Dados_Dt.Tables("enderEmit").DefaultView

            Endereco_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("xLgr").ToString
            Numero_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("nro").ToString
            Bairro_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("xBairro").ToString
            Cod_Cidade_Forn = Campos_Fornecedor.Item(0).Row.Item("cMun").ToString
            CEP_Fornecedor = Campos_Fornecedor.Item(0).Row.Item("CEP").ToString


            'Verifica_Cod_Cidade

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            System.Windows.Forms.Application.DoEvents()

            ' The city is matched by code: CD_RAIS is compared with Val(cMun). Val drops leading
            ' zeros and yields 0 for empty or non-numeric text, so "0012345" becomes 12345 and ""
            ' becomes 0.
            CD_CIDADE = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CIDADE", "TBL_ENDERECO_CIDADES", "CD_RAIS = " & CStr(Val(Cod_Cidade_Forn)), "", "")


            If Not IsNumeric(CD_CIDADE) Then
                MsgBox("Cidade do Fornecedor não Localizada no Banco de Dados do Sistema!" & vbNewLine & "Impossível Cadastrar o Fornecedor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Gravar_Fornecedor = False
                Exit Function
            End If


            '--------> VERIFICA CNPJ/CPF FORNECEDOR <----------------------
            Dim mskProvider As System.ComponentModel.MaskedTextProvider

            ' The same CNPJ/CPF masking as for the carrier applies, and the lookup below depends
            ' on that format.
            If Len(CNPJCPF_Fornecedor) = 14 Then ' Tamanho do CNPJ

                mskProvider = New System.ComponentModel.MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")

                mskProvider.Set(CNPJCPF_Fornecedor)

                CNPJCPF_Fornecedor = mskProvider.ToString

            Else

                mskProvider = New System.ComponentModel.MaskedTextProvider("999\.999\.999\-99")

                mskProvider.Set(CNPJCPF_Fornecedor)

                CNPJCPF_Fornecedor = mskProvider.ToString

            End If

            ' A non-numeric street number, such as a text marker, is stored as "0".
            If Not IsNumeric(Numero_Fornecedor) Then
                Numero_Fornecedor = CStr(0)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Fornecedor Existe."
            System.Windows.Forms.Application.DoEvents()

            'NR_CPFCNPJ BUSCA CNPJ FORNECEDOR
            Cod_Fornecedor = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", "NR_CPFCNPJ = '" & CNPJCPF_Fornecedor & "'", "", "")

            ' The lookup above wrote its result straight into Cod_Fornecedor; a numeric value
            ' means the document is already registered.
            If IsNumeric(Cod_Fornecedor) Then '--> SE FORNECEDOR JÁ EXISTIR!

                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Fornecedor."
                System.Windows.Forms.Application.DoEvents()

                ' Only X_FORNECEDOR is set on every row carrying that masked document, so an
                ' entity can already be a customer or carrier and also become a supplier.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET X_FORNECEDOR = 1 WHERE NR_CPFCNPJ = '" & CNPJCPF_Fornecedor & "'")

            Else

                'CRIA UM NOVO CLIENTE FORNECEDOR
                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Fornecedor."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Cadastro_Entidade As New ADODB.Recordset

                Dim Query As String = ""

                Try

                    With rst_Cadastro_Entidade
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Query = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                        ' As in the carrier path, this filter only opens an empty recordset for
                        ' AddNew.
                        .Open(Query, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        Query = String.Empty
                        .AddNew()

                        Numero_IE = Replace(Numero_IE, "'", "")
                        CNPJCPF_Fornecedor = Replace(CNPJCPF_Fornecedor, "'", "")
                        CEP_Fornecedor = Replace(CEP_Fornecedor, "'", "")
                        Nome_Fornecedor = Replace(Nome_Fornecedor, "'", "")
                        Endereco_Fornecedor = Replace(Endereco_Fornecedor, "'", "")
                        Bairro_Fornecedor = Replace(Bairro_Fornecedor, "'", "")

                        .Fields("NR_IE").Value = Numero_IE
                        .Fields("NR_CPFCNPJ").Value = CNPJCPF_Fornecedor
                        .Fields("DS_ENTIDADE").Value = Nome_Fornecedor
                        .Fields("DS_FANTASIA").Value = Nome_Fornecedor
                        .Fields("NR_CEP").Value = CEP_Fornecedor

                        .Fields("CD_CIDADE").Value = CD_CIDADE
                        .Fields("DS_ENDERECO").Value = Endereco_Fornecedor
                        .Fields("NR_NUMERO").Value = Numero_Fornecedor
                        .Fields("DS_BAIRRO").Value = Bairro_Fornecedor

                        .Fields("CD_FILIAL").Value = Codigo_Filial
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                        .Fields("X_FORNECEDOR").Value = 1
                        ' Unlike the carrier insert, the supplier insert also stamps
                        ' DT_ATUALIZACAO with the local time.
                        .Fields("DT_ATUALIZACAO").Value = Date.Now()

                        If validarFiliaisPermitidas Then
                            .Fields("DS_FILIAL_ENTIDADE").Value = Codigo_Filial
                        End If

                        .Update()
                        ' The identity read after Update is returned to the caller through the
                        ' ByRef parameter.
                        Cod_Fornecedor = Busca_Identity("TBL_ENTIDADES")

                        ' An accounting account is generated only for newly inserted suppliers,
                        ' and only when the company check returns True. An exception here still
                        ' reaches the Catch below, after Update has already run.
                        If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                            Gera_Conta_CTB_Fornecedor(CNPJCPF_Fornecedor, Nome_Fornecedor, False, Cod_Fornecedor, CInt(Codigo_Empresa), "", False)
                        End If

                    End With

                Catch
                    ' The cancel-and-rethrow handling is the same as in the carrier path; Finally
                    ' closes the recordset before the outer handler runs.
                    If rst_Cadastro_Entidade.State = ObjectStateEnum.adStateOpen AndAlso Not rst_Cadastro_Entidade.BOF AndAlso Not rst_Cadastro_Entidade.EOF Then rst_Cadastro_Entidade.CancelUpdate()
                    Throw
                Finally
                    If rst_Cadastro_Entidade.State = ObjectStateEnum.adStateOpen Then rst_Cadastro_Entidade.Close()
                End Try

            End If

            ' True is reached whether the supplier was flagged or inserted, with Cod_Fornecedor
            ' holding its code.
            Gravar_Fornecedor = True

        Catch ex As Exception
            ' On any exception the result stays at its default False; Cod_Fornecedor may already
            ' hold a value set before the failure.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

End Class
