' Stand-in for the Windows shell's automation object (Shell32.Shell, ProgId "Shell.Application"):
' minimizing the windows and listing the shell's browser windows.
Imports System.Windows.Forms

Namespace Shell32

    <Global.System.Runtime.InteropServices.ProgId("Shell.Application")>
    Public Class Shell
        ''' <summary>Minimizes every window this program shows.</summary>
        Public Sub MinimizeAll()
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
                f.WindowState = FormWindowState.Minimized
            Next
        End Sub

        ''' <summary>The open Explorer and Internet Explorer windows: this machine runs none.</summary>
        Public Function Windows() As Object
            Return New List(Of Object)
        End Function
    End Class

End Namespace
