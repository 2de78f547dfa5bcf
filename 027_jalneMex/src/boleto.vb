' Constructs a boleto window that opens the database connection it is given, updates a status
' label while it works, and caches two values in private fields for later use: a form code read
' from a table and a server date string. Startup errors in the constructor go to Trata_Erros and
' do not propagate, so the window can exist with its fields still empty. Two helpers are
' independent of that state. One lists the assembly's embedded resource names in a message box.
' The other turns a numeric occurrence code into a fixed description string.
Imports System.Drawing.Bitmap
Imports System.Drawing.Image
Imports System.Drawing.Color
Imports System.Drawing.Brush
Imports System.Runtime.InteropServices
Imports System.Text

Partial Public Class boleto

    ''' <summary>
    ''' Holds whatever Busca_DataHora_Servidor(4) returns. It stays "" if an earlier constructor
    ''' step throws.
    ''' </summary>
    Private Dt_Atual As String = ""
    ''' <summary>
    ''' Always holds a numeric string after the constructor's check passes. It can stay "" only if
    ''' the lookup itself throws.
    ''' </summary>
    Private Cod_Formulario As String = ""

    ''' <summary>
    ''' Steps run in order inside one Try. The first exception skips every later step, so
    ''' Cod_Formulario and Dt_Atual keep whatever they held before it.
    ''' </summary>
    Public Sub New(ByVal _Conexao As Conexao)

        Try

            Conexao_Boleto = _Conexao
            ' The connection is stored before it is opened, so the field is set even if Conectar
            ' throws.
            Call _Conexao.Conectar(True)

            st_Status.Text = "Aguarde... Gerando o Html..."
            ' DoEvents lets the label repaint before the following call blocks the UI thread.
            Application.DoEvents()

            Cod_Formulario = Busca_Campo_Tabela("", "EMPRESAS BO", "BO_COD_EMP = 1", "BO_FORM_BOLETO", "")
            ' Any non-numeric result is replaced, including an empty one. For example, "" or "A1"
            ' becomes "0" through implicit conversion of the integer, which leaves the field as
            ' the string "0".
            If Not IsNumeric(Cod_Formulario) Then
                Cod_Formulario = 0
            End If

            st_Status.Text = "Aguarde... Gerando Cód Carteira..."
            Application.DoEvents()

            Dt_Atual = Busca_DataHora_Servidor(4)
        Catch Ex As Exception
            ' The error text is the exception message plus the constructor's method name. Nothing
            ' is rethrown.
            Call Trata_Erros(Ex.Message & " - Local: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try

    End Sub

    Public Function GetEmbeddedResourceNames() As String()
        Return System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceNames()
    End Function

    Public Sub ShowResourceNames()
        Dim names() As String = GetEmbeddedResourceNames()
        ' The capacity argument is only an initial size; AppendFormat grows the builder as needed.
        Dim objSB As New System.Text.StringBuilder(names.GetUpperBound(0))
        For Each name As String In names
            ' Each name gets its own line in the message box text.
            objSB.AppendFormat("{0}{1}", name, vbCrLf)
        Next
        MessageBox.Show(Me, objSB.ToString)
    End Sub

    ''' <summary>
    ''' Looks up the description directly by index; there is no search. Valid indices are 0 through
    ''' 100. For example, 6 returns "06 - Liquidação normal", while 22 or 50 return Nothing because
    ''' those slots are never assigned. An index such as 150 throws and is caught, which returns "".
    ''' </summary>
    Public Function Get_Ocorrencia_Itau(ByVal Nr_Posicao As Long) As String

        Try

            ' Declaring the upper bound 100 gives 101 slots, and every slot starts as Nothing.
            Dim Ocorrencias(100) As String
            Ocorrencias(2) = "02 - Entrada Confirmada"
            Ocorrencias(3) = "03 - Entrada Rejeitada"
            Ocorrencias(4) = "04 - Cartão de crédito - Exclusivo"
            Ocorrencias(5) = "05 - Cartão de crédito - Confirmação do cancelamento"
            Ocorrencias(6) = "06 - Liquidação normal"
            Ocorrencias(7) = "07 - Liquidação parcial"
            Ocorrencias(8) = "08 - Liquidação por saldo (Renegociação)"
            Ocorrencias(9) = "09 - Baixado Conforme instruções da Agência"
            Ocorrencias(10) = "10 - Comando recusado (Motivo indicado no Reg. de Rejeição)"
            Ocorrencias(11) = "11 - Títulos em Ser – Sem Motivo (Para uso da NOSSA CONTA emissor, quando utilizar cobrança escritural - Carteira 50)"
            Ocorrencias(12) = "12 - Ocorrência"
            Ocorrencias(13) = "13 - Ocorrência"
            Ocorrencias(14) = "14 - Ocorrência"
            Ocorrencias(15) = "15 - Ocorrência"
            Ocorrencias(16) = "16 - Outras entradas bancárias (com registro)"
            Ocorrencias(17) = "17 - Outras entradas bancárias (sem registro)"
            Ocorrencias(18) = "18 - Ocorrência"
            Ocorrencias(19) = "19 - Abatimento Concedido sobre o valor do Título"
            Ocorrencias(20) = "20 - Abatimento Cancelado (Estorno do código 19). Atenção! Gera crédito na conta"
            Ocorrencias(21) = "21 - Vencimento Alterado"
            Ocorrencias(23) = "23 - Abatimento Cancelado (Estorno do código 22). Atenção! Gera crédito na conta"
            Ocorrencias(24) = "24 - Entrada rejeitada por CEP irregular"
            Ocorrencias(25) = "25 - Alegações do Sacado"
            Ocorrencias(26) = "26 - Ocorrência"
            Ocorrencias(27) = "27 - Ocorrência"
            Ocorrencias(28) = "28 - Ocorrência"
            Ocorrencias(29) = "29 - Ocorrência"
            Ocorrencias(30) = "30 - Ocorrência"
            Ocorrencias(32) = "32 - Ocorrência"
            Ocorrencias(33) = "33 - Ocorrência"
            Ocorrencias(34) = "34 - Retirado de Cartório e Manutenção em Carteira"
            Ocorrencias(35) = "35 - Ocorrência"
            Ocorrencias(36) = "36 - Ocorrência"
            Ocorrencias(37) = "37 - Codigo do Banco Inválido"
            Ocorrencias(38) = "38 - Nomenclatura de Postagem Inválida"
            Ocorrencias(39) = "39 - Codigo de Empresa Inválida"
            Ocorrencias(40) = "40 - Espécie de Titulo Inválida"
            Ocorrencias(41) = "41 - Tipo de Pessoa Pagadora Inválida"
            Ocorrencias(42) = "42 - Ocorrência"
            Ocorrencias(43) = "43 - Ocorrência"
            Ocorrencias(44) = "44 - Ocorrência"
            Ocorrencias(45) = "45 - Tipo/Num. Inscrição do Pagador"
            Ocorrencias(46) = "46 - Ocorrência"
            Ocorrencias(47) = "47 - Ocorrência"
            Ocorrencias(48) = "48 - Ocorrência"
            Ocorrencias(51) = "51 - Ocorrência"
            Ocorrencias(52) = "52 - Ocorrência"
            Ocorrencias(53) = "53 - Ocorrência"
            Ocorrencias(54) = "54 - Ocorrência"
            Ocorrencias(55) = "55 - Ocorrência"
            Ocorrencias(56) = "56 - Ocorrência"
            Ocorrencias(57) = "57 - Ocorrência"
            Ocorrencias(59) = "59 - Ocorrência"
            Ocorrencias(60) = "60 - Ocorrência"
            Ocorrencias(61) = "61 - Ocorrência"
            Ocorrencias(62) = "62 - Ocorrência"
            Ocorrencias(63) = "63 - Ocorrência"
            Ocorrencias(64) = "64 - Ocorrência"
            Ocorrencias(69) = "69 - Cancelamento dos dados do rateio"
            Ocorrencias(71) = "71 - Arquivo sem título registrado"
            Ocorrencias(72) = "72 - Arquivo não consistente"
            Ocorrencias(73) = "73 - Cod. da carteira inválido"

            ' The Long index is used as the array subscript. A value outside 0 through 100 raises
            ' IndexOutOfRangeException, which the Catch below handles.
            Return Ocorrencias(Nr_Posicao)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - Local: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            ' A caught exception returns "", which callers can tell apart from Nothing, the value
            ' of an unassigned slot.
            Return ""
        End Try

    End Function


End Class
