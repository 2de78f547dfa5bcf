' Defines a bank-slip agreement record in the Boletos.Interface namespace as read-write properties
' only, so any rule on these values lives in the implementing classes. The name prefixes group the
' members: every X_ property is Boolean, every Dt_ property a Date and every Ds_ property a
' String. Cd_ and Nr_ members are mostly Integer, but some are String, so check the declared type
' before treating one as a number.
Namespace Boletos.Interface
Public Interface IConvenioBoleto

    Property Cd_Convenio As Integer
    Property Cd_Conta_Corrente As Integer
    Property Cd_Carteira As Integer
    Property Cd_Comando As Integer
    Property Cd_Especie As Integer
    Property Cd_Primeira_Instrucao As Integer
    Property Cd_Segunda_Instrucao As Integer
    Property Cd_Usuario As Integer
    Property Cd_Usuarioat As Integer
    Property Ds_Convenio As String
    Property Ds_Aceite As String
    Property Ds_Obs As String
    Property Ds_Instrucoes As String
    Property Dt_Cadastro As Date
    Property Dt_Atualizacao As Date
    ''' <summary>
    ''' Nr_Convenio is a String, while Nr_Convenio_Banco_Correspondente and Nr_Convenio_Lider are
    ''' Integer, so moving a value between them needs an explicit conversion.
    ''' </summary>
    Property Nr_Convenio As String
    Property Nr_Variacao As Integer
    Property X_Ativo As Boolean
    Property X_Geranossonumero As Boolean
    Property Nr_Boleto As Integer
    ''' <summary>
    ''' This and the next property are Long, unlike the Integer counters around them, so they can
    ''' hold values above 2,147,483,647; narrowing them to Integer can overflow.
    ''' </summary>
    Property Nr_Nosso_Numero_INI As Long
    Property Nr_Byte_Nosso_Numero As Long
    Property Nr_Remessa As Integer
    Property Ds_Protestar As String
    Property Nr_Dias_Protesto As Integer
    Property Nr_Tipo_Boleto As Integer
    Property Nr_Posto As Integer
    Property Cd_Operacao As Integer
    Property Nr_CNAB As Integer
    Property Ds_Caminho_Remessa As String
    Property Nr_Participante As Integer
    Property X_Mostrar_Valor_Multa As Boolean
    Property Nr_Tipo_Documento As Integer
    ''' <summary>
    ''' These correspondent-bank codes, agency and account fields are Strings, so zero-padded values
    ''' such as "0012" keep their leading zeros.
    ''' </summary>
    Property Cd_Banco_Correspondente As String
    Property Nr_Agencia_Banco_Correspondente As String
    Property Nr_Contacorrente_Banco_Correspondente As String
    Property Nr_Agencia_DV_Banco_Correspondente As String
    Property Nr_Contacorrente_DV_Banco_Correspondente As String
    Property Nr_Convenio_Banco_Correspondente As Integer
    Property X_Postar_Titulo As Boolean
    Property X_Banco_Emite_Boleto As Boolean
    Property Nr_Identificador As Integer
    Property Ds_Praca As String
    Property Nr_Data_Baixa_Titulo_Arquivo_Retorno As Integer
    Property Nr_Convenio_Lider As Integer
    Property Ds_Caminho_Retorno As String
    Property Cd_Conta_Corrente_Desconto As Integer
    Property Nr_Modalidade_Cobranca As Integer
    Property Ds_Cooperativa_Bancaria As String
    Property Nr_Dias_Cobrar_Multa_Apos_Vencimento As Integer
    Property X_Cedente_Avalista As Boolean
    Property Cd_Cedente_Avalista As Integer
    Property Nr_Codigo_Comissao_Permanencia As Integer
    Property Ds_Encoding_Arquivo_Remessa As String
    Property Nr_Prefixo_Banco_Correspondente As String
    Property Nr_Cnab_Retorno As Integer
    Property X_Prefixo_Titulo As Boolean
    Property X_Lancar_Tarifa_Em_Desconto_Baixa_Cr As Boolean
    Property Nr_Baixa_Protesto_SIGCB As Integer
    Property Nr_Dias_Baixa_Protesto_Sigcb As Integer
    Property X_Registro_Identificador_Igual_NroDocumento As Boolean
    Property X_Gerar_Chave_Nfe_Arquivo_Remessa As Boolean

End Interface
End Namespace
