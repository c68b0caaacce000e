' Stand-in for Shell32 ("Microsoft Shell Controls And Automation", reached by COM on Windows), written
' for this project. Only what the UnZip routines of frmImportXML, Master_Statistic and Master_Tariff call:
' Shell.NameSpace(path) gives a Folder, the Items of a zip's Folder are the zip's entries, and
' Folder.CopyHere(items, options) extracts them into that Folder for real (System.IO.Compression).
' Existing files are overwritten; options (4 = no progress dialog) change nothing here.
Imports System.IO
Imports System.IO.Compression

Namespace Shell32

    Public Class Shell
        ''' <summary>The folder or zip at vDir, or Nothing when there is none.</summary>
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            Dim p As String = CStr(vDir)
            If Directory.Exists(p) OrElse File.Exists(p) Then Return New Folder(p)
            Return Nothing
        End Function
    End Class

    ''' <summary>The COM class behind Shell; callers write New Shell32.ShellClass.</summary>
    Public Class ShellClass
        Inherits Shell
    End Class

    Public Class Folder
        Private ReadOnly _path As String

        Friend Sub New(ByVal path As String)
            _path = path
        End Sub

        Public Function Items() As FolderItems
            Return New FolderItems(_path)
        End Function

        ''' <summary>Extracts the zip entries in vItem (a FolderItems) into this folder.</summary>
        Public Sub CopyHere(ByVal vItem As Object, Optional ByVal vOptions As Object = Nothing)
            Dim src As FolderItems = vItem
            Using zip As ZipArchive = ZipFile.OpenRead(src.ZipPath)
                For Each entry As ZipArchiveEntry In zip.Entries
                    Dim target As String = Path.Combine(_path, entry.FullName)
                    If entry.Name = "" Then
                        Directory.CreateDirectory(target)
                    Else
                        Directory.CreateDirectory(Path.GetDirectoryName(target))
                        entry.ExtractToFile(target, True)
                    End If
                Next
            End Using
        End Sub
    End Class

    ''' <summary>The entries of the zip a Folder stands for.</summary>
    Public Class FolderItems
        Friend ReadOnly ZipPath As String

        Friend Sub New(ByVal zipPath As String)
            Me.ZipPath = zipPath
        End Sub
    End Class

End Namespace

' frmImportXML.ReadDeclaration.vb has "Imports Interop.Shell32" (Interop.Shell32 is the interop assembly's name on
' Windows). Without this namespace that line binds to the Friend class Interop of System.dll and fails.
Namespace Interop.Shell32
    Friend Module Placeholder
    End Module
End Namespace
