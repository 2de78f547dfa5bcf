' Imports ADODB stays: supplier lookup and insert go through ADODB Recordsets. The file covers
' three things: a button that opens the SPED observation message, the checks that run before
' products are registered, and the registration of the NF-e's supplier. Gravar_Fornecedor rereads
' the XML named in ed_ArquivoXML on its own, with DataSet.ReadXml, so that path must still point
' to a readable file when it runs. It returns the supplier's entity code through its ByRef
' argument. ValidarImportacaoProduto and the rest of the form share frm_Principal.ErrorProvider,
' and the status bar text shows each stage as it runs.
Imports ADODB

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            ' frm_Nome is set before Centra_Pesquisa, so the search that opens carries Me.Name
            ' followed by "_Mensagem".
            frm_Nome = Me.Name & "_Mensagem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user to confirm registering the products and checks the fields the new products
    ''' take: sub-group and item type. False when the user gives up, there is nothing to register
    ''' or a field is left in error.
    ''' </summary>
    Private Function ValidarImportacaoProduto() As Boolean
        ' Answering No ends the check before the status text changes or any error mark is touched.
        If MsgBox("Confirma Cadastrar Produtos?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Return False

        frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
        Application.DoEvents()

        ' An empty product grid returns False without any message.
        If dgv_Produtos.RowCount <= 0 Then Return False

        ' These three fields get an empty message, so they do not count against registering
        ' products; only the two checks below can add errors here.
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

        ' IsNumeric lets "12" through and rejects "" or "A1". A valid value does not clear an
        ' error set on an earlier run.
        If Not IsNumeric(txt_SubGrupo.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Tipo_Item.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Código do Tipo de Item é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Verifica_ErrorProvider looks at the whole form (Me), so an error left on any other
        ' control also makes this return False.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The supplier (emitter) of the XML in ed_ArquivoXML as an entity: an entity with its CNPJ/CPF
    ''' is marked as supplier, otherwise one is registered from the XML's emitter data. Cod_Fornecedor
    ''' receives its code; False when the emitter's city is not in the system or on an error.
    ''' </summary>
    Private Function Gravar_Fornecedor(ByRef Cod_Fornecedor As String) As Boolean
        Try
            Dim Dados_Dt As New DataSet
            ' ReadXml builds one table per repeated element, named after it, so "emit" and
            ' "enderEmit" become tables. Rows(0) is the first emitter. If either table is missing,
            ' an exception goes to the Catch, which returns False.
            Dados_Dt.ReadXml(ed_ArquivoXML.Text)

            Dim Emitente As DataRow = Dados_Dt.Tables("emit").Rows(0)
            Dim Nome_Fornecedor As String = Emitente("xNome").ToString
            ' Stays "0" when the emitter has neither a CNPJ nor a CPF column.
            Dim CNPJCPF_Fornecedor As String = "0"
            If Emitente.Table.Columns.Contains("CNPJ") Then
                CNPJCPF_Fornecedor = Emitente("CNPJ").ToString
            ElseIf Emitente.Table.Columns.Contains("CPF") Then
                CNPJCPF_Fornecedor = Emitente("CPF").ToString
            End If
            Dim Numero_IE As String = If(Emitente.Table.Columns.Contains("IE"), Emitente("IE").ToString, "")

            Dim Endereco As DataRow = Dados_Dt.Tables("enderEmit").Rows(0)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            Application.DoEvents()

            ' Val turns cMun into a number, giving 0 when the text does not start with digits.
            ' CLng then passes it as a Long parameter that is matched against CD_RAIS.
            Dim Cidade As Recordset = Executar_Consulta("SELECT CD_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_RAIS = ?", CLng(Val(Endereco("cMun").ToString)))
            Dim CD_CIDADE As Object = If(Cidade.EOF, Nothing, Cidade.Fields("CD_CIDADE").Value)
            Cidade.Close()

            ' Stops before any entity is read or written when the city has no numeric CD_CIDADE.
            If CD_CIDADE Is Nothing OrElse Not IsNumeric(CD_CIDADE) Then
                MsgBox("Cidade do Fornecedor não Localizada no Banco de Dados do Sistema!" & vbNewLine & "Impossível Cadastrar o Fornecedor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            ' The mask depends on length. "12345678000195" (14 characters) becomes
            ' "12.345.678/0001-95", and "12345678901" becomes "123.456.789-01". The masked text is
            ' both the lookup key below and the stored NR_CPFCNPJ.
            Dim Mascara As New System.ComponentModel.MaskedTextProvider(If(Len(CNPJCPF_Fornecedor) = 14, "AA\.AAA\.AAA\/AAAA\-AA", "999\.999\.999\-99"))
            Mascara.Set(CNPJCPF_Fornecedor)
            CNPJCPF_Fornecedor = Mascara.ToString

            Dim Numero_Fornecedor As String = Endereco("nro").ToString
            ' A street number such as "S/N" is stored as "0".
            If Not IsNumeric(Numero_Fornecedor) Then Numero_Fornecedor = "0"

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Fornecedor Existe."
            Application.DoEvents()

            Dim Entidade As Recordset = Executar_Consulta("SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE NR_CPFCNPJ = ?", CNPJCPF_Fornecedor)
            ' "" when no entity has this document; IsNumeric("") is False, so the Else branch
            ' inserts one.
            Cod_Fornecedor = If(Entidade.EOF, "", CStr(Entidade.Fields("CD_ENTIDADE").Value))
            Entidade.Close()

            If IsNumeric(Cod_Fornecedor) Then
                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Fornecedor."
                Application.DoEvents()

                ' The update filters by document, not by code, so every entity sharing this
                ' NR_CPFCNPJ is flagged as supplier.
                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET X_FORNECEDOR = 1 WHERE NR_CPFCNPJ = ?", CNPJCPF_Fornecedor)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Fornecedor."
                Application.DoEvents()

                ' The client-side cursor with a pessimistic lock lets AddNew and Update write the
                ' row. The CD_ENTIDADE = 0 filter keeps existing rows out of the set unless one
                ' has code 0.
                Dim Cadastro As New Recordset
                Cadastro.ActiveConnection = ConexaoBd.CnBanco
                Cadastro.CursorLocation = CursorLocationEnum.adUseClient
                Cadastro.Open("SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Cadastro.AddNew()
                Cadastro.Fields("NR_IE").Value = Numero_IE
                Cadastro.Fields("NR_CPFCNPJ").Value = CNPJCPF_Fornecedor
                Cadastro.Fields("DS_ENTIDADE").Value = Nome_Fornecedor
                Cadastro.Fields("DS_FANTASIA").Value = Nome_Fornecedor
                Cadastro.Fields("NR_CEP").Value = Endereco("CEP").ToString
                Cadastro.Fields("CD_CIDADE").Value = CD_CIDADE
                Cadastro.Fields("DS_ENDERECO").Value = Endereco("xLgr").ToString
                Cadastro.Fields("NR_NUMERO").Value = Numero_Fornecedor
                Cadastro.Fields("DS_BAIRRO").Value = Endereco("xBairro").ToString
                Cadastro.Fields("CD_FILIAL").Value = Codigo_Filial
                Cadastro.Fields("CD_USUARIO").Value = Codigo_Usuario
                Cadastro.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                Cadastro.Fields("X_FORNECEDOR").Value = 1
                Cadastro.Fields("DT_ATUALIZACAO").Value = Date.Now()
                ' DS_FILIAL_ENTIDADE is filled only when validarFiliaisPermitidas is set.
                If validarFiliaisPermitidas Then Cadastro.Fields("DS_FILIAL_ENTIDADE").Value = Codigo_Filial
                Cadastro.Update()
                ' After Update, the CD_ENTIDADE the recordset reports becomes the code returned
                ' through Cod_Fornecedor.
                Cod_Fornecedor = CStr(Cadastro.Fields("CD_ENTIDADE").Value)
                Cadastro.Close()

                ' The accounting account is created only for a supplier inserted here, and only
                ' when Verifica_Empresa_Gera_Conta_Ctb_Automatica allows it.
                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                    Gera_Conta_CTB_Fornecedor(CNPJCPF_Fornecedor, Nome_Fornecedor, False, Cod_Fornecedor, CInt(Codigo_Empresa), "", False)
                End If
            End If

            Return True
        Catch ex As Exception
            ' Any failure (unreadable XML, missing element, database error) is reported and
            ' returns False, and Importar_XML then stops before staging the note.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

End Class
