' Loads contract-service rows from the TMP_CONTRATOS_GESTAO_MANUTENCAO work table, adjusts their
' service value and writes the new value back. carregaListaDados takes the selected grid rows,
' sorts them by CD_ID and builds one instance per row through carregaDados, which maps each column
' onto a property and substitutes defaults for NULLs. On each instance, atualizaValorContrato
' computes Vl_Servico_Atualizado from Vl_Servico in memory only. atualizaDados then persists that
' value, chosen by Ds_Tipo_Servico, along with a log row and a history row. The properties are the
' only state the steps share, so the adjustment must run before atualizaDados, or the value
' written is the one loaded from the table.
Imports ADODB

Public Class Manutencao_Contratos

    ''' <summary>
    ''' Set only inside the class, from obterFormulario, just before it is placed in the log insert
    ''' as an unquoted value.
    ''' </summary>
    Protected _Cod_Formulario As String = ""

    Public Property Cod_Formulario As String
        Get
            Return _Cod_Formulario
        End Get
        Protected Set(value As String)
            _Cod_Formulario = value
        End Set
    End Property

    ''' <summary>
    ''' CD_ID of the work-table row; carregaDados stores 0 when the column is NULL.
    ''' </summary>
    Protected _Cd_Id As Long = 0
    Public Property Cd_Id() As Long
        Get
            Return _Cd_Id
        End Get
        Set(ByVal Value As Long)
            If Not IsNothing(Value) Then _Cd_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Used as CD_USUARIOAT in every update and as CD_USUARIO in the log; the log is skipped only
    ''' for 0, so the default -1 still produces a log row.
    ''' </summary>
    Protected _Cd_Usuario As Integer = -1
    Public Property Cd_Usuario() As Integer
        Get
            Return _Cd_Usuario
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Cd_Usuario = Value
        End Set
    End Property

    ''' <summary>
    ''' Key in the WHERE clause of every UPDATE and the first column of each history row.
    ''' </summary>
    Protected _Cd_Contrato As Integer = 0
    Public Property Cd_Contrato() As Integer
        Get
            Return _Cd_Contrato
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Cd_Contrato = Value
        End Set
    End Property

    Protected _Nr_Contrato As String = ""
    Public Property Nr_Contrato() As String
        Get
            Return _Nr_Contrato
        End Get
        Set(ByVal Value As String)
            If Not IsNothing(Value) Then _Nr_Contrato = Value
        End Set
    End Property

    Protected _Cd_Entidade As Integer = -1
    Public Property Cd_Entidade() As Integer
        Get
            Return _Cd_Entidade
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Cd_Entidade = Value
        End Set
    End Property

    Protected _Ds_Entidade As String = ""
    Public Property Ds_Entidade() As String
        Get
            Return _Ds_Entidade
        End Get
        Set(ByVal Value As String)
            If Not IsNothing(Value) Then _Ds_Entidade = Value
        End Set
    End Property

    ''' <summary>
    ''' atualizaDados compares the trimmed text exactly with "FIXO" and "VARIAVEL"; any other value,
    ''' including different letter case, writes nothing.
    ''' </summary>
    Protected _Ds_Tipo_Servico As String = ""
    Public Property Ds_Tipo_Servico() As String
        Get
            Return _Ds_Tipo_Servico
        End Get
        Set(ByVal Value As String)
            If Not IsNothing(Value) Then _Ds_Tipo_Servico = Value
        End Set
    End Property

    ''' <summary>
    ''' Together with Cd_Contrato, it selects the row to change in the fixed or variable values
    ''' table.
    ''' </summary>
    Protected _Cd_Servico As Integer = -1
    Public Property Cd_Servico() As Integer
        Get
            Return _Cd_Servico
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Cd_Servico = Value
        End Set
    End Property

    Protected _Ds_Servico As String = ""
    Public Property Ds_Servico() As String
        Get
            Return _Ds_Servico
        End Get
        Set(ByVal Value As String)
            If Not IsNothing(Value) Then _Ds_Servico = Value
        End Set
    End Property

    ''' <summary>
    ''' Base for every adjustment, and recorded as the previous value in both the log and the
    ''' history row.
    ''' </summary>
    Protected _Vl_Servico As Double = 0.0
    Public Property Vl_Servico() As Double
        Get
            Return _Vl_Servico
        End Get
        Set(ByVal Value As Double)
            If Not IsNothing(Value) Then _Vl_Servico = Value
        End Set
    End Property

    ''' <summary>
    ''' Result of atualizaValorContrato, and the value written to VL_VALOR or VL_UNITARIO by
    ''' atualizaDados.
    ''' </summary>
    Protected _Vl_Servico_Atualizado As Double = 0.0
    Public Property Vl_Servico_Atualizado() As Double
        Get
            Return _Vl_Servico_Atualizado
        End Get
        Set(ByVal Value As Double)
            If Not IsNothing(Value) Then _Vl_Servico_Atualizado = Value
        End Set
    End Property

    Protected _Pr_Indice_Reajuste As Double = 0.0
    Public Property Pr_Indice_Reajuste() As Double
        Get
            Return _Pr_Indice_Reajuste
        End Get
        Set(ByVal Value As Double)
            If Not IsNothing(Value) Then _Pr_Indice_Reajuste = Value
        End Set
    End Property

    Protected _Nr_Mes_Reajuste As Integer = 0
    Public Property Nr_Mes_Reajuste() As Integer
        Get
            Return _Nr_Mes_Reajuste
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Nr_Mes_Reajuste = Value
        End Set
    End Property

    Protected _Nr_Ano_Reajuste As Integer = 0
    Public Property Nr_Ano_Reajuste() As Integer
        Get
            Return _Nr_Ano_Reajuste
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Nr_Ano_Reajuste = Value
        End Set
    End Property

    ''' <summary>
    ''' The date fields start at the local clock time at construction; carregaDados replaces them
    ''' with the column value or with server time.
    ''' </summary>
    Protected _Dt_Inicial_Servico As Date = Date.Now
    Public Property Dt_Inicial_Servico() As Date
        Get
            Return _Dt_Inicial_Servico
        End Get
        Set(ByVal Value As Date)
            If Not IsNothing(Value) Then _Dt_Inicial_Servico = Value
        End Set
    End Property

    Protected _Dt_Final_Servico As Date = Date.Now
    Public Property Dt_Final_Servico() As Date
        Get
            Return _Dt_Final_Servico
        End Get
        Set(ByVal Value As Date)
            If Not IsNothing(Value) Then _Dt_Final_Servico = Value
        End Set
    End Property

    ''' <summary>
    ''' The year atualizaAnoReajuste writes into TBL_CONTRATOS_GESTAO.
    ''' </summary>
    Protected _Nr_Ano_Reajuste_Atualizado As Integer = 0
    Public Property Nr_Ano_Reajuste_Atualizado() As Integer
        Get
            Return _Nr_Ano_Reajuste_Atualizado
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Nr_Ano_Reajuste_Atualizado = Value
        End Set
    End Property

    ''' <summary>
    ''' Written as CD_CHAVE_TABELA of the log row on both the fixed and variable paths; carregaDados
    ''' uses -1 for NULL, although the field starts at 0.
    ''' </summary>
    Protected _Cd_Id_Servico_Fixo As Integer = 0
    Public Property Cd_Id_Servico_Fixo() As Integer
        Get
            Return _Cd_Id_Servico_Fixo
        End Get
        Set(ByVal Value As Integer)
            If Not IsNothing(Value) Then _Cd_Id_Servico_Fixo = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to server time by each adjustment sub; the UPDATE statements use GETDATE() instead of
    ''' this value.
    ''' </summary>
    Protected _Dt_Atualizacao As Date = Date.Now
    Public Property Dt_Atualizacao() As Date
        Get
            Return _Dt_Atualizacao
        End Get
        Set(ByVal Value As Date)
            If Not IsNothing(Value) Then _Dt_Atualizacao = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns one instance for the matching row, or Nothing when no row matches or any error
    ''' occurs. The ids arrive as text and go through CLng, so non-numeric text raises an exception,
    ''' which the generic Catch turns into Nothing.
    ''' </summary>
    Protected Function carregaDados(ByVal Cd_Id As String, ByVal Cd_Contrato As String, ByVal Cd_Usuario As Integer, Optional ByVal Filtro As String = "") As Manutencao_Contratos
        Dim lo_Recordset As New ADODB.Recordset()
        Dim ls_sql As String = ""

        Try
            If lo_Recordset.State = 1 Then lo_Recordset.Close()

            lo_Recordset.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount an actual row count, which the test below
            ' depends on. With this cursor location ADO supplies a static cursor, whatever type
            ' Open requests.
            lo_Recordset.CursorLocation = CursorLocationEnum.adUseClient

            ' Without a filter the query is restricted only by the contract and id that were
            ' passed.
            If String.IsNullOrEmpty(Filtro) Then
                ls_sql = "SELECT * FROM TMP_CONTRATOS_GESTAO_MANUTENCAO WHERE (CD_CONTRATO > 0) AND (CD_CONTRATO = " & CLng(Cd_Contrato) & ") AND (CD_ID = " & CLng(Cd_Id) & ")"
            Else
                ' Filtro is placed right after the table name and followed by AND, so it must
                ' begin with WHERE and a complete condition: "WHERE CD_USUARIO = 7" gives "...
                ' WHERE CD_USUARIO = 7 AND (CD_CONTRATO > 0) AND ...".
                ls_sql = "SELECT * FROM TMP_CONTRATOS_GESTAO_MANUTENCAO " & Filtro & " AND (CD_CONTRATO > 0) AND (CD_CONTRATO = " & CLng(Cd_Contrato) & ") AND (CD_ID = " & CLng(Cd_Id) & ")"
            End If

            lo_Recordset.Open(ls_sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Only the current, first row is read; if several rows share the contract and id, only
            ' the first becomes the instance.
            If lo_Recordset.RecordCount > 0 Then
                ' The NULL defaults are 0 for ids, numbers and values, -1 for user, entity,
                ' service and fixed-service id, "" for text, and server time for dates. Non-NULL
                ' values are converted implicitly to the property types.
                Return New Manutencao_Contratos With {
                   .Cd_Id = If(IsDBNull(lo_Recordset.Fields("Cd_Id").Value), 0, lo_Recordset.Fields("Cd_Id").Value),
                   .Cd_Usuario = If(IsDBNull(lo_Recordset.Fields("Cd_Usuario").Value), -1, lo_Recordset.Fields("Cd_Usuario").Value),
                   .Cd_Contrato = If(IsDBNull(lo_Recordset.Fields("Cd_Contrato").Value), 0, lo_Recordset.Fields("Cd_Contrato").Value),
                   .Nr_Contrato = If(IsDBNull(lo_Recordset.Fields("Nr_Contrato").Value), "", lo_Recordset.Fields("Nr_Contrato").Value),
                   .Cd_Entidade = If(IsDBNull(lo_Recordset.Fields("Cd_Entidade").Value), -1, lo_Recordset.Fields("Cd_Entidade").Value),
                   .Ds_Entidade = If(IsDBNull(lo_Recordset.Fields("Ds_Entidade").Value), "", lo_Recordset.Fields("Ds_Entidade").Value),
                   .Ds_Tipo_Servico = If(IsDBNull(lo_Recordset.Fields("Ds_Tipo_Servico").Value), "", lo_Recordset.Fields("Ds_Tipo_Servico").Value),
                   .Cd_Servico = If(IsDBNull(lo_Recordset.Fields("Cd_Servico").Value), -1, lo_Recordset.Fields("Cd_Servico").Value),
                   .Ds_Servico = If(IsDBNull(lo_Recordset.Fields("Ds_Servico").Value), "", lo_Recordset.Fields("Ds_Servico").Value),
                   .Vl_Servico = If(IsDBNull(lo_Recordset.Fields("Vl_Servico").Value), 0, lo_Recordset.Fields("Vl_Servico").Value),
                   .Vl_Servico_Atualizado = If(IsDBNull(lo_Recordset.Fields("Vl_Servico_Atualizado").Value), 0, lo_Recordset.Fields("Vl_Servico_Atualizado").Value),
                   .Pr_Indice_Reajuste = If(IsDBNull(lo_Recordset.Fields("Pr_Indice_Reajuste").Value), 0, lo_Recordset.Fields("Pr_Indice_Reajuste").Value),
                   .Nr_Mes_Reajuste = If(IsDBNull(lo_Recordset.Fields("Nr_Mes_Reajuste").Value), 0, lo_Recordset.Fields("Nr_Mes_Reajuste").Value),
                   .Nr_Ano_Reajuste = If(IsDBNull(lo_Recordset.Fields("Nr_Ano_Reajuste").Value), 0, lo_Recordset.Fields("Nr_Ano_Reajuste").Value),
                   .Dt_Inicial_Servico = If(IsDBNull(lo_Recordset.Fields("Dt_Inicial_Servico").Value), Funcoes.Busca_DataHora_Servidor(5), lo_Recordset.Fields("Dt_Inicial_Servico").Value),
                   .Dt_Final_Servico = If(IsDBNull(lo_Recordset.Fields("Dt_Final_Servico").Value), Funcoes.Busca_DataHora_Servidor(5), lo_Recordset.Fields("Dt_Final_Servico").Value),
                   .Nr_Ano_Reajuste_Atualizado = If(IsDBNull(lo_Recordset.Fields("Nr_Ano_Reajuste_Atualizado").Value), 0, lo_Recordset.Fields("Nr_Ano_Reajuste_Atualizado").Value),
                   .Cd_Id_Servico_Fixo = If(IsDBNull(lo_Recordset.Fields("Cd_Id_Servico_Fixo").Value), -1, lo_Recordset.Fields("Cd_Id_Servico_Fixo").Value),
                   .Dt_Atualizacao = If(IsDBNull(lo_Recordset.Fields("Dt_Atualizacao").Value), Funcoes.Busca_DataHora_Servidor(5), lo_Recordset.Fields("Dt_Atualizacao").Value)
                   }
            End If
        Catch ex As NullReferenceException
            ' Both handlers report through Trata_Erros with the method name and return Nothing, so
            ' callers cannot tell an error from a missing row.
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
            Return Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
            Return Nothing
        Finally
            ' The expression at the Return above is evaluated before Finally runs, so the instance
            ' is built before the recordset is closed here.
            ls_sql = String.Empty
            Fechar_Recordset(lo_Recordset)

            lo_Recordset = Nothing
        End Try
        ' Reached when RecordCount is 0, so that case also yields Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns CD_FORMULARIO from TBL_FORMULARIOS for the row whose DS_NOMEFORM equals the given
    ''' name, or "" when the lookup returns nothing.
    ''' </summary>
    Protected Function obterFormulario(ByVal NomeFormulario As String) As String
        Dim ls_result As String = ""

        ' The lookup runs before the Try, so an exception raised by it reaches the caller's Catch
        ' rather than the one below. The name is embedded inside single quotes.
        ls_result = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & NomeFormulario & "'", "", "")

        Try
            ' A Nothing result becomes "", so callers receive a string and never Nothing.
            If Not String.IsNullOrEmpty(ls_result) Then
                Return ls_result
            Else
                Return ""
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
            Return ""
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Sets the adjustment year on every TBL_CONTRATOS_GESTAO row with this contract code, stamping
    ''' the user and the server date.
    ''' </summary>
    Protected Sub atualizaAnoReajuste()
        Try
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO SET NR_ANO_REAJUSTE = " & Nr_Ano_Reajuste_Atualizado & ", CD_USUARIOAT = " & Cd_Usuario & ", DT_ATUALIZACAO = GETDATE() WHERE (CD_CONTRATO = " & Cd_Contrato & ")")
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Runs three statements in order on two connections with no shared transaction: the UPDATE,
    ''' the log insert and the history insert. A failure at any step leaves the earlier statements
    ''' applied and skips the later ones.
    ''' </summary>
    Protected Sub atualizaValorFixo()
        Try
            ' Converting a Double to text follows the current culture, so the comma is swapped for
            ' the SQL decimal point; 1234,5 becomes 1234.5.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS SET VL_VALOR = " & Replace(Vl_Servico_Atualizado, ",", ".") & ", CD_USUARIOAT = " & Cd_Usuario & " , DT_ATUALIZACAO = GETDATE(), DT_REAJUSTE_VALOR = GETDATE() WHERE CD_CONTRATO =" & Cd_Contrato & " AND CD_SERVICO =  " & Cd_Servico)

            ' Looks up the form code for the log row before the log is written.
            Cod_Formulario = obterFormulario("frm_Contratos_Gestao_Valores_Fixos")
            If Cd_Usuario <> 0 Then
                ' Here the old and new values go in as quoted text without the comma swap, so they
                ' keep the culture's formatting. Apostrophes in the login are doubled, so a login
                ' containing ' is stored intact.
                ConexaoBd.CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG (CD_USUARIO, CD_CHAVE_TABELA, CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DS_DATABASE_LOG, DT_LOG, DS_CAMPO, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA, DS_LOGIN)" & "VALUES (" & Cd_Usuario & ", " & Cd_Id_Servico_Fixo & ", " & Cod_Formulario & ", 'frm_Contratos_Gestao_Valores_Fixos', 'frm_Contratos_Gestao_Valores_Fixos', '" & ConexaoBd.CnBanco_Log.DefaultDatabase & "', GETDATE(), 'VL_VALOR', '" & Vl_Servico_Atualizado & "', '" & Vl_Servico & "', 'TBL_CONTRATOS_GESTAO_VALORES_FIXOS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
            End If

            ' Records origin 'FIXO' with Vl_Servico as the previous value and
            ' Vl_Servico_Atualizado as the new one.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CONTRATOS_HISTORICO_VALORES ( CD_CONTRATO, CD_SERVICO, DS_ORIGEM_MUDANCA,CD_USUARIOAT,VL_ANTERIOR,VL_NOVO)  VALUES (" & Cd_Contrato & ", " & Cd_Servico & ", 'FIXO', " & Cd_Usuario & ", " & Replace(Vl_Servico, ",", ".") & ", " & Replace(Vl_Servico_Atualizado, ",", ".") & ")")
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as atualizaValorFixo, but it sets VL_UNITARIO in the variable values table,
    ''' matched by CD_CONTRATO_VINCULADO and CD_SERVICO, and records origin 'VARIAVEL'.
    ''' </summary>
    Protected Sub atualizaValorVariavel()
        Try
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " & "SET VL_UNITARIO = " & Replace(Vl_Servico_Atualizado, ",", ".") & ", " & " CD_USUARIOAT = " & Cd_Usuario & " , DT_ATUALIZACAO = GETDATE(), DT_REAJUSTE_VALOR = GETDATE() " & "WHERE (CD_CONTRATO_VINCULADO = " & Cd_Contrato & ") AND (CD_SERVICO =  " & Cd_Servico & ")")

            Cod_Formulario = obterFormulario("frm_Contratos_Gestao_Valores_Variaveis")
            If Cd_Usuario <> 0 Then
                ' The log row still uses field name 'VL_VALOR' and Cd_Id_Servico_Fixo as the table
                ' key, like the fixed path.
                ConexaoBd.CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG ( CD_USUARIO, CD_CHAVE_TABELA, CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DS_DATABASE_LOG, DT_LOG, DS_CAMPO, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA, DS_LOGIN)" & "VALUES (" & Cd_Usuario & ", " & Cd_Id_Servico_Fixo & ", " & Cod_Formulario & ", 'frm_Contratos_Gestao_Valores_Variaveis', 'frm_Contratos_Gestao_Valores_Variaveis', '" & ConexaoBd.CnBanco_Log.DefaultDatabase & "', GETDATE(), 'VL_VALOR', '" & Vl_Servico_Atualizado & "', '" & Vl_Servico & "', 'TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
            End If

            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CONTRATOS_HISTORICO_VALORES ( CD_CONTRATO,CD_SERVICO,DS_ORIGEM_MUDANCA,CD_USUARIOAT,VL_ANTERIOR,VL_NOVO) VALUES (" & Cd_Contrato & ", " & Cd_Servico & ", 'VARIAVEL', " & Cd_Usuario & ", " & Replace(Vl_Servico, ",", ".") & ", " & Replace(Vl_Servico_Atualizado, ",", ".") & ")")
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Adds to the original Vl_Servico, not the previous result, so repeated calls do not
    ''' accumulate: with 100 and an increment of 10, two calls both give 110.
    ''' </summary>
    Protected Sub incrementaValor(ByVal ValorAjuste As Double)
        Try
            Vl_Servico_Atualizado = Vl_Servico + ValorAjuste
            Dt_Atualizacao = Funcoes.Busca_DataHora_Servidor(5)
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' There is no lower bound; with Vl_Servico 100 and a decrement of 150, the new value is -50.
    ''' </summary>
    Protected Sub decrementaValor(ByVal ValorAjuste As Double)
        Try
            Vl_Servico_Atualizado = Vl_Servico - ValorAjuste
            Dt_Atualizacao = Funcoes.Busca_DataHora_Servidor(5)
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the amount as the new value, ignoring Vl_Servico; with a percentage form, that amount
    ''' is the percentage of the old value.
    ''' </summary>
    Protected Sub substituirValor(ByVal ValorAjuste As Double)
        Try
            Vl_Servico_Atualizado = ValorAjuste
            Dt_Atualizacao = Funcoes.Busca_DataHora_Servidor(5)
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Converts the raw adjustment into an amount: form 0 returns it unchanged, form 1 returns that
    ''' percentage of ValorAtual (200 at 15 gives 30). Any other form falls through to 0.0, so
    ''' increment and decrement leave the value unchanged and substitution sets it to 0.
    ''' </summary>
    Protected Function ajustaValor(ByVal ValorAtual As Double, ByVal ValorAjuste As Double, ByVal FormaAjuste As Integer) As Double
        Try
            Select Case FormaAjuste
                'Valor
                Case 0
                    Return ValorAjuste
                'Percentual
                Case 1
                    Return ValorAtual * (ValorAjuste / 100)
            End Select
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
            Return 0.0
        End Try
        Return 0.0
    End Function

    ''' <summary>
    ''' Builds one entry per grid row, in ascending CD_ID order rather than grid order. A row with
    ''' no match adds Nothing, so the list length equals the row count but entries can be Nothing.
    ''' An error discards any partial list and returns Nothing.
    ''' </summary>
    Public Function carregaListaDados(ByVal Itens As List(Of System.Windows.Forms.DataGridViewRow), ByVal Cd_Usuario As Integer, Optional ByVal Filtro As String = "") As List(Of Manutencao_Contratos)
        Dim lo_Result As New List(Of Manutencao_Contratos)
        Dim lrow_Item As DataGridViewRow

        Try
            For Each lrow_Item In Itens.OrderBy(Function(x) x.Cells("CD_ID").Value).ToList
                ' The cell values are Objects, converted implicitly to the String parameters of
                ' carregaDados.
                lo_Result.Add(carregaDados(lrow_Item.Cells("CD_ID").Value, lrow_Item.Cells("CD_CONTRATO").Value, Cd_Usuario, Filtro))
            Next

            Return lo_Result
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Changes only Vl_Servico_Atualizado and Dt_Atualizacao; nothing is saved until atualizaDados.
    ''' With Vl_Servico 200, ajuste 10, form 1 and type 1, ajustaValor gives 20 and the new value is
    ''' 180. A TipoAjuste other than 0, 1 or 2 does nothing.
    ''' </summary>
    Public Sub atualizaValorContrato(ByVal ValorAjuste As Double, ByVal FormaAjuste As Integer, ByVal TipoAjuste As Integer)
        Try
            Select Case TipoAjuste
                'Acréscimo/Incremento (+)
                Case 0
                    incrementaValor(ajustaValor(Vl_Servico, ValorAjuste, FormaAjuste))
                'Desconto/Redução (-)
                Case 1
                    decrementaValor(ajustaValor(Vl_Servico, ValorAjuste, FormaAjuste))
                'Substituição (=)
                Case 2
                    substituirValor(ajustaValor(Vl_Servico, ValorAjuste, FormaAjuste))
            End Select

        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the target table from the trimmed service type; at most one branch can match,
    ''' because the two texts differ.
    ''' </summary>
    Public Sub atualizaDados()
        Try
            If Trim(Ds_Tipo_Servico) = "FIXO" Then
                atualizaValorFixo()
            End If

            If Trim(Ds_Tipo_Servico) = "VARIAVEL" Then
                atualizaValorVariavel()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(String.Concat(ex.Message, vbCrLf, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), "Classe de Manutenção de Contratos")
        End Try
    End Sub

    ''' <summary>
    ''' Parameterless constructor used by the object initializer in carregaDados and by callers
    ''' creating an instance to call carregaListaDados.
    ''' </summary>
    Public Sub New()

    End Sub

End Class
