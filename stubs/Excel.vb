' Stand-in for Microsoft.Office.Interop.Excel, the spreadsheet program's COM library: an Application
' (ProgId "Excel.Application") whose Workbooks open text files as rows of fields, a Workbook that
' SaveAs writes as tab-separated rows, and Run, which needs the macro's workbook to be open. No
' macro can run here.
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly objWorkbooks As New Workbooks()

        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return objWorkbooks
            End Get
        End Property

        ''' <summary>
        ''' Macro is "Book.xls!MacroName"; the book must be one of the open workbooks.
        ''' </summary>
        Public Function Run(ByVal Macro As Object) As Object
            Dim strMacro As String = CStr(Macro)
            Dim intBang As Integer = strMacro.IndexOf("!"c)
            Dim strBook As String = If(intBang < 0, "", strMacro.Substring(0, intBang))
            If Not objWorkbooks.Opened.Any(Function(wb) String.Equals(wb.Name, strBook, StringComparison.OrdinalIgnoreCase)) Then
                Throw New COMException("Cannot run the macro '" & strMacro & "'. The macro may not be available in this workbook.")
            End If
            Return Nothing
        End Function
    End Class

    Public Class Workbooks
        Friend ReadOnly Opened As New List(Of Workbook)

        Public Function Open(ByVal Filename As String) As Workbook
            Dim wb As New Workbook(Me, Filename)
            Opened.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly objOwner As Workbooks
        Private strFullName As String
        Friend ReadOnly Rows As New List(Of String())

        Friend Sub New(ByVal owner As Workbooks, ByVal filename As String)
            objOwner = owner
            strFullName = Path.GetFullPath(filename)
            ' The byte order mark, if any, picks the encoding; comma-separated text becomes fields.
            Using rdr As New StreamReader(strFullName, Encoding.Default, True)
                Do While Not rdr.EndOfStream
                    Rows.Add(SplitCsv(rdr.ReadLine()))
                Loop
            End Using
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(strFullName)
            End Get
        End Property

        Public Sub SaveAs(ByVal Filename As Object, Optional ByVal FileFormat As Object = Nothing)
            Dim strPath As String = Path.GetFullPath(CStr(Filename))
            File.WriteAllLines(strPath, Rows.Select(Function(r) String.Join(vbTab, r)), Encoding.Unicode)
            strFullName = strPath
        End Sub

        Public Sub Close()
            objOwner.Opened.Remove(Me)
        End Sub

        ' Fields are split on commas; a field in double quotes may hold commas and doubled quotes.
        Private Shared Function SplitCsv(ByVal line As String) As String()
            Dim fields As New List(Of String)
            Dim sb As New StringBuilder()
            Dim bolQuoted As Boolean = False
            Dim i As Integer = 0
            Do While i < line.Length
                Dim c As Char = line(i)
                If bolQuoted Then
                    If c = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        sb.Append(c)
                        i += 1
                    ElseIf c = """"c Then
                        bolQuoted = False
                    Else
                        sb.Append(c)
                    End If
                ElseIf c = """"c Then
                    bolQuoted = True
                ElseIf c = ","c Then
                    fields.Add(sb.ToString())
                    sb.Clear()
                Else
                    sb.Append(c)
                End If
                i += 1
            Loop
            fields.Add(sb.ToString())
            Return fields.ToArray()
        End Function
    End Class

End Namespace
