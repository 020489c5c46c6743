' Stand-in for the Windows Script Runtime's FileSystemObject (Scripting.FileSystemObject), made by
' CreateObject("Scripting.FileSystemObject"): its drives and their volume serial numbers.
Imports System.IO

Namespace Scripting

    <Global.System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        ''' <summary>The drive with that letter (or root); where there are no drive letters, the system's root drive.</summary>
        Public ReadOnly Property Drives(Key As String) As Drive
            Get
                Dim root = If(Key.Length = 1 AndAlso Char.IsLetter(Key(0)), Key & ":\", Key)
                Dim all = DriveInfo.GetDrives()
                Return New Drive(If(all.FirstOrDefault(Function(d) String.Equals(d.Name, root, StringComparison.OrdinalIgnoreCase)), New DriveInfo(Path.GetPathRoot(Environment.SystemDirectory & Path.DirectorySeparatorChar))))
            End Get
        End Property
    End Class

    Public Class Drive
        Private ReadOnly _d As DriveInfo

        Friend Sub New(d As DriveInfo)
            _d = d
        End Sub

        ''' <summary>A 32-bit number worked out from the volume (name, file system, label and size).</summary>
        Public ReadOnly Property SerialNumber As Integer
            Get
                Dim h = &H811C9DC5UI
                For Each c In _d.Name & "|" & _d.DriveFormat & "|" & _d.VolumeLabel & "|" & _d.TotalSize
                    h = CUInt(((h Xor AscW(c)) * 16777619UL) And &HFFFFFFFFUL)
                Next
                Return BitConverter.ToInt32(BitConverter.GetBytes(h), 0)
            End Get
        End Property
    End Class

End Namespace
