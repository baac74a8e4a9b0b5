' Stand-in for MSUtil, the COM library of the Log Parser query engine: LogQuery runs the
' SELECT ... FROM 'log file' WHERE ... queries of the event viewers over an .evtx log read by
' EvtxReader. A query it cannot read or parse throws, as the COM object does.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace MSUtil

    Public Interface ILogRecord
        Function getValue(ByVal index As Object) As Object
    End Interface

    Public Interface ILogRecordset
        Function getColumnCount() As Integer
        Function getColumnName(ByVal index As Integer) As String
        Function atEnd() As Boolean
        Function getRecord() As ILogRecord
        Sub moveNext()
        Sub close()
    End Interface

    Public Class COMEventLogInputContext
        ''' <summary>"FW" reads the log oldest record first, "BW" newest first.</summary>
        Public Property direction As String = "FW"
    End Class

    Public Class COMEventLogInputContextClass
        Inherits COMEventLogInputContext
    End Class

    Public Class LogQuery
        Public Function Execute(ByVal query As String, Optional ByVal inputFormat As Object = Nothing) As ILogRecordset
            Dim q As New EventQuery(query)
            Dim rows As List(Of EventRecord) = EvtxReader.Read(q.FileName).Where(Function(r) q.Matches(r)).ToList()
            ' Of the input format, only a COMEventLogInputContext's direction is used. Any other
            ' object, or none, reads the log oldest first, and any reversal happens after the
            ' WHERE filter.
            Dim ctx As COMEventLogInputContext = TryCast(inputFormat, COMEventLogInputContext)
            If ctx IsNot Nothing AndAlso String.Equals(ctx.direction, "BW", StringComparison.OrdinalIgnoreCase) Then rows.Reverse()
            Return New LogRecordset(q, rows)
        End Function
    End Class

    Public Class LogQueryClass
        Inherits LogQuery
    End Class

    Friend Class LogRecordset
        Implements ILogRecordset

        Private ReadOnly objQuery As EventQuery
        Private ReadOnly objRows As List(Of EventRecord)
        Private intPosition As Integer

        Public Sub New(ByVal query As EventQuery, ByVal rows As List(Of EventRecord))
            objQuery = query
            objRows = rows
        End Sub

        Public Function getColumnCount() As Integer Implements ILogRecordset.getColumnCount
            Return objQuery.Columns.Count
        End Function

        Public Function getColumnName(ByVal index As Integer) As String Implements ILogRecordset.getColumnName
            Return objQuery.Columns(index).Key
        End Function

        Public Function atEnd() As Boolean Implements ILogRecordset.atEnd
            Return intPosition >= objRows.Count
        End Function

        Public Function getRecord() As ILogRecord Implements ILogRecordset.getRecord
            If atEnd() Then Throw New InvalidOperationException("There is no record at the end of the recordset.")
            Return New LogRecord(objQuery, objRows(intPosition))
        End Function

        Public Sub moveNext() Implements ILogRecordset.moveNext
            intPosition += 1
        End Sub

        Public Sub close() Implements ILogRecordset.close
            intPosition = objRows.Count
        End Sub
    End Class

    Friend Class LogRecord
        Implements ILogRecord

        Private ReadOnly objQuery As EventQuery
        Private ReadOnly objRecord As EventRecord

        Public Sub New(ByVal query As EventQuery, ByVal record As EventRecord)
            objQuery = query
            objRecord = record
        End Sub

        ''' <summary>
        ''' The index always goes through CInt, so a column name throws here, though Log Parser's
        ''' getValue also accepts the name of the field.
        ''' </summary>
        Public Function getValue(ByVal index As Object) As Object Implements ILogRecord.getValue
            Return EventQuery.FieldValue(objRecord, objQuery.Columns(CInt(index)).Value)
        End Function
    End Class

    ''' <summary>
    ''' A span of time given as a timestamp of year 0: TIMESTAMP('0000-04-01', 'yyyy-MM-dd') is three
    ''' months (month and day count from 1 in a date), TIMESTAMP('2', 'd') is two days.
    ''' </summary>
    Friend Class TimeSpanValue
        Public Months As Integer
        Public Days As Integer
        Public Time As TimeSpan

        Public Function AddTo(ByVal value As DateTime, ByVal sign As Integer) As DateTime
            Return value.AddMonths(sign * Months).AddDays(sign * Days).Add(New TimeSpan(sign * Time.Ticks))
        End Function
    End Class

    ''' <summary>
    ''' The parsed query: the selected fields with their column names, the file and the WHERE test.
    ''' </summary>
    Friend Class EventQuery
        ''' <summary>
        ''' Only these seven fields can be selected or tested. Log Parser's EVT input also has
        ''' fields such as TimeWritten, RecordNumber, EventLog, EventCategory, SID and Data, which
        ''' fail here as unknown fields.
        ''' </summary>
        Private Shared ReadOnly Fields As String() = {"EventType", "TimeGenerated", "EventID", "SourceName", "ComputerName", "Message", "Strings"}

        Public ReadOnly Columns As New List(Of KeyValuePair(Of String, String))
        Public ReadOnly FileName As String
        Private ReadOnly objWhere As Func(Of EventRecord, Object)
        Private ReadOnly tokens As New List(Of String)
        Private intToken As Integer

        Public Sub New(ByVal query As String)
            ' Only SELECT, a quoted file path in FROM and an optional WHERE are understood.
            ' Anything else, such as TOP, ORDER BY or INTO, or a log named without quotes, ends in
            ' a parse COMException.
            Dim m As Match = Regex.Match(query, "^\s*SELECT\s+(?<cols>.+?)\s+FROM\s+'(?<file>(?:[^']|'')*)'\s*(?:WHERE\s+(?<where>.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Throw New COMException("Error parsing query: " & query)
            FileName = m.Groups("file").Value.Replace("''", "'")
            For Each col As String In m.Groups("cols").Value.Split(","c)
                Dim c As Match = Regex.Match(col, "^\s*(?<field>\w+)(?:\s+AS\s+(?<alias>\[[^\]]+\]|\w+))?\s*$", RegexOptions.IgnoreCase)
                If Not c.Success Then Throw New COMException("Error parsing query: unknown field '" & Trim(col) & "'")
                Dim strField As String = FieldName(c.Groups("field").Value)
                Dim strAlias As String = If(c.Groups("alias").Success, c.Groups("alias").Value.Trim("["c, "]"c), strField)
                Columns.Add(New KeyValuePair(Of String, String)(strAlias, strField))
            Next
            If m.Groups("where").Success Then
                Tokenize(m.Groups("where").Value)
                objWhere = ParseOr()
                If intToken < tokens.Count Then Throw New COMException("Error parsing query: unexpected '" & tokens(intToken) & "'")
            End If
        End Sub

        Public Function Matches(ByVal rec As EventRecord) As Boolean
            Return objWhere Is Nothing OrElse CBool(objWhere(rec))
        End Function

        Private Shared Function FieldName(ByVal name As String) As String
            Dim f As String = Fields.FirstOrDefault(Function(x) String.Equals(x, name, StringComparison.OrdinalIgnoreCase))
            If f Is Nothing Then Throw New COMException("Error parsing query: unknown field '" & name & "'")
            Return f
        End Function

        Public Shared Function FieldValue(ByVal rec As EventRecord, ByVal field As String) As Object
            Select Case field
                Case "EventType" : Return rec.EventType
                Case "TimeGenerated" : Return rec.TimeGenerated
                Case "EventID" : Return rec.EventID
                Case "SourceName" : Return rec.SourceName
                Case "ComputerName" : Return rec.ComputerName
                Case "Message" : Return rec.Message
                Case Else : Return rec.Strings
            End Select
        End Function

        Private Sub Tokenize(ByVal text As String)
            For Each t As Match In Regex.Matches(text, "'(?:[^']|'')*'|\d+(?:\.\d+)?|\w+|>=|<=|<>|!=|[=<>(),]|\S")
                tokens.Add(t.Value)
            Next
        End Sub

        Private Function Peek() As String
            Return If(intToken < tokens.Count, tokens(intToken), "")
        End Function

        Private Function Accept(ByVal token As String) As Boolean
            If String.Equals(Peek(), token, StringComparison.OrdinalIgnoreCase) Then
                intToken += 1
                Return True
            End If
            Return False
        End Function

        Private Sub Expect(ByVal token As String)
            If Not Accept(token) Then Throw New COMException("Error parsing query: expected '" & token & "' at '" & Peek() & "'")
        End Sub

        Private Function ParseOr() As Func(Of EventRecord, Object)
            Dim left As Func(Of EventRecord, Object) = ParseAnd()
            Do While Accept("OR")
                Dim a = left, b = ParseAnd()
                left = Function(r) CBool(a(r)) OrElse CBool(b(r))
            Loop
            Return left
        End Function

        Private Function ParseAnd() As Func(Of EventRecord, Object)
            Dim left As Func(Of EventRecord, Object) = ParseNot()
            Do While Accept("AND")
                Dim a = left, b = ParseNot()
                left = Function(r) CBool(a(r)) AndAlso CBool(b(r))
            Loop
            Return left
        End Function

        Private Function ParseNot() As Func(Of EventRecord, Object)
            If Accept("NOT") Then
                Dim a = ParseNot()
                Return Function(r) Not CBool(a(r))
            End If
            Return ParseComparison()
        End Function

        Private Function ParseComparison() As Func(Of EventRecord, Object)
            Dim a = ParseOperand()
            Dim bolNot As Boolean = Accept("NOT")
            If Accept("LIKE") Then
                Dim p = ParseOperand()
                Return Function(r) bolNot Xor IsLike(CStr(a(r)), CStr(p(r)))
            End If
            If bolNot Then Throw New COMException("Error parsing query: expected LIKE after NOT")
            Dim op As String = Peek()
            If Not {"=", "<>", "!=", "<", ">", "<=", ">="}.Contains(op) Then Return a
            intToken += 1
            Dim b = ParseOperand()
            Return Function(r)
                       Dim c As Integer = CompareValues(a(r), b(r))
                       Select Case op
                           Case "=" : Return c = 0
                           Case "<>", "!=" : Return c <> 0
                           Case "<" : Return c < 0
                           Case ">" : Return c > 0
                           Case "<=" : Return c <= 0
                           Case Else : Return c >= 0
                       End Select
                   End Function
        End Function

        Private Function ParseOperand() As Func(Of EventRecord, Object)
            Dim t As String = Peek()
            If t = "" Then Throw New COMException("Error parsing query: unexpected end of query")
            intToken += 1
            If t = "(" Then
                Dim inner = ParseOr()
                Expect(")")
                Return inner
            End If
            If t.StartsWith("'") Then
                Dim s As String = t.Substring(1, t.Length - 2).Replace("''", "'")
                Return Function(r) s
            End If
            If Char.IsDigit(t(0)) Then
                Dim d As Double = Double.Parse(t, CultureInfo.InvariantCulture)
                Return Function(r) d
            End If
            If Accept("(") Then
                Dim args As New List(Of Func(Of EventRecord, Object))
                If Not Accept(")") Then
                    Do
                        args.Add(ParseOr())
                    Loop While Accept(",")
                    Expect(")")
                End If
                Return MakeFunction(t.ToUpperInvariant(), args)
            End If
            Dim strField As String = FieldName(t)
            Return Function(r) FieldValue(r, strField)
        End Function

        Private Shared Function MakeFunction(ByVal name As String, ByVal args As List(Of Func(Of EventRecord, Object))) As Func(Of EventRecord, Object)
            ' Only these five functions are known, each with a fixed argument count. Log Parser's
            ' many other functions, such as STRCAT or EXTRACT_TOKEN, throw here as unknown.
            Dim counts As New Dictionary(Of String, Integer) From {{"SYSTEM_TIMESTAMP", 0}, {"TO_LOCALTIME", 1}, {"TIMESTAMP", 2}, {"SUB", 2}, {"ADD", 2}}
            If Not counts.ContainsKey(name) Then Throw New COMException("Error parsing query: unknown function " & name)
            If counts(name) <> args.Count Then Throw New COMException("Error parsing query: wrong number of arguments to " & name)
            Select Case name
                Case "SYSTEM_TIMESTAMP"
                    Return Function(r) DateTime.UtcNow
                Case "TO_LOCALTIME"
                    Return Function(r) DateTime.SpecifyKind(CDate(args(0)(r)), DateTimeKind.Utc).ToLocalTime()
                Case "TIMESTAMP"
                    Return Function(r) ParseTimestamp(CStr(args(0)(r)), CStr(args(1)(r)))
                Case Else
                    Dim intSign As Integer = If(name = "ADD", 1, -1)
                    Return Function(r)
                               Dim span As TimeSpanValue = TryCast(args(1)(r), TimeSpanValue)
                               If span Is Nothing OrElse Not TypeOf args(0)(r) Is DateTime Then Throw New COMException(name & " needs a timestamp and a span of time")
                               Return span.AddTo(CDate(args(0)(r)), intSign)
                           End Function
            End Select
        End Function

        ''' <summary>
        ''' yyyy, MM or M, dd or d, hh or HH, mm and ss in format read the parts of text; other
        ''' characters must match. Year 0 gives a span of time, any other year a date.
        ''' </summary>
        Private Shared Function ParseTimestamp(ByVal text As String, ByVal format As String) As Object
            Dim parts As New List(Of Char)
            Dim pattern As String = "^"
            For Each m As Match In Regex.Matches(format, "yyyy|MM?|dd?|[hH][hH]?|mm?|ss?|.")
                Dim c As Char = m.Value(0)
                If "yMdhHms".IndexOf(c) >= 0 AndAlso (m.Value.Length > 1 OrElse c <> "y"c) Then
                    parts.Add(If(c = "H"c, "h"c, c))
                    pattern &= If(m.Value.Length = 4, "(\d{4})", If(m.Value.Length = 2, "(\d{2})", "(\d+)"))
                Else
                    pattern &= Regex.Escape(m.Value)
                End If
            Next
            Dim v As Match = Regex.Match(text.Trim(), pattern & "$")
            If Not v.Success Then Throw New COMException("Error parsing timestamp '" & text & "' with format '" & format & "'")
            Dim values As New Dictionary(Of Char, Integer)
            For i As Integer = 0 To parts.Count - 1
                values(parts(i)) = Integer.Parse(v.Groups(i + 1).Value, CultureInfo.InvariantCulture)
            Next
            Dim Part = Function(c As Char, d As Integer) If(values.ContainsKey(c), values(c), d)
            Dim time As New TimeSpan(Part("h"c, 0), Part("m"c, 0), Part("s"c, 0))
            If Part("y"c, 0) <> 0 Then Return New DateTime(Part("y"c, 0), Part("M"c, 1), Part("d"c, 1)).Add(time)
            Dim bolDate As Boolean = values.ContainsKey("M"c)
            Return New TimeSpanValue With {
                .Months = If(bolDate, Part("M"c, 1) - 1, 0),
                .Days = If(bolDate, Part("d"c, 1) - 1, Part("d"c, 0)),
                .Time = time}
        End Function

        Private Shared Function IsLike(ByVal value As String, ByVal pattern As String) As Boolean
            Dim re As String = "^" & Regex.Escape(pattern).Replace("%", ".*").Replace("_", ".") & "$"
            Return Regex.IsMatch(If(value, ""), re, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        End Function

        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            If TypeOf a Is DateTime AndAlso TypeOf b Is DateTime Then Return DateTime.Compare(CDate(a), CDate(b))
            If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
            If TypeOf a Is String AndAlso TypeOf b Is String Then Return String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
            Throw New COMException("Cannot compare " & If(a, "NULL").ToString() & " with " & If(b, "NULL").ToString())
        End Function
    End Class

End Namespace
