Imports System.Text.RegularExpressions

''' <summary>
''' Runs one T-SQL batch of the kinds SQL Config sends: USE; DECLARE and SET of variables; EXEC of
''' xp_instance_regwrite and xp_instance_regread (named or positional arguments); SELECT of a
''' variable or of CASE @var WHEN .. THEN .. ELSE .. END, AS a name; ALTER LOGIN sa ENABLE and
''' ALTER LOGIN sa WITH PASSWORD. Anything else answers an SQL error.
''' </summary>
Public Class Batch
    Private ReadOnly strSql As String
    Private ReadOnly tokens As New List(Of String)
    Private pos As Integer
    ''' <summary>The declared variables: their value, and their size (0 for INT).</summary>
    Private ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly sizes As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly output As New List(Of Byte())

    Private Class SqlError
        Inherits Exception
        Public Sub New(ByVal strMessage As String)
            MyBase.New(strMessage)
        End Sub
    End Class

    Public Sub New(ByVal strSql As String)
        Me.strSql = strSql
        For Each m As Match In Regex.Matches(strSql, "N?'(?:[^']|'')*'|@\w+|[A-Za-z_][\w$#]*(?:\.[A-Za-z_][\w$#]*)*|-?\d+|[(),;=]|\S")
            tokens.Add(m.Value)
        Next
    End Sub

    Public Function Run() As Byte()
        Try
            While pos < tokens.Count
                Statement()
            End While
            Console.WriteLine("OK: " & strSql.Trim())
            output.Add(Done(0, 0))
        Catch ex As SqlError
            Console.WriteLine("ERROR " & ex.Message & ": " & strSql.Trim())
            output.Add(ErrorToken(ex.Message))
            output.Add(Done(2, 0))
        End Try
        Return Concat(output.ToArray())
    End Function

    Private Function Peek() As String
        Return If(pos < tokens.Count, tokens(pos), "")
    End Function

    Private Function [Next]() As String
        Dim strToken As String = Peek()
        If strToken = "" Then Throw New SqlError("Incorrect syntax near the end of the batch.")
        pos += 1
        Return strToken
    End Function

    Private Sub Expect(ByVal ParamArray words As String())
        For Each strWord As String In words
            If Not String.Equals([Next](), strWord, StringComparison.OrdinalIgnoreCase) Then Throw New SqlError("Incorrect syntax near '" & tokens(pos - 1) & "'.")
        Next
    End Sub

    Private Function Accept(ByVal strWord As String) As Boolean
        If Not String.Equals(Peek(), strWord, StringComparison.OrdinalIgnoreCase) Then Return False
        pos += 1
        Return True
    End Function

    Private Sub Statement()
        Select Case [Next]().ToUpperInvariant()
            Case ";"
            Case "USE"
                [Next]()
            Case "DECLARE"
                Dim strName As String = Variable()
                Select Case [Next]().ToUpperInvariant()
                    Case "INT" : sizes(strName) = 0
                    Case "NVARCHAR"
                        Expect("(")
                        sizes(strName) = Integer.Parse([Next]())
                        Expect(")")
                    Case Else : Throw New SqlError("Unsupported type for " & strName & ".")
                End Select
                values(strName) = Nothing
            Case "SET"
                Dim strName As String = Declared(Variable())
                Expect("=")
                Assign(strName, Value())
            Case "EXEC", "EXECUTE"
                Execute([Next]().Split("."c).Last().ToLowerInvariant())
            Case "SELECT"
                Dim isNumber As Boolean
                Dim result As Object = Expression(isNumber)
                Expect("AS")
                output.Add(Program.Result([Next](), result, isNumber))
            Case "ALTER"
                Expect("LOGIN", "sa")
                If Accept("ENABLE") Then
                    State("LOGIN sa\Enabled") = True
                Else
                    Expect("WITH", "PASSWORD", "=")
                    State("LOGIN sa\Password") = Value()
                    Accept("UNLOCK")
                    If Accept(",") Then Expect("CHECK_POLICY", "=", "OFF")
                End If
            Case Else
                Throw New SqlError("Incorrect syntax near '" & tokens(pos - 1) & "'.")
        End Select
    End Sub

    Private Function Variable() As String
        Dim strName As String = [Next]()
        If Not strName.StartsWith("@") Then Throw New SqlError("Incorrect syntax near '" & strName & "'.")
        Return strName
    End Function

    Private Function Declared(ByVal strName As String) As String
        If Not sizes.ContainsKey(strName) Then Throw New SqlError("Must declare the scalar variable """ & strName & """.")
        Return strName
    End Function

    ''' <summary>
    ''' Stores a value in a variable as its type holds it: a number, or text cut to its size.
    ''' </summary>
    Private Sub Assign(ByVal strName As String, ByVal value As Object)
        If value Is Nothing Then
            values(strName) = Nothing
        ElseIf sizes(strName) = 0 Then
            Dim number As Integer
            If Not Integer.TryParse(CStr(value), number) Then Throw New SqlError("Conversion failed when converting '" & CStr(value) & "' to data type int.")
            values(strName) = number
        Else
            Dim strText As String = CStr(value)
            values(strName) = strText.Substring(0, Math.Min(strText.Length, sizes(strName)))
        End If
    End Sub

    ''' <summary>
    ''' A literal (text or number), a variable's value, or a bare word such as REG_SZ.
    ''' </summary>
    Private Function Value() As Object
        Dim strToken As String = [Next]()
        If strToken.StartsWith("@") Then Return values(Declared(strToken))
        If strToken.EndsWith("'") Then Return strToken.Substring(strToken.IndexOf("'") + 1, strToken.Length - strToken.IndexOf("'") - 2).Replace("''", "'")
        Dim number As Integer
        If Integer.TryParse(strToken, number) Then Return number
        If Char.IsLetter(strToken(0)) Then Return strToken
        Throw New SqlError("Incorrect syntax near '" & strToken & "'.")
    End Function

    Private Function Expression(ByRef isNumber As Boolean) As Object
        If Not Accept("CASE") Then
            If Peek().StartsWith("@") Then isNumber = sizes(Declared(Peek())) = 0
            Dim result As Object = Value()
            isNumber = isNumber OrElse TypeOf result Is Integer
            Return result
        End If
        Dim subject As Object = Value()
        Dim chosen As Object = Nothing
        Dim found As Boolean = False
        While Accept("WHEN")
            Dim candidate As Object = Value()
            Expect("THEN")
            Dim outcome As Object = Value()
            If Not found AndAlso subject IsNot Nothing AndAlso CStr(candidate) = CStr(subject) Then
                chosen = outcome
                found = True
            End If
        End While
        If Accept("ELSE") Then
            Dim other As Object = Value()
            If Not found Then chosen = other
        End If
        Expect("END")
        isNumber = TypeOf chosen Is Integer
        Return chosen
    End Function

    ''' <summary>
    ''' The arguments of EXEC: named (@name = value) or by position, each perhaps OUTPUT.
    ''' </summary>
    Private Sub Execute(ByVal strProcedure As String)
        Dim names As New List(Of String)
        Dim args As New List(Of Object)
        Dim outputs As New List(Of String)
        Do
            Dim strName As String = Nothing
            If Peek().StartsWith("@") AndAlso pos + 1 < tokens.Count AndAlso tokens(pos + 1) = "=" Then
                strName = [Next]().ToLowerInvariant()
                [Next]()
            End If
            Dim strToken As String = Peek()
            names.Add(strName)
            args.Add(Value())
            outputs.Add(If(Accept("OUTPUT"), strToken, Nothing))
        Loop While Accept(",")

        Dim order As String() = If(strProcedure = "xp_instance_regwrite", {"@rootkey", "@key", "@value_name", "@type", "@value"}, {"@rootkey", "@key", "@value_name", "@value"})
        Dim Arg = Function(strName As String) As Integer
                      Dim index As Integer = names.IndexOf(strName)
                      If index < 0 Then index = Array.IndexOf(order, strName)
                      If index < 0 OrElse index >= args.Count Then Throw New SqlError("Procedure expects parameter '" & strName & "'.")
                      Return index
                  End Function
        Dim strKey As String = CStr(args(Arg("@key"))) & "\" & CStr(args(Arg("@value_name")))
        Select Case strProcedure
            Case "xp_instance_regwrite"
                Dim value As Object = args(Arg("@value"))
                State(strKey) = If(CStr(args(Arg("@type"))).ToUpperInvariant() = "REG_DWORD", CObj(CInt(value)), CObj(CStr(value)))
            Case "xp_instance_regread"
                Dim strOutput As String = outputs(Arg("@value"))
                If strOutput Is Nothing Then Throw New SqlError("The value argument must be OUTPUT.")
                Assign(strOutput, If(State.ContainsKey(strKey), State(strKey), Nothing))
            Case Else
                Throw New SqlError("Could not find stored procedure '" & strProcedure & "'.")
        End Select
    End Sub
End Class
