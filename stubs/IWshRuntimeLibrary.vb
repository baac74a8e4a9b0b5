' Stand-in for IWshRuntimeLibrary, the Windows Script Host object model: WshShell.CreateShortcut with a
' shortcut that Save writes as a shell link (.lnk) file, and WshNetwork (ProgId "WScript.Network")
' whose EnumNetworkDrives lists this machine's network mounts.
Imports System.Text

Namespace IWshRuntimeLibrary

    Public Interface IWshShortcut
        Property TargetPath As String
        Property WindowStyle As Integer
        Property Description As String
        Property WorkingDirectory As String
        Sub Save()
    End Interface

    Public Class WshShell
        Public Function CreateShortcut(ByVal PathLink As String) As Object
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly strFullName As String

        Public Sub New(ByVal fullName As String)
            strFullName = fullName
        End Sub

        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
        Public Property WindowStyle As Integer = 1 Implements IWshShortcut.WindowStyle
        Public Property Description As String = "" Implements IWshShortcut.Description
        Public Property WorkingDirectory As String = "" Implements IWshShortcut.WorkingDirectory

        ''' <summary>
        ''' Writes a shell link: the 76-byte header, then the name, relative path and working
        ''' directory strings (counted UTF-16), the target standing in the relative path.
        ''' </summary>
        Public Sub Save() Implements IWshShortcut.Save
            Const HasName As Integer = &H4, HasRelativePath As Integer = &H8, HasWorkingDir As Integer = &H10, IsUnicode As Integer = &H80
            Using w As New BinaryWriter(File.Create(strFullName))
                w.Write(&H4C)
                w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
                w.Write(HasName Or HasRelativePath Or HasWorkingDir Or IsUnicode)
                w.Write(If(Directory.Exists(TargetPath), &H10, &H20))
                w.Write(New Byte(23) {})
                w.Write(0)
                w.Write(0)
                w.Write(WindowStyle)
                w.Write(New Byte(11) {})
                For Each s As String In New String() {Description, TargetPath, WorkingDirectory}
                    w.Write(CShort(s.Length))
                    w.Write(Encoding.Unicode.GetBytes(s))
                Next
            End Using
        End Sub
    End Class

    <ProgId("WScript.Network")>
    Public Class WshNetwork
        ''' <summary>
        ''' One flat list of pairs: a mount point at each even index and its remote share, as a UNC
        ''' path, at the odd index after it.
        ''' </summary>
        Public Function EnumNetworkDrives() As WshCollection
            Dim items As New List(Of String)
            If File.Exists("/proc/mounts") Then
                For Each line As String In File.ReadAllLines("/proc/mounts")
                    Dim f() As String = line.Split(" "c)
                    If f.Length > 2 AndAlso (f(2).StartsWith("cifs") OrElse f(2).StartsWith("smb") OrElse f(2).StartsWith("nfs")) Then
                        items.Add(Unescape(f(1)))
                        items.Add("\\" & Unescape(f(0)).TrimStart("/"c).Replace(":/", "/").Replace("/"c, "\"c))
                    End If
                Next
            End If
            Return New WshCollection(items)
        End Function

        ' /proc/mounts writes a space in a path as \040.
        Private Shared Function Unescape(ByVal s As String) As String
            Return s.Replace("\040", " ").Replace("\011", vbTab)
        End Function
    End Class

    Public Class WshCollection
        Private ReadOnly list As List(Of String)

        Public Sub New(ByVal items As List(Of String))
            list = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As String
            Get
                Return list(index)
            End Get
        End Property
    End Class

End Namespace
