' Holds one boleto agreement record and loads it from the TBL_FINANCEIRO_BOLETOS_CONVENIOS table
' through an ADODB recordset. Callers go through the shared ObterConvenio. For code zero it
' returns a blank instance; otherwise it hands off to CarregarConvenio, which opens a client-side
' recordset on the connection in CnBanco and copies the first matching row into a new instance
' column by column, replacing each database null with a type default. Both methods pass any
' exception message, tagged with the method and class name, to Trata_Erros and return Nothing, so
' callers must tell a failed load (Nothing) apart from a missing row (an instance whose
' Cd_Convenio is 0). Both constructors are private, so instances can only be created inside this
' class.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios

Namespace Boletos.Modelo
    ''' <summary>
    ''' Property bag implementing IConvenioBoleto. Every property is a plain auto-property with no
    ''' validation, so values read from the database are stored exactly as the implicit conversion
    ''' produced them.
    ''' </summary>
    Public Class ConvenioBoleto
        Implements [Interface].IConvenioBoleto

        ''' <summary>
        ''' Key that CarregarConvenio matches against CD_CONVENIO. After ObterConvenio, a value of 0
        ''' means either that 0 was requested or that no row matched the requested code.
        ''' </summary>
        Public Property Cd_Convenio As Integer Implements [Interface].IConvenioBoleto.Cd_Convenio
        Public Property Cd_Conta_Corrente As Integer Implements [Interface].IConvenioBoleto.Cd_Conta_Corrente
        Public Property Cd_Carteira As Integer Implements [Interface].IConvenioBoleto.Cd_Carteira
        Public Property Cd_Comando As Integer Implements [Interface].IConvenioBoleto.Cd_Comando
        Public Property Cd_Especie As Integer Implements [Interface].IConvenioBoleto.Cd_Especie
        Public Property Cd_Primeira_Instrucao As Integer Implements [Interface].IConvenioBoleto.Cd_Primeira_Instrucao
        Public Property Cd_Segunda_Instrucao As Integer Implements [Interface].IConvenioBoleto.Cd_Segunda_Instrucao
        Public Property Cd_Usuario As Integer Implements [Interface].IConvenioBoleto.Cd_Usuario
        Public Property Cd_Usuarioat As Integer Implements [Interface].IConvenioBoleto.Cd_Usuarioat
        ''' <summary>
        ''' String properties are Nothing on a freshly created instance, but become "" when loaded
        ''' from a row whose column is null. Code that tests them should accept both.
        ''' </summary>
        Public Property Ds_Convenio As String Implements [Interface].IConvenioBoleto.Ds_Convenio
        Public Property Ds_Aceite As String Implements [Interface].IConvenioBoleto.Ds_Aceite
        Public Property Ds_Obs As String Implements [Interface].IConvenioBoleto.Ds_Obs
        Public Property Ds_Instrucoes As String Implements [Interface].IConvenioBoleto.Ds_Instrucoes
        Public Property Dt_Cadastro As Date Implements [Interface].IConvenioBoleto.Dt_Cadastro
        Public Property Dt_Atualizacao As Date Implements [Interface].IConvenioBoleto.Dt_Atualizacao
        ''' <summary>
        ''' Declared as String, although most other Nr_ properties are Integer or Long. Loading
        ''' assigns the column's Object value with implicit conversion, so the stored type follows
        ''' this declaration: a numeric 12345 in the column becomes "12345", and a null becomes "".
        ''' </summary>
        Public Property Nr_Convenio As String Implements [Interface].IConvenioBoleto.Nr_Convenio
        Public Property Nr_Variacao As Integer Implements [Interface].IConvenioBoleto.Nr_Variacao
        ''' <summary>
        ''' Boolean flags with the X_ prefix are False both on a new instance and when the column is
        ''' null.
        ''' </summary>
        Public Property X_Ativo As Boolean Implements [Interface].IConvenioBoleto.X_Ativo
        Public Property X_Geranossonumero As Boolean Implements [Interface].IConvenioBoleto.X_Geranossonumero
        Public Property Nr_Boleto As Integer Implements [Interface].IConvenioBoleto.Nr_Boleto
        ''' <summary>
        ''' Typed Long, like Nr_Byte_Nosso_Numero below, so column values above 2,147,483,647 still
        ''' fit. The same value would make an Integer property throw during loading.
        ''' </summary>
        Public Property Nr_Nosso_Numero_INI As Long Implements [Interface].IConvenioBoleto.Nr_Nosso_Numero_INI
        Public Property Nr_Byte_Nosso_Numero As Long Implements [Interface].IConvenioBoleto.Nr_Byte_Nosso_Numero
        Public Property Nr_Remessa As Integer Implements [Interface].IConvenioBoleto.Nr_Remessa
        Public Property Ds_Protestar As String Implements [Interface].IConvenioBoleto.Ds_Protestar
        Public Property Nr_Dias_Protesto As Integer Implements [Interface].IConvenioBoleto.Nr_Dias_Protesto
        Public Property Nr_Tipo_Boleto As Integer Implements [Interface].IConvenioBoleto.Nr_Tipo_Boleto
        Public Property Nr_Posto As Integer Implements [Interface].IConvenioBoleto.Nr_Posto
        Public Property Cd_Operacao As Integer Implements [Interface].IConvenioBoleto.Cd_Operacao
        Public Property Nr_CNAB As Integer Implements [Interface].IConvenioBoleto.Nr_CNAB
        Public Property Ds_Caminho_Remessa As String Implements [Interface].IConvenioBoleto.Ds_Caminho_Remessa
        Public Property Nr_Participante As Integer Implements [Interface].IConvenioBoleto.Nr_Participante
        Public Property X_Mostrar_Valor_Multa As Boolean Implements [Interface].IConvenioBoleto.X_Mostrar_Valor_Multa
        Public Property Nr_Tipo_Documento As Integer Implements [Interface].IConvenioBoleto.Nr_Tipo_Documento
        Public Property Cd_Banco_Correspondente As String Implements [Interface].IConvenioBoleto.Cd_Banco_Correspondente
        Public Property Nr_Agencia_Banco_Correspondente As String Implements [Interface].IConvenioBoleto.Nr_Agencia_Banco_Correspondente
        Public Property Nr_Contacorrente_Banco_Correspondente As String Implements [Interface].IConvenioBoleto.Nr_Contacorrente_Banco_Correspondente
        Public Property Nr_Agencia_DV_Banco_Correspondente As String Implements [Interface].IConvenioBoleto.Nr_Agencia_DV_Banco_Correspondente
        Public Property Nr_Contacorrente_DV_Banco_Correspondente As String Implements [Interface].IConvenioBoleto.Nr_Contacorrente_DV_Banco_Correspondente
        Public Property Nr_Convenio_Banco_Correspondente As Integer Implements [Interface].IConvenioBoleto.Nr_Convenio_Banco_Correspondente
        Public Property X_Postar_Titulo As Boolean Implements [Interface].IConvenioBoleto.X_Postar_Titulo
        Public Property X_Banco_Emite_Boleto As Boolean Implements [Interface].IConvenioBoleto.X_Banco_Emite_Boleto
        Public Property Nr_Identificador As Integer Implements [Interface].IConvenioBoleto.Nr_Identificador
        Public Property Ds_Praca As String Implements [Interface].IConvenioBoleto.Ds_Praca
        Public Property Nr_Data_Baixa_Titulo_Arquivo_Retorno As Integer Implements [Interface].IConvenioBoleto.Nr_Data_Baixa_Titulo_Arquivo_Retorno
        Public Property Nr_Convenio_Lider As Integer Implements [Interface].IConvenioBoleto.Nr_Convenio_Lider
        Public Property Ds_Caminho_Retorno As String Implements [Interface].IConvenioBoleto.Ds_Caminho_Retorno
        Public Property Cd_Conta_Corrente_Desconto As Integer Implements [Interface].IConvenioBoleto.Cd_Conta_Corrente_Desconto
        Public Property Nr_Modalidade_Cobranca As Integer Implements [Interface].IConvenioBoleto.Nr_Modalidade_Cobranca
        Public Property Ds_Cooperativa_Bancaria As String Implements [Interface].IConvenioBoleto.Ds_Cooperativa_Bancaria
        Public Property Nr_Dias_Cobrar_Multa_Apos_Vencimento As Integer Implements [Interface].IConvenioBoleto.Nr_Dias_Cobrar_Multa_Apos_Vencimento
        Public Property X_Cedente_Avalista As Boolean Implements [Interface].IConvenioBoleto.X_Cedente_Avalista
        Public Property Cd_Cedente_Avalista As Integer Implements [Interface].IConvenioBoleto.Cd_Cedente_Avalista
        Public Property Nr_Codigo_Comissao_Permanencia As Integer Implements [Interface].IConvenioBoleto.Nr_Codigo_Comissao_Permanencia
        Public Property Ds_Encoding_Arquivo_Remessa As String Implements [Interface].IConvenioBoleto.Ds_Encoding_Arquivo_Remessa
        Public Property Nr_Prefixo_Banco_Correspondente As String Implements [Interface].IConvenioBoleto.Nr_Prefixo_Banco_Correspondente
        Public Property Nr_Cnab_Retorno As Integer Implements [Interface].IConvenioBoleto.Nr_Cnab_Retorno
        Public Property X_Prefixo_Titulo As Boolean Implements [Interface].IConvenioBoleto.X_Prefixo_Titulo
        Public Property X_Lancar_Tarifa_Em_Desconto_Baixa_Cr As Boolean Implements [Interface].IConvenioBoleto.X_Lancar_Tarifa_Em_Desconto_Baixa_Cr
        Public Property Nr_Baixa_Protesto_SIGCB As Integer Implements [Interface].IConvenioBoleto.Nr_Baixa_Protesto_SIGCB
        Public Property Nr_Dias_Baixa_Protesto_Sigcb As Integer Implements [Interface].IConvenioBoleto.Nr_Dias_Baixa_Protesto_Sigcb
        Public Property X_Registro_Identificador_Igual_NroDocumento As Boolean Implements [Interface].IConvenioBoleto.X_Registro_Identificador_Igual_NroDocumento
        Public Property X_Gerar_Chave_Nfe_Arquivo_Remessa As Boolean Implements [Interface].IConvenioBoleto.X_Gerar_Chave_Nfe_Arquivo_Remessa

        ''' <summary>
        ''' Parameterless constructor kept private, so only code in this class can create instances,
        ''' as ObterConvenio and CarregarConvenio do. Every property keeps its type default until it
        ''' is assigned.
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' Builds a new instance by assigning each property declared above from Item, in
        ''' declaration order. A property added to the class must also be added here, or the new
        ''' instance keeps that property's default. Item must not be Nothing, because the first read
        ''' from it would throw.
        ''' </summary>
        Private Sub New(Item As ConvenioBoleto)
            Cd_Convenio = Item.Cd_Convenio
            Cd_Conta_Corrente = Item.Cd_Conta_Corrente
            Cd_Carteira = Item.Cd_Carteira
            Cd_Comando = Item.Cd_Comando
            Cd_Especie = Item.Cd_Especie
            Cd_Primeira_Instrucao = Item.Cd_Primeira_Instrucao
            Cd_Segunda_Instrucao = Item.Cd_Segunda_Instrucao
            Cd_Usuario = Item.Cd_Usuario
            Cd_Usuarioat = Item.Cd_Usuarioat
            Ds_Convenio = Item.Ds_Convenio
            Ds_Aceite = Item.Ds_Aceite
            Ds_Obs = Item.Ds_Obs
            Ds_Instrucoes = Item.Ds_Instrucoes
            Dt_Cadastro = Item.Dt_Cadastro
            Dt_Atualizacao = Item.Dt_Atualizacao
            Nr_Convenio = Item.Nr_Convenio
            Nr_Variacao = Item.Nr_Variacao
            X_Ativo = Item.X_Ativo
            X_Geranossonumero = Item.X_Geranossonumero
            Nr_Boleto = Item.Nr_Boleto
            Nr_Nosso_Numero_INI = Item.Nr_Nosso_Numero_INI
            Nr_Byte_Nosso_Numero = Item.Nr_Byte_Nosso_Numero
            Nr_Remessa = Item.Nr_Remessa
            Ds_Protestar = Item.Ds_Protestar
            Nr_Dias_Protesto = Item.Nr_Dias_Protesto
            Nr_Tipo_Boleto = Item.Nr_Tipo_Boleto
            Nr_Posto = Item.Nr_Posto
            Cd_Operacao = Item.Cd_Operacao
            Nr_CNAB = Item.Nr_CNAB
            Ds_Caminho_Remessa = Item.Ds_Caminho_Remessa
            Nr_Participante = Item.Nr_Participante
            X_Mostrar_Valor_Multa = Item.X_Mostrar_Valor_Multa
            Nr_Tipo_Documento = Item.Nr_Tipo_Documento
            Cd_Banco_Correspondente = Item.Cd_Banco_Correspondente
            Nr_Agencia_Banco_Correspondente = Item.Nr_Agencia_Banco_Correspondente
            Nr_Contacorrente_Banco_Correspondente = Item.Nr_Contacorrente_Banco_Correspondente
            Nr_Agencia_DV_Banco_Correspondente = Item.Nr_Agencia_DV_Banco_Correspondente
            Nr_Contacorrente_DV_Banco_Correspondente = Item.Nr_Contacorrente_DV_Banco_Correspondente
            Nr_Convenio_Banco_Correspondente = Item.Nr_Convenio_Banco_Correspondente
            X_Postar_Titulo = Item.X_Postar_Titulo
            X_Banco_Emite_Boleto = Item.X_Banco_Emite_Boleto
            Nr_Identificador = Item.Nr_Identificador
            Ds_Praca = Item.Ds_Praca
            Nr_Data_Baixa_Titulo_Arquivo_Retorno = Item.Nr_Data_Baixa_Titulo_Arquivo_Retorno
            Nr_Convenio_Lider = Item.Nr_Convenio_Lider
            Ds_Caminho_Retorno = Item.Ds_Caminho_Retorno
            Cd_Conta_Corrente_Desconto = Item.Cd_Conta_Corrente_Desconto
            Nr_Modalidade_Cobranca = Item.Nr_Modalidade_Cobranca
            Ds_Cooperativa_Bancaria = Item.Ds_Cooperativa_Bancaria
            Nr_Dias_Cobrar_Multa_Apos_Vencimento = Item.Nr_Dias_Cobrar_Multa_Apos_Vencimento
            X_Cedente_Avalista = Item.X_Cedente_Avalista
            Cd_Cedente_Avalista = Item.Cd_Cedente_Avalista
            Nr_Codigo_Comissao_Permanencia = Item.Nr_Codigo_Comissao_Permanencia
            Ds_Encoding_Arquivo_Remessa = Item.Ds_Encoding_Arquivo_Remessa
            Nr_Prefixo_Banco_Correspondente = Item.Nr_Prefixo_Banco_Correspondente
            Nr_Cnab_Retorno = Item.Nr_Cnab_Retorno
            X_Prefixo_Titulo = Item.X_Prefixo_Titulo
            X_Lancar_Tarifa_Em_Desconto_Baixa_Cr = Item.X_Lancar_Tarifa_Em_Desconto_Baixa_Cr
            Nr_Baixa_Protesto_SIGCB = Item.Nr_Baixa_Protesto_SIGCB
            Nr_Dias_Baixa_Protesto_Sigcb = Item.Nr_Dias_Baixa_Protesto_Sigcb
            X_Registro_Identificador_Igual_NroDocumento = Item.X_Registro_Identificador_Igual_NroDocumento
            X_Gerar_Chave_Nfe_Arquivo_Remessa = Item.X_Gerar_Chave_Nfe_Arquivo_Remessa
        End Sub

        ''' <summary>
        ''' Reads the row whose CD_CONVENIO equals CdConveio and returns it as a new instance. If no
        ''' row matches, the instance is still returned with every property at its type default.
        ''' Nothing is returned only when an exception is caught. A new property needs a matching
        ''' column read in the block below.
        ''' </summary>
        Private Shared Function CarregarConvenio(CdConveio As Integer) As ConvenioBoleto
            ' Each call creates its own recordset, so no cursor state is shared between calls.
            Dim rsAux As New Recordset
            Dim strSql As String
            ' Created before the query runs, so the same object is returned whether or not a row
            ' is found.
            Dim Convenio As New ConvenioBoleto

            Try
                With rsAux
                    ' State 1 is adStateOpen. Closing first lets the object be reopened without an
                    ' error; for the newly created recordset above the test is false.
                    If .State = 1 Then .Close()
                    ' The recordset runs on the connection held in CnBanco, which must be open at
                    ' this point. If it is not, Open throws and the Catch returns Nothing.
                    .ActiveConnection = CnBanco
                    ' A client-side cursor fetches the whole result, so RecordCount reports the
                    ' real row count. With a server-side forward-only cursor, ADO can report -1,
                    ' and the test below would then skip a row that exists.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The integer key is concatenated into the SQL text. For example, code 15
                    ' produces WHERE (CD_CONVENIO = 15).
                    strSql = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE (CD_CONVENIO = " & CdConveio & ")"
                    ' Opening runs the query. This method only reads fields and never calls
                    ' Update, so nothing is written back through the lock requested here.
                    .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    strSql = ""

                    ' Only the current row, the first one returned, is read; any further rows with
                    ' the same code are ignored. With RecordCount 0 the block is skipped, leaving
                    ' Convenio with Cd_Convenio 0, numbers 0, flags False and strings Nothing.
                    If .RecordCount > 0 Then
                        ' Every assignment in this block follows one pattern. A null column yields
                        ' 0, "", False or Nothing according to the property type; otherwise the
                        ' Object value is converted implicitly to the property type. For example,
                        ' a null CD_CARTEIRA gives Cd_Carteira 0. A value that cannot be converted
                        ' throws, and the Catch returns Nothing instead of a partly filled object.
                        Convenio.Cd_Convenio = If(Not IsDBNull(rsAux.Fields("CD_CONVENIO").Value), rsAux.Fields("CD_CONVENIO").Value, 0)
                        Convenio.Cd_Conta_Corrente = If(Not IsDBNull(rsAux.Fields("CD_CONTA_CORRENTE").Value), rsAux.Fields("CD_CONTA_CORRENTE").Value, 0)
                        Convenio.Cd_Carteira = If(Not IsDBNull(rsAux.Fields("CD_CARTEIRA").Value), rsAux.Fields("CD_CARTEIRA").Value, 0)
                        Convenio.Cd_Comando = If(Not IsDBNull(rsAux.Fields("CD_COMANDO").Value), rsAux.Fields("CD_COMANDO").Value, 0)
                        Convenio.Cd_Especie = If(Not IsDBNull(rsAux.Fields("CD_ESPECIE").Value), rsAux.Fields("CD_ESPECIE").Value, 0)
                        Convenio.Cd_Primeira_Instrucao = If(Not IsDBNull(rsAux.Fields("CD_PRIMEIRA_INSTRUCAO").Value), rsAux.Fields("CD_PRIMEIRA_INSTRUCAO").Value, 0)
                        Convenio.Cd_Segunda_Instrucao = If(Not IsDBNull(rsAux.Fields("CD_SEGUNDA_INSTRUCAO").Value), rsAux.Fields("CD_SEGUNDA_INSTRUCAO").Value, 0)
                        Convenio.Cd_Usuario = If(Not IsDBNull(rsAux.Fields("CD_USUARIO").Value), rsAux.Fields("CD_USUARIO").Value, 0)
                        Convenio.Cd_Usuarioat = If(Not IsDBNull(rsAux.Fields("CD_USUARIOAT").Value), rsAux.Fields("CD_USUARIOAT").Value, 0)
                        ' Text columns fall back to "", not Nothing. A loaded record therefore
                        ' differs from a blank one in its string properties even when every column
                        ' is null.
                        Convenio.Ds_Convenio = If(Not IsDBNull(rsAux.Fields("DS_CONVENIO").Value), rsAux.Fields("DS_CONVENIO").Value, "")
                        Convenio.Ds_Aceite = If(Not IsDBNull(rsAux.Fields("DS_ACEITE").Value), rsAux.Fields("DS_ACEITE").Value, "")
                        Convenio.Ds_Obs = If(Not IsDBNull(rsAux.Fields("DS_OBS").Value), rsAux.Fields("DS_OBS").Value, "")
                        Convenio.Ds_Instrucoes = If(Not IsDBNull(rsAux.Fields("DS_INSTRUCOES").Value), rsAux.Fields("DS_INSTRUCOES").Value, "")
                        ' Nothing as the fallback becomes Date's default value, Date.MinValue,
                        ' when assigned to a Date property. A null DT_CADASTRO therefore cannot be
                        ' told apart from a stored date equal to that value, and the same holds
                        ' for DT_ATUALIZACAO below.
                        Convenio.Dt_Cadastro = If(Not IsDBNull(rsAux.Fields("DT_CADASTRO").Value), rsAux.Fields("DT_CADASTRO").Value, Nothing)
                        Convenio.Dt_Atualizacao = If(Not IsDBNull(rsAux.Fields("DT_ATUALIZACAO").Value), rsAux.Fields("DT_ATUALIZACAO").Value, Nothing)
                        Convenio.Nr_Convenio = If(Not IsDBNull(rsAux.Fields("NR_CONVENIO").Value), rsAux.Fields("NR_CONVENIO").Value, "")
                        Convenio.Nr_Variacao = If(Not IsDBNull(rsAux.Fields("NR_VARIACAO").Value), rsAux.Fields("NR_VARIACAO").Value, 0)
                        ' Booleans become False when the column is null. A numeric column value
                        ' also converts: 0 becomes False and any other number becomes True.
                        Convenio.X_Ativo = If(Not IsDBNull(rsAux.Fields("X_ATIVO").Value), rsAux.Fields("X_ATIVO").Value, False)
                        Convenio.X_Geranossonumero = If(Not IsDBNull(rsAux.Fields("X_GERANOSSONUMERO").Value), rsAux.Fields("X_GERANOSSONUMERO").Value, False)
                        Convenio.Nr_Boleto = If(Not IsDBNull(rsAux.Fields("NR_BOLETO").Value), rsAux.Fields("NR_BOLETO").Value, 0)
                        ' The target is a Long, so a large stored value converts without the
                        ' overflow an Integer property would raise.
                        Convenio.Nr_Nosso_Numero_INI = If(Not IsDBNull(rsAux.Fields("NR_NOSSO_NUMERO_INI").Value), rsAux.Fields("NR_NOSSO_NUMERO_INI").Value, 0)
                        Convenio.Nr_Byte_Nosso_Numero = If(Not IsDBNull(rsAux.Fields("NR_BYTE_NOSSO_NUMERO").Value), rsAux.Fields("NR_BYTE_NOSSO_NUMERO").Value, 0)
                        Convenio.Nr_Remessa = If(Not IsDBNull(rsAux.Fields("NR_REMESSA").Value), rsAux.Fields("NR_REMESSA").Value, 0)
                        Convenio.Ds_Protestar = If(Not IsDBNull(rsAux.Fields("DS_PROTESTAR").Value), rsAux.Fields("DS_PROTESTAR").Value, "")
                        Convenio.Nr_Dias_Protesto = If(Not IsDBNull(rsAux.Fields("NR_DIAS_PROTESTO").Value), rsAux.Fields("NR_DIAS_PROTESTO").Value, 0)
                        Convenio.Nr_Tipo_Boleto = If(Not IsDBNull(rsAux.Fields("NR_TIPO_BOLETO").Value), rsAux.Fields("NR_TIPO_BOLETO").Value, 0)
                        Convenio.Nr_Posto = If(Not IsDBNull(rsAux.Fields("NR_POSTO").Value), rsAux.Fields("NR_POSTO").Value, 0)
                        Convenio.Cd_Operacao = If(Not IsDBNull(rsAux.Fields("CD_OPERACAO").Value), rsAux.Fields("CD_OPERACAO").Value, 0)
                        Convenio.Nr_CNAB = If(Not IsDBNull(rsAux.Fields("NR_CNAB").Value), rsAux.Fields("NR_CNAB").Value, 0)
                        Convenio.Ds_Caminho_Remessa = If(Not IsDBNull(rsAux.Fields("DS_CAMINHO_REMESSA").Value), rsAux.Fields("DS_CAMINHO_REMESSA").Value, "")
                        Convenio.Nr_Participante = If(Not IsDBNull(rsAux.Fields("NR_PARTICIPANTE").Value), rsAux.Fields("NR_PARTICIPANTE").Value, 0)
                        Convenio.X_Mostrar_Valor_Multa = If(Not IsDBNull(rsAux.Fields("X_MOSTRAR_VALOR_MULTA").Value), rsAux.Fields("X_MOSTRAR_VALOR_MULTA").Value, False)
                        Convenio.Nr_Tipo_Documento = If(Not IsDBNull(rsAux.Fields("NR_TIPO_DOCUMENTO").Value), rsAux.Fields("NR_TIPO_DOCUMENTO").Value, 0)
                        ' The correspondent bank code, agency, account and check-digit values are
                        ' kept as strings with "" for null. The correspondent agreement number
                        ' that follows is an Integer that defaults to 0.
                        Convenio.Cd_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("CD_BANCO_CORRESPONDENTE").Value), rsAux.Fields("CD_BANCO_CORRESPONDENTE").Value, "")
                        Convenio.Nr_Agencia_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("NR_AGENCIA_BANCO_CORRESPONDENTE").Value), rsAux.Fields("NR_AGENCIA_BANCO_CORRESPONDENTE").Value, "")
                        Convenio.Nr_Contacorrente_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("NR_CONTACORRENTE_BANCO_CORRESPONDENTE").Value), rsAux.Fields("NR_CONTACORRENTE_BANCO_CORRESPONDENTE").Value, "")
                        Convenio.Nr_Agencia_DV_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("NR_AGENCIA_DV_BANCO_CORRESPONDENTE").Value), rsAux.Fields("NR_AGENCIA_DV_BANCO_CORRESPONDENTE").Value, "")
                        Convenio.Nr_Contacorrente_DV_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("NR_CONTACORRENTE_DV_BANCO_CORRESPONDENTE").Value), rsAux.Fields("NR_CONTACORRENTE_DV_BANCO_CORRESPONDENTE").Value, "")
                        Convenio.Nr_Convenio_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("NR_CONVENIO_BANCO_CORRESPONDENTE").Value), rsAux.Fields("NR_CONVENIO_BANCO_CORRESPONDENTE").Value, 0)
                        Convenio.X_Postar_Titulo = If(Not IsDBNull(rsAux.Fields("X_POSTAR_TITULO").Value), rsAux.Fields("X_POSTAR_TITULO").Value, False)
                        Convenio.X_Banco_Emite_Boleto = If(Not IsDBNull(rsAux.Fields("X_BANCO_EMITE_BOLETO").Value), rsAux.Fields("X_BANCO_EMITE_BOLETO").Value, False)
                        Convenio.Nr_Identificador = If(Not IsDBNull(rsAux.Fields("NR_IDENTIFICADOR").Value), rsAux.Fields("NR_IDENTIFICADOR").Value, 0)
                        Convenio.Ds_Praca = If(Not IsDBNull(rsAux.Fields("DS_PRACA").Value), rsAux.Fields("DS_PRACA").Value, "")
                        ' Despite the Data in its name, this column is loaded into an Integer, so
                        ' a null becomes 0 rather than a date default.
                        Convenio.Nr_Data_Baixa_Titulo_Arquivo_Retorno = If(Not IsDBNull(rsAux.Fields("NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO").Value), rsAux.Fields("NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO").Value, 0)
                        Convenio.Nr_Convenio_Lider = If(Not IsDBNull(rsAux.Fields("NR_CONVENIO_LIDER").Value), rsAux.Fields("NR_CONVENIO_LIDER").Value, 0)
                        Convenio.Ds_Caminho_Retorno = If(Not IsDBNull(rsAux.Fields("DS_CAMINHO_RETORNO").Value), rsAux.Fields("DS_CAMINHO_RETORNO").Value, "")
                        Convenio.Cd_Conta_Corrente_Desconto = If(Not IsDBNull(rsAux.Fields("CD_CONTA_CORRENTE_DESCONTO").Value), rsAux.Fields("CD_CONTA_CORRENTE_DESCONTO").Value, 0)
                        Convenio.Nr_Modalidade_Cobranca = If(Not IsDBNull(rsAux.Fields("NR_MODALIDADE_COBRANCA").Value), rsAux.Fields("NR_MODALIDADE_COBRANCA").Value, 0)
                        Convenio.Ds_Cooperativa_Bancaria = If(Not IsDBNull(rsAux.Fields("DS_COOPERATIVA_BANCARIA").Value), rsAux.Fields("DS_COOPERATIVA_BANCARIA").Value, "")
                        Convenio.Nr_Dias_Cobrar_Multa_Apos_Vencimento = If(Not IsDBNull(rsAux.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value), rsAux.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value, 0)
                        Convenio.X_Cedente_Avalista = If(Not IsDBNull(rsAux.Fields("X_CEDENTE_AVALISTA").Value), rsAux.Fields("X_CEDENTE_AVALISTA").Value, False)
                        Convenio.Cd_Cedente_Avalista = If(Not IsDBNull(rsAux.Fields("CD_CEDENTE_AVALISTA").Value), rsAux.Fields("CD_CEDENTE_AVALISTA").Value, 0)
                        Convenio.Nr_Codigo_Comissao_Permanencia = If(Not IsDBNull(rsAux.Fields("NR_CODIGO_COMISSAO_PERMANENCIA").Value), rsAux.Fields("NR_CODIGO_COMISSAO_PERMANENCIA").Value, 0)
                        ' The encoding name is loaded as plain text with "" for null. It is not
                        ' checked here against any known encoding.
                        Convenio.Ds_Encoding_Arquivo_Remessa = If(Not IsDBNull(rsAux.Fields("DS_ENCODING_ARQUIVO_REMESSA").Value), rsAux.Fields("DS_ENCODING_ARQUIVO_REMESSA").Value, "")
                        Convenio.Nr_Prefixo_Banco_Correspondente = If(Not IsDBNull(rsAux.Fields("NR_PREFIXO_BANCO_CORRESPONDENTE").Value), rsAux.Fields("NR_PREFIXO_BANCO_CORRESPONDENTE").Value, "")
                        Convenio.Nr_Cnab_Retorno = If(Not IsDBNull(rsAux.Fields("NR_CNAB_RETORNO").Value), rsAux.Fields("NR_CNAB_RETORNO").Value, 0)
                        Convenio.X_Prefixo_Titulo = If(Not IsDBNull(rsAux.Fields("X_PREFIXO_TITULO").Value), rsAux.Fields("X_PREFIXO_TITULO").Value, False)
                        Convenio.X_Lancar_Tarifa_Em_Desconto_Baixa_Cr = If(Not IsDBNull(rsAux.Fields("X_LANCAR_TARIFA_EM_DESCONTO_BAIXA_CR").Value), rsAux.Fields("X_LANCAR_TARIFA_EM_DESCONTO_BAIXA_CR").Value, False)
                        Convenio.Nr_Baixa_Protesto_SIGCB = If(Not IsDBNull(rsAux.Fields("NR_BAIXA_PROTESTO_SIGCB").Value), rsAux.Fields("NR_BAIXA_PROTESTO_SIGCB").Value, 0)
                        Convenio.Nr_Dias_Baixa_Protesto_Sigcb = If(Not IsDBNull(rsAux.Fields("NR_DIAS_BAIXA_PROTESTO_SIGCB").Value), rsAux.Fields("NR_DIAS_BAIXA_PROTESTO_SIGCB").Value, 0)
                        Convenio.X_Registro_Identificador_Igual_NroDocumento = If(Not IsDBNull(rsAux.Fields("X_REGISTRO_IDENTIFICADOR_IGUAL_NRODOCUMENTO").Value), rsAux.Fields("X_REGISTRO_IDENTIFICADOR_IGUAL_NRODOCUMENTO").Value, False)
                        ' Last column read; together with the lines above it, every property
                        ' declared in the class is assigned once from the row.
                        Convenio.X_Gerar_Chave_Nfe_Arquivo_Remessa = If(Not IsDBNull(rsAux.Fields("X_GERAR_CHAVE_NFE_ARQUIVO_REMESSA").Value), rsAux.Fields("X_GERAR_CHAVE_NFE_ARQUIVO_REMESSA").Value, False)
                    End If

                    ' Closes the recordset on the normal path before returning. The Finally block
                    ' only drops the reference.
                    .Close()
                End With

                ' Returned even when no row matched, so a result other than Nothing does not prove
                ' the agreement exists.
                Return Convenio
            Catch ex As Exception
                ' The message combines the exception text, a line break and the current method
                ' name (CarregarConvenio), and the class name is passed as the second argument.
                ' The exception is not rethrown.
                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, GetType(ConvenioBoleto).Name)
                ' Nothing signals failure to the caller. It differs from the blank instance
                ' returned when the row is missing.
                Return Nothing
            Finally
                ' Releases this method's reference to the recordset on every path, including after
                ' a caught exception.
                rsAux = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Public entry point for loading an agreement by its code. Zero returns a blank instance
        ''' without touching the database; any other value, negatives included, runs the query. For
        ''' example, ObterConvenio(0) gives Cd_Convenio 0 and X_Ativo False, while ObterConvenio(7)
        ''' gives row 7's values, a blank instance if row 7 does not exist, or Nothing if loading
        ''' failed.
        ''' </summary>
        Public Shared Function ObterConvenio(CdConveio As Integer) As ConvenioBoleto
            Try
                ' Or evaluates both sides of the test. Whenever CdConveio is 0 the result is a new
                ' instance with all properties at their defaults, strings included as Nothing.
                If Not IsNumeric(CdConveio) Or CdConveio = 0 Then
                    Return New ConvenioBoleto
                Else
                    ' CarregarConvenio handles its own exceptions, so its Nothing result passes
                    ' straight through to the caller unchanged.
                    Return CarregarConvenio(CdConveio)
                End If
            Catch ex As Exception
                ' Reports in the same format as CarregarConvenio, but names ObterConvenio as the
                ' method, and then returns Nothing to the caller.
                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, GetType(ConvenioBoleto).Name)
                Return Nothing
            End Try
        End Function

    End Class
End Namespace
