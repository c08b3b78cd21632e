' Stand-in part: the OData $filter language that the MYOB AccountRight API reads (comparisons eq ne gt ge
' lt le, and/or/not, parentheses, startswith/endswith/substringof/contains/tolower/toupper/trim/length,
' guid'..' and datetime'..' literals, Path/any(x: ...) and all(...)), evaluated over JSON records.
Imports System.Globalization

''' <summary>
''' Tokenises an OData $filter once in the constructor, then evaluates it against one JSON record on
''' each Matches call by recursive descent. The order of binding runs from or (loosest), through
''' and, to not with at most one comparison, and then to literals, paths, parentheses, function
''' calls and any/all lambdas. A lambda's variable is held in _Vars while its body is parsed again
''' for each element. Any result that is not a true Boolean counts as no match.
''' </summary>
Public Class ODataFilter
    Private ReadOnly _Tokens As New List(Of String)
    Private _Pos As Integer
    Private _Vars As Dictionary(Of String, JToken)

    Public Sub New(filter As String)
        Dim i = 0
        While i < filter.Length
            Dim c = filter(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "'"c Then
                Dim sb As New StringBuilder("'")
                i += 1
                While i < filter.Length
                    If filter(i) = "'"c Then
                        If i + 1 < filter.Length AndAlso filter(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2 : Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(filter(i)) : i += 1
                End While
                i += 1
                ' a typed literal (guid'..', datetime'..') keeps its prefix
                If _Tokens.Count > 0 AndAlso _Tokens.Last().StartsWith("~") Then
                    _Tokens(_Tokens.Count - 1) = _Tokens.Last() & sb.ToString()
                Else
                    _Tokens.Add(sb.ToString())
                End If
            ElseIf "(),:".IndexOf(c) >= 0 Then
                _Tokens.Add(c.ToString()) : i += 1
            Else
                Dim start = i
                While i < filter.Length AndAlso Not Char.IsWhiteSpace(filter(i)) AndAlso "(),:'".IndexOf(filter(i)) < 0
                    i += 1
                End While
                Dim word = filter.Substring(start, i - start)
                If i < filter.Length AndAlso filter(i) = "'"c AndAlso {"guid", "datetime", "datetimeoffset", "time"}.Contains(word.ToLowerInvariant()) Then word = "~" & word.ToLowerInvariant()
                _Tokens.Add(word)
            End If
        End While
    End Sub

    Public Function Matches(record As JToken) As Boolean
        _Pos = 0
        _Vars = New Dictionary(Of String, JToken)(StringComparer.OrdinalIgnoreCase)
        If _Tokens.Count = 0 Then Return True
        Dim value = ParseOr(record)
        If _Pos < _Tokens.Count Then Throw New FormatException("Unexpected '" & _Tokens(_Pos) & "' in $filter")
        Return TypeOf value Is Boolean AndAlso CBool(value)
    End Function

    Private Function Peek() As String
        Return If(_Pos < _Tokens.Count, _Tokens(_Pos), Nothing)
    End Function

    Private Function IsWord(word As String) As Boolean
        Return String.Equals(Peek(), word, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub Expect(token As String)
        If Peek() <> token Then Throw New FormatException("Expected '" & token & "' in $filter")
        _Pos += 1
    End Sub

    Private Function ParseOr(rec As JToken) As Object
        Dim value = ParseAnd(rec)
        While IsWord("or")
            _Pos += 1
            Dim other = ParseAnd(rec)
            value = Truth(value) OrElse Truth(other)
        End While
        Return value
    End Function

    Private Function ParseAnd(rec As JToken) As Object
        Dim value = ParseNot(rec)
        While IsWord("and")
            _Pos += 1
            Dim other = ParseNot(rec)
            value = Truth(value) AndAlso Truth(other)
        End While
        Return value
    End Function

    Private Function ParseNot(rec As JToken) As Object
        If IsWord("not") Then
            _Pos += 1
            Return Not Truth(ParseNot(rec))
        End If
        Dim left = ParsePrimary(rec)
        Dim op = If(Peek(), "").ToLowerInvariant()
        ' OData also defines the arithmetic operators add, sub, mul, div and mod, but they are not
        ' recognised here, so the operand before them is returned alone and the leftover token
        ' ends in a FormatException.
        If {"eq", "ne", "gt", "ge", "lt", "le"}.Contains(op) Then
            _Pos += 1
            Dim right = ParsePrimary(rec)
            Dim c = CompareOData(left, right)
            Select Case op
                Case "eq" : Return c.HasValue AndAlso c.Value = 0
                Case "ne" : Return Not c.HasValue OrElse c.Value <> 0
                Case "gt" : Return c.HasValue AndAlso c.Value > 0
                Case "ge" : Return c.HasValue AndAlso c.Value >= 0
                Case "lt" : Return c.HasValue AndAlso c.Value < 0
                Case Else : Return c.HasValue AndAlso c.Value <= 0
            End Select
        End If
        Return left
    End Function

    Private Function ParsePrimary(rec As JToken) As Object
        Dim t = Peek()
        If t Is Nothing Then Throw New FormatException("Unexpected end of $filter")
        _Pos += 1
        If t = "(" Then
            Dim value = ParseOr(rec)
            Expect(")")
            Return value
        End If
        If t.StartsWith("'") Then Return t.Substring(1)
        If t.StartsWith("~") Then
            Dim kind = t.Substring(1, t.IndexOf("'"c) - 1), text = t.Substring(t.IndexOf("'"c) + 1)
            If kind = "guid" Then Return text.ToLowerInvariant()
            Return DateTime.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal)
        End If
        Select Case t.ToLowerInvariant()
            Case "true" : Return True
            Case "false" : Return False
            Case "null" : Return Nothing
        End Select
        Dim number As Decimal
        If Decimal.TryParse(t.TrimEnd("M"c, "m"c, "L"c, "l"c, "d"c, "D"c), NumberStyles.Float, CultureInfo.InvariantCulture, number) AndAlso (Char.IsDigit(t(0)) OrElse t(0) = "-"c) Then Return number
        If Peek() = "(" Then
            Dim slash = t.LastIndexOf("/"c)
            Dim fn = t.Substring(slash + 1).ToLowerInvariant()
            If fn = "any" OrElse fn = "all" Then Return Lambda(rec, t.Substring(0, slash), fn = "any")
            _Pos += 1
            Dim args As New List(Of Object)
            If Peek() <> ")" Then
                args.Add(ParseOr(rec))
                While Peek() = ","
                    _Pos += 1
                    args.Add(ParseOr(rec))
                End While
            End If
            Expect(")")
            Return Call_(fn, args)
        End If
        Return Value(Resolve(rec, t))
    End Function

    ''' <summary>Path/any(x: condition): true when some (all) element of the collection meets the condition.</summary>
    Private Function Lambda(rec As JToken, path As String, any As Boolean) As Object
        Expect("(")
        Dim items = TryCast(Resolve(rec, path), JArray)
        If Peek() = ")" Then
            _Pos += 1
            Return items IsNot Nothing AndAlso items.Count > 0
        End If
        Dim var = Peek()
        _Pos += 1
        Expect(":")
        Dim start = _Pos
        Dim result As Boolean = Not any
        If items Is Nothing OrElse items.Count = 0 Then
            _Vars(var) = Nothing
            ParseOr(rec)
        Else
            For Each item In items
                _Pos = start
                _Vars(var) = item
                Dim hit = Truth(ParseOr(rec))
                If any Then result = result OrElse hit Else result = result AndAlso hit
            Next
        End If
        _Vars.Remove(var)
        Expect(")")
        Return result
    End Function

    Private Function Resolve(rec As JToken, path As String) As JToken
        Dim parts = path.Split("/"c)
        Dim token As JToken = rec
        Dim first = 0
        If _Vars.ContainsKey(parts(0)) Then
            token = _Vars(parts(0))
            first = 1
        End If
        For i = first To parts.Length - 1
            Dim obj = TryCast(token, JObject)
            If obj Is Nothing Then Return Nothing
            token = obj.GetValue(parts(i), StringComparison.OrdinalIgnoreCase)
        Next
        Return token
    End Function

    Private Shared Function Value(token As JToken) As Object
        If token Is Nothing Then Return Nothing
        Select Case token.Type
            Case JTokenType.Null, JTokenType.Undefined : Return Nothing
            Case JTokenType.Integer, JTokenType.Float : Return CDec(token)
            Case JTokenType.Boolean : Return CBool(token)
            Case JTokenType.Object, JTokenType.Array : Return token
            Case Else : Return token.ToString()
        End Select
    End Function

    Private Shared Function Call_(fn As String, args As List(Of Object)) As Object
        Dim s = Function(i As Integer) If(args(i) Is Nothing, "", Convert.ToString(args(i), CultureInfo.InvariantCulture))
        Select Case fn
            Case "startswith" : Return s(0).StartsWith(s(1), StringComparison.OrdinalIgnoreCase)
            Case "endswith" : Return s(0).EndsWith(s(1), StringComparison.OrdinalIgnoreCase)
            Case "substringof" : Return s(1).IndexOf(s(0), StringComparison.OrdinalIgnoreCase) >= 0
            Case "contains" : Return s(0).IndexOf(s(1), StringComparison.OrdinalIgnoreCase) >= 0
            Case "tolower" : Return s(0).ToLowerInvariant()
            Case "toupper" : Return s(0).ToUpperInvariant()
            Case "trim" : Return s(0).Trim()
            Case "length" : Return CDec(s(0).Length)
            ' OData defines further functions, such as indexof, substring, concat, year, month,
            ' day and round, which throw here as unknown.
            Case Else : Throw New FormatException("Unknown function " & fn & " in $filter")
        End Select
    End Function

    Private Shared Function Truth(value As Object) As Boolean
        Return TypeOf value Is Boolean AndAlso CBool(value)
    End Function

    ''' <summary>Compares two values, converting the text side to the other side's kind; Nothing when they cannot be compared.</summary>
    Private Shared Function CompareOData(a As Object, b As Object) As Integer?
        If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing AndAlso b Is Nothing, 0, CType(Nothing, Integer?))
        If TypeOf a Is DateTime OrElse TypeOf b Is DateTime Then
            Dim da, db As DateTime
            If Not AsDate(a, da) OrElse Not AsDate(b, db) Then Return Nothing
            Return da.CompareTo(db)
        End If
        If TypeOf a Is Decimal OrElse TypeOf b Is Decimal Then
            Dim na, nb As Decimal
            If Not Decimal.TryParse(Convert.ToString(a, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, na) OrElse
               Not Decimal.TryParse(Convert.ToString(b, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, nb) Then Return Nothing
            Return na.CompareTo(nb)
        End If
        If TypeOf a Is Boolean OrElse TypeOf b Is Boolean Then
            Return If(String.Equals(Convert.ToString(a), Convert.ToString(b), StringComparison.OrdinalIgnoreCase), 0, 1)
        End If
        Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function AsDate(value As Object, ByRef result As DateTime) As Boolean
        If TypeOf value Is DateTime Then result = CDate(value) : Return True
        Return DateTime.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal, result)
    End Function
End Class
