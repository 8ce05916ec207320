' Stand-in for Windows Script Host's object model (COM, not to be had here), with only the members
' that Form1 calls. A shortcut file here is this stand-in's own plain text, not a Windows .lnk file:
' a comment line, then one Name=value line a property.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace IWshRuntimeLibrary
    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    <ProgId("WScript.Shell")>
    Public Class IWshShell_Class
        Implements WshShell

        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements WshShell.CreateShortcut
            Return New IWshShortcut(PathLink)
        End Function

        Public Function ExpandEnvironmentStrings(ByVal Src As String) As String
            Return Environment.ExpandEnvironmentVariables(Src)
        End Function

        Public Function SpecialFolders(ByVal Name As String) As String
            Return Environment.GetFolderPath(CType([Enum].Parse(GetType(Environment.SpecialFolder), Name), Environment.SpecialFolder))
        End Function
    End Class

    Public Class IWshShortcut
        Public TargetPath As String = ""
        Public WorkingDirectory As String = ""
        Public IconLocation As String = ""
        Public Description As String = ""
        Private ReadOnly FullName As String

        Public Sub New(ByVal PathLink As String)
            FullName = PathLink
            If Not File.Exists(PathLink) Then Return
            For Each line As String In File.ReadAllLines(PathLink)
                Dim parts() As String = line.Split({"="c}, 2)
                Select Case parts(0)
                    Case "TargetPath" : TargetPath = parts(1)
                    Case "WorkingDirectory" : WorkingDirectory = parts(1)
                    Case "IconLocation" : IconLocation = parts(1)
                    Case "Description" : Description = parts(1)
                End Select
            Next
        End Sub

        Public Sub Save()
            File.WriteAllLines(FullName, {"# Shortcut file of the Windows Script Host stand-in (stubs/): one Name=value line a property",
                "TargetPath=" & TargetPath, "WorkingDirectory=" & WorkingDirectory,
                "IconLocation=" & IconLocation, "Description=" & Description})
        End Sub
    End Class
End Namespace
