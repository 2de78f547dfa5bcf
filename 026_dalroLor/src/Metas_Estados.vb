' Carries one record made of identifying codes, a year, twelve monthly Double values and
' creation/update audit fields, all exposed as plain properties over private fields. The
' constructor puts every field into a known default state. The protected carregaDados builds a
' separate, fully populated instance from a query keyed by CD_META, and uses the same defaults
' wherever a column comes back NULL. carregaDados leaves the instance it is called on unchanged,
' and its return value is Nothing both when no row matches and when the query fails.
Imports Mivorio.Empresarial.Infra.BD
Public Class Metas_Estados
    ''' <summary>
    ''' Label passed to Trata_Erros when carregaDados fails; the constructor sets it to the class
    ''' name.
    ''' </summary>
    Protected ClassName As String
    Private _Cd_Meta As Integer
    Private _Cd_Empresa As Integer
    Private _Cd_Filial As Integer
    Private _Cd_Estado As Integer
    Private _Ds_Estado As String
    Private _Ds_Uf As String
    Private _Nr_Ano As Integer
    ''' <summary>
    ''' Twelve monthly values, January through December; each defaults to 0 in the constructor and
    ''' when its column is NULL on load.
    ''' </summary>
    Private _Vl_Janeiro As Double
    Private _Vl_Fevereiro As Double
    Private _Vl_Marco As Double
    Private _Vl_Abril As Double
    Private _Vl_Maio As Double
    Private _Vl_Junho As Double
    Private _Vl_Julho As Double
    Private _Vl_Agosto As Double
    Private _Vl_Setembro As Double
    Private _Vl_Outubro As Double
    Private _Vl_Novembro As Double
    Private _Vl_Dezembro As Double
    Private _Cd_Usuario As Integer
    Private _Ds_Login As String
    ''' <summary>
    ''' Dt_Cadastro and Dt_Atualizacao are not set by the constructor, so a new instance holds the
    ''' Date default (1 January of year 1) until they are assigned or loaded.
    ''' </summary>
    Private _Dt_Cadastro As Date
    Private _Cd_UsuarioAt As Integer
    Private _Ds_LoginAt As String
    Private _Dt_Atualizacao As Date

    ''' <summary>
    ''' Every property below is a plain pass-through to its private field with no validation, so any
    ''' value is stored as given, including a negative code or an unusual year.
    ''' </summary>
    Public Property Cd_Meta() As Integer
        Get
            Return Me._Cd_Meta
        End Get
        Set(value As Integer)
            Me._Cd_Meta = value
        End Set
    End Property
    Public Property Cd_Empresa() As Integer
        Get
            Return Me._Cd_Empresa
        End Get
        Set(value As Integer)
            Me._Cd_Empresa = value
        End Set
    End Property
    Public Property Cd_Filial() As Integer
        Get
            Return Me._Cd_Filial
        End Get
        Set(value As Integer)
            Me._Cd_Filial = value
        End Set
    End Property
    Public Property Cd_Estado() As Integer
        Get
            Return Me._Cd_Estado
        End Get
        Set(value As Integer)
            Me._Cd_Estado = value
        End Set
    End Property
    Public Property Ds_Estado() As String
        Get
            Return Me._Ds_Estado
        End Get
        Set(value As String)
            Me._Ds_Estado = value
        End Set
    End Property
    Public Property Ds_Uf() As String
        Get
            Return Me._Ds_Uf
        End Get
        Set(value As String)
            Me._Ds_Uf = value
        End Set
    End Property
    Public Property Nr_Ano() As Integer
        Get
            Return Me._Nr_Ano
        End Get
        Set(value As Integer)
            Me._Nr_Ano = value
        End Set
    End Property
    Public Property Vl_Janeiro() As Double
        Get
            Return Me._Vl_Janeiro
        End Get
        Set(value As Double)
            Me._Vl_Janeiro = value
        End Set
    End Property
    Public Property Vl_Fevereiro() As Double
        Get
            Return Me._Vl_Fevereiro
        End Get
        Set(value As Double)
            Me._Vl_Fevereiro = value
        End Set
    End Property
    Public Property Vl_Marco() As Double
        Get
            Return Me._Vl_Marco
        End Get
        Set(value As Double)
            Me._Vl_Marco = value
        End Set
    End Property
    Public Property Vl_Abril() As Double
        Get
            Return Me._Vl_Abril
        End Get
        Set(value As Double)
            Me._Vl_Abril = value
        End Set
    End Property
    Public Property Vl_Maio As Double
        Get
            Return Me._Vl_Maio
        End Get
        Set(value As Double)
            Me._Vl_Maio = value
        End Set
    End Property
    Public Property Vl_Junho As Double
        Get
            Return Me._Vl_Junho
        End Get
        Set(value As Double)
            Me._Vl_Junho = value
        End Set
    End Property
    Public Property Vl_Julho As Double
        Get
            Return Me._Vl_Julho
        End Get
        Set(value As Double)
            Me._Vl_Julho = value
        End Set
    End Property
    Public Property Vl_Agosto As Double
        Get
            Return Me._Vl_Agosto
        End Get
        Set(value As Double)
            Me._Vl_Agosto = value
        End Set
    End Property
    Public Property Vl_Setembro As Double
        Get
            Return Me._Vl_Setembro
        End Get
        Set(value As Double)
            Me._Vl_Setembro = value
        End Set
    End Property
    Public Property Vl_Outubro As Double
        Get
            Return Me._Vl_Outubro
        End Get
        Set(value As Double)
            Me._Vl_Outubro = value
        End Set
    End Property
    Public Property Vl_Novembro As Double
        Get
            Return Me._Vl_Novembro
        End Get
        Set(value As Double)
            Me._Vl_Novembro = value
        End Set
    End Property
    Public Property Vl_Dezembro As Double
        Get
            Return Me._Vl_Dezembro
        End Get
        Set(value As Double)
            Me._Vl_Dezembro = value
        End Set
    End Property
    Public Property Cd_Usuario() As Integer
        Get
            Return Me._Cd_Usuario
        End Get
        Set(value As Integer)
            Me._Cd_Usuario = value
        End Set
    End Property
    Public Property Ds_Login() As String
        Get
            Return Me._Ds_Login
        End Get
        Set(value As String)
            Me._Ds_Login = value
        End Set
    End Property
    Public Property Dt_Cadastro() As Date
        Get
            Return Me._Dt_Cadastro
        End Get
        Set(value As Date)
            Me._Dt_Cadastro = value
        End Set
    End Property
    Public Property Cd_UsuarioAt() As Integer
        Get
            Return Me._Cd_UsuarioAt
        End Get
        Set(value As Integer)
            Me._Cd_UsuarioAt = value
        End Set
    End Property
    Public Property Ds_LoginAt() As String
        Get
            Return Me._Ds_LoginAt
        End Get
        Set(value As String)
            Me._Ds_LoginAt = value
        End Set
    End Property
    Public Property Dt_Atualizacao() As Date
        Get
            Return Me._Dt_Atualizacao
        End Get
        Set(value As Date)
            Me._Dt_Atualizacao = value
        End Set
    End Property

    ''' <summary>
    ''' These are the same defaults carregaDados falls back to for NULL columns: 0 for codes and
    ''' monthly values, empty strings for text, 1900 for the year and -1 for both user codes. A
    ''' fresh object and a loaded one with NULLs therefore look alike, except for the two dates.
    ''' </summary>
    Public Sub New()
        ClassName = "Metas_Estados"
        Me._Cd_Meta = 0
        Me._Cd_Empresa = 0
        Me._Cd_Filial = 0
        Me._Cd_Estado = 0
        Me._Ds_Estado = ""
        Me._Ds_Uf = ""
        ' The year starts at 1900 instead of 0, so code that checks for an unset year must compare
        ' against 1900.
        Me._Nr_Ano = 1900
        Me._Vl_Janeiro = 0
        Me._Vl_Fevereiro = 0
        Me._Vl_Marco = 0
        Me._Vl_Abril = 0
        Me._Vl_Maio = 0
        Me._Vl_Junho = 0
        Me._Vl_Julho = 0
        Me._Vl_Agosto = 0
        Me._Vl_Setembro = 0
        Me._Vl_Outubro = 0
        Me._Vl_Novembro = 0
        Me._Vl_Dezembro = 0
        ' -1, not 0, marks both user codes as unset.
        Me._Cd_Usuario = -1
        Me._Ds_Login = ""
        Me._Cd_UsuarioAt = -1
        Me._Ds_LoginAt = ""
    End Sub

    ''' <summary>
    ''' Takes the key as a String plus an optional extra condition, queries SEL_METAS_ESTADOS and
    ''' copies the returned row into a new Metas_Estados, leaving Me untouched. It returns Nothing
    ''' when no row matches and also when any exception occurs, after reporting the exception
    ''' through Trata_Erros, so callers must treat Nothing as "no data" in both cases.
    ''' </summary>
    Protected Function carregaDados(ByVal Cd_Meta As String, Optional Filtro As String = "") As Metas_Estados

        Dim CollMeta As New ADODB.Recordset
        Dim Mensagem As String = ""

        Try
            If CollMeta.State = ADODB.ObjectStateEnum.adStateOpen Then CollMeta.Close()

            CollMeta.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor is what lets RecordCount below report the real number of rows
            ' instead of -1.
            CollMeta.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Val reads the leading number of the text and CLng rounds it, so "12abc" becomes 12,
            ' "abc" becomes 0 and "7.6" becomes 8. A number outside the Long range throws and ends
            ' in the generic Catch. A result of 0 or below can never satisfy CD_META > 0, so such
            ' keys return Nothing.
            Dim CodigoMeta As String = CLng(Val(Cd_Meta)).ToString()

            If String.IsNullOrEmpty(Filtro) Then
                Mensagem = "SELECT * FROM SEL_METAS_ESTADOS WHERE ((CD_META > 0) AND (CD_META = " & CodigoMeta & "))"
            Else
                ' Filtro is spliced in after the CD_META condition and before the closing
                ' parenthesis, so it must bring its own operator. With key "5" and Filtro "AND
                ' NR_ANO = 2024" the query becomes WHERE ((CD_META > 0) AND (CD_META = 5) AND
                ' NR_ANO = 2024).
                Mensagem = "SELECT * FROM SEL_METAS_ESTADOS WHERE ((CD_META > 0) AND (CD_META = " & CodigoMeta & ") " + Filtro + ")"
            End If

            CollMeta.Open(Mensagem, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' Only the current (first) row is read; if the filter lets several rows through, the
            ' rest are ignored.
            If CollMeta.RecordCount > 0 Then

                Dim metas As New Metas_Estados

                ' Each column falls back to the constructor's default when NULL; a non-NULL value
                ' is converted implicitly to the property's type.
                metas.Cd_Meta = If(IsDBNull(CollMeta.Fields("Cd_Meta").Value), 0, CollMeta.Fields("Cd_Meta").Value)
                metas.Cd_Empresa = If(IsDBNull(CollMeta.Fields("Cd_Empresa").Value), 0, CollMeta.Fields("Cd_Empresa").Value)
                metas.Cd_Filial = If(IsDBNull(CollMeta.Fields("Cd_Filial").Value), 0, CollMeta.Fields("Cd_Filial").Value)
                metas.Cd_Estado = If(IsDBNull(CollMeta.Fields("Cd_Estado").Value), 0, CollMeta.Fields("Cd_Estado").Value)
                metas.Ds_Estado = If(IsDBNull(CollMeta.Fields("Ds_Estado").Value), "", CollMeta.Fields("Ds_Estado").Value)
                metas.Ds_Uf = If(IsDBNull(CollMeta.Fields("Ds_Uf").Value), "", CollMeta.Fields("Ds_Uf").Value)
                metas.Nr_Ano = If(IsDBNull(CollMeta.Fields("Nr_Ano").Value), 1900, CollMeta.Fields("Nr_Ano").Value)
                metas.Vl_Janeiro = If(IsDBNull(CollMeta.Fields("Vl_Janeiro").Value), 0, CollMeta.Fields("Vl_Janeiro").Value)
                metas.Vl_Fevereiro = If(IsDBNull(CollMeta.Fields("Vl_Fevereiro").Value), 0, CollMeta.Fields("Vl_Fevereiro").Value)
                metas.Vl_Marco = If(IsDBNull(CollMeta.Fields("Vl_Marco").Value), 0, CollMeta.Fields("Vl_Marco").Value)
                metas.Vl_Abril = If(IsDBNull(CollMeta.Fields("Vl_Abril").Value), 0, CollMeta.Fields("Vl_Abril").Value)
                metas.Vl_Maio = If(IsDBNull(CollMeta.Fields("Vl_Maio").Value), 0, CollMeta.Fields("Vl_Maio").Value)
                metas.Vl_Junho = If(IsDBNull(CollMeta.Fields("Vl_Junho").Value), 0, CollMeta.Fields("Vl_Junho").Value)
                metas.Vl_Julho = If(IsDBNull(CollMeta.Fields("Vl_Julho").Value), 0, CollMeta.Fields("Vl_Julho").Value)
                metas.Vl_Agosto = If(IsDBNull(CollMeta.Fields("Vl_Agosto").Value), 0, CollMeta.Fields("Vl_Agosto").Value)
                metas.Vl_Setembro = If(IsDBNull(CollMeta.Fields("Vl_Setembro").Value), 0, CollMeta.Fields("Vl_Setembro").Value)
                metas.Vl_Outubro = If(IsDBNull(CollMeta.Fields("Vl_Outubro").Value), 0, CollMeta.Fields("Vl_Outubro").Value)
                metas.Vl_Novembro = If(IsDBNull(CollMeta.Fields("Vl_Novembro").Value), 0, CollMeta.Fields("Vl_Novembro").Value)
                metas.Vl_Dezembro = If(IsDBNull(CollMeta.Fields("Vl_Dezembro").Value), 0, CollMeta.Fields("Vl_Dezembro").Value)
                metas.Cd_Usuario = If(IsDBNull(CollMeta.Fields("Cd_Usuario").Value), -1, CollMeta.Fields("Cd_Usuario").Value)
                metas.Ds_Login = If(IsDBNull(CollMeta.Fields("Ds_Login").Value), "", CollMeta.Fields("Ds_Login").Value)
                ' Unlike the other fields, a NULL date is replaced by a value from
                ' Busca_DataHora_Servidor, so a loaded object has a real date here while a new one
                ' holds the Date default.
                metas.Dt_Cadastro = If(IsDBNull(CollMeta.Fields("Dt_Cadastro").Value), Busca_DataHora_Servidor(5), CollMeta.Fields("Dt_Cadastro").Value)
                metas.Cd_UsuarioAt = If(IsDBNull(CollMeta.Fields("Cd_Usuarioat").Value), -1, CollMeta.Fields("Cd_Usuarioat").Value)
                metas.Ds_LoginAt = If(IsDBNull(CollMeta.Fields("Ds_Loginat").Value), "", CollMeta.Fields("Ds_Loginat").Value)
                metas.Dt_Atualizacao = If(IsDBNull(CollMeta.Fields("Dt_Atualizacao").Value), Busca_DataHora_Servidor(5), CollMeta.Fields("Dt_Atualizacao").Value)

                ' Returning inside Try still runs Finally, which is fine because every value has
                ' already been copied out of the recordset.
                Return metas

            Else
                Return Nothing
            End If
        Catch Ex As NullReferenceException
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, ClassName, Nothing)
            Return Nothing
        Catch exCRMLog As Exception
            Call Trata_Erros(exCRMLog.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, ClassName, Nothing)
            Return Nothing
        Finally
            ' Runs on every exit path; it closes the recordset only if it reached the open state,
            ' then drops the reference.
            Mensagem = String.Empty
            If CollMeta.State = ADODB.ObjectStateEnum.adStateOpen Then CollMeta.Close()
            CollMeta = Nothing
        End Try

    End Function

End Class
