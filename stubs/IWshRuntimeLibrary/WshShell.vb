' Stand-in for the Windows Script Host object library (IWshRuntimeLibrary): only the shortcut
' members that mdlStartUp.CreateShortCuts calls. Save writes the link file holding its target path
' as text.
Namespace IWshRuntimeLibrary

    Public Interface IWshShortcut
        Property TargetPath As String
        Sub Save()
    End Interface

    Public Class WshShellClass
        Public Function CreateShortcut(ByVal PathLink As String) As IWshShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Friend Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly strPathLink As String

        Public Sub New(ByVal PathLink As String)
            strPathLink = PathLink
        End Sub

        Public Property TargetPath As String Implements IWshShortcut.TargetPath

        Public Sub Save() Implements IWshShortcut.Save
            System.IO.File.WriteAllText(strPathLink, TargetPath)
        End Sub
    End Class

End Namespace
