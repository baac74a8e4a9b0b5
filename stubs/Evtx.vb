' Part of the MSUtil stand-in: reads the records of a Windows XML event log (.evtx) through
' libevtx (Debian's libevtx1), one EventRecord a record.
Imports System.Text

Namespace MSUtil

    Friend Class EventRecord
        Public EventType As Integer
        Public TimeGenerated As DateTime
        Public EventID As Integer
        Public SourceName As String
        Public ComputerName As String
        Public Message As String
        Public Strings As String
    End Class

    Friend Module EvtxReader

        Private Declare Function libevtx_file_initialize Lib "libevtx.so.1" (ByRef file As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_file_open Lib "libevtx.so.1" (ByVal file As IntPtr, ByVal filename As String, ByVal flags As Integer, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_file_close Lib "libevtx.so.1" (ByVal file As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_file_free Lib "libevtx.so.1" (ByRef file As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_file_get_number_of_records Lib "libevtx.so.1" (ByVal file As IntPtr, ByRef count As Integer, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_file_get_record_by_index Lib "libevtx.so.1" (ByVal file As IntPtr, ByVal index As Integer, ByRef record As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_free Lib "libevtx.so.1" (ByRef record As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_written_time Lib "libevtx.so.1" (ByVal record As IntPtr, ByRef filetime As Long, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_event_identifier Lib "libevtx.so.1" (ByVal record As IntPtr, ByRef id As UInteger, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_event_level Lib "libevtx.so.1" (ByVal record As IntPtr, ByRef level As Byte, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_utf8_source_name_size Lib "libevtx.so.1" (ByVal record As IntPtr, ByRef size As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_utf8_source_name Lib "libevtx.so.1" (ByVal record As IntPtr, ByVal buffer As Byte(), ByVal size As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_utf8_computer_name_size Lib "libevtx.so.1" (ByVal record As IntPtr, ByRef size As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_utf8_computer_name Lib "libevtx.so.1" (ByVal record As IntPtr, ByVal buffer As Byte(), ByVal size As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_number_of_strings Lib "libevtx.so.1" (ByVal record As IntPtr, ByRef count As Integer, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_utf8_string_size Lib "libevtx.so.1" (ByVal record As IntPtr, ByVal index As Integer, ByRef size As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_record_get_utf8_string Lib "libevtx.so.1" (ByVal record As IntPtr, ByVal index As Integer, ByVal buffer As Byte(), ByVal size As IntPtr, ByRef err As IntPtr) As Integer
        Private Declare Function libevtx_error_sprint Lib "libevtx.so.1" (ByVal err As IntPtr, ByVal buffer As Byte(), ByVal size As IntPtr) As Integer
        Private Declare Sub libevtx_error_free Lib "libevtx.so.1" (ByRef err As IntPtr)

        Private Delegate Function SizeGetter(ByVal record As IntPtr, ByRef size As IntPtr, ByRef err As IntPtr) As Integer
        Private Delegate Function TextGetter(ByVal record As IntPtr, ByVal buffer As Byte(), ByVal size As IntPtr, ByRef err As IntPtr) As Integer

        Public Function Read(ByVal filename As String) As List(Of EventRecord)
            Dim records As New List(Of EventRecord)
            Dim file As IntPtr = IntPtr.Zero
            Dim err As IntPtr = IntPtr.Zero
            ' The native library sees the path as it is, so a Windows separator is turned into this
            ' machine's own.
            Dim strPath As String = filename.Replace("\"c, Path.DirectorySeparatorChar)
            Check(libevtx_file_initialize(file, err), err, filename)
            Try
                Check(libevtx_file_open(file, strPath, 1, err), err, filename)
                Dim intCount As Integer
                Check(libevtx_file_get_number_of_records(file, intCount, err), err, filename)
                For i As Integer = 0 To intCount - 1
                    Dim record As IntPtr = IntPtr.Zero
                    Check(libevtx_file_get_record_by_index(file, i, record, err), err, filename)
                    Try
                        records.Add(ReadRecord(record, filename))
                    Finally
                        libevtx_record_free(record, err)
                    End Try
                Next
                libevtx_file_close(file, err)
            Finally
                libevtx_file_free(file, err)
            End Try
            Return records
        End Function

        Private Function ReadRecord(ByVal record As IntPtr, ByVal filename As String) As EventRecord
            Dim err As IntPtr = IntPtr.Zero
            Dim rec As New EventRecord
            Dim lngTime As Long
            Dim intId As UInteger
            Dim bytLevel As Byte
            Check(libevtx_record_get_written_time(record, lngTime, err), err, filename)
            ' TimeGenerated is filled from the record's written time and then turned to local
            ' time, while Log Parser's EVT input keeps the generated time and the written time as
            ' two separate fields.
            rec.TimeGenerated = DateTime.FromFileTimeUtc(lngTime).ToLocalTime()
            Check(libevtx_record_get_event_identifier(record, intId, err), err, filename)
            rec.EventID = CInt(intId And &HFFFF)
            If libevtx_record_get_event_level(record, bytLevel, err) <> 1 Then ClearError(err)
            ' Levels 1 (critical) and 2 are errors, 3 warnings; anything else is information.
            Select Case bytLevel
                Case 1, 2
                    rec.EventType = 1
                Case 3
                    rec.EventType = 2
                ' Level 0 and a level that could not be read also land here, so this stub gives
                ' only the types 1, 2 and 4, never the audit types 8 and 16 that Log Parser's
                ' EventType can hold.
                Case Else
                    rec.EventType = 4
            End Select
            rec.SourceName = GetText(record, AddressOf libevtx_record_get_utf8_source_name_size, AddressOf libevtx_record_get_utf8_source_name)
            rec.ComputerName = GetText(record, AddressOf libevtx_record_get_utf8_computer_name_size, AddressOf libevtx_record_get_utf8_computer_name)
            Dim strings As New List(Of String)
            Dim intStrings As Integer
            If libevtx_record_get_number_of_strings(record, intStrings, err) <> 1 Then
                ClearError(err)
                intStrings = 0
            End If
            For i As Integer = 0 To intStrings - 1
                Dim index As Integer = i
                strings.Add(GetText(record,
                    Function(r As IntPtr, ByRef size As IntPtr, ByRef e As IntPtr) libevtx_record_get_utf8_string_size(r, index, size, e),
                    Function(r As IntPtr, buffer As Byte(), size As IntPtr, ByRef e As IntPtr) libevtx_record_get_utf8_string(r, index, buffer, size, e)))
            Next
            ' There are no message files here, so the message is made of the insertion strings.
            rec.Message = String.Join(" ", strings)
            rec.Strings = String.Join("|", strings)
            Return rec
        End Function

        Private Function GetText(ByVal record As IntPtr, ByVal getSize As SizeGetter, ByVal readText As TextGetter) As String
            Dim err As IntPtr = IntPtr.Zero
            Dim size As IntPtr
            If getSize(record, size, err) <> 1 OrElse size.ToInt64() = 0 Then
                ClearError(err)
                Return ""
            End If
            Dim buffer(CInt(size.ToInt64()) - 1) As Byte
            If readText(record, buffer, size, err) <> 1 Then
                ClearError(err)
                Return ""
            End If
            Return Encoding.UTF8.GetString(buffer, 0, buffer.Length - 1)
        End Function

        Private Sub Check(ByVal result As Integer, ByRef err As IntPtr, ByVal filename As String)
            If result = 1 Then Return
            Dim strMessage As String = "Error opening " & filename
            If err <> IntPtr.Zero Then
                Dim buffer(1023) As Byte
                libevtx_error_sprint(err, buffer, New IntPtr(buffer.Length))
                strMessage &= ": " & Encoding.UTF8.GetString(buffer).TrimEnd(ChrW(0))
                libevtx_error_free(err)
            End If
            Throw New IOException(strMessage)
        End Sub

        Private Sub ClearError(ByRef err As IntPtr)
            If err <> IntPtr.Zero Then libevtx_error_free(err)
            err = IntPtr.Zero
        End Sub

    End Module

End Namespace
