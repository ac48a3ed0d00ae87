' Provides a uniquely named scratch folder under the system temp path. The constructor picks a
' GUID name not yet taken and creates it, Close empties and removes it, and CloseAll recursively
' clears the whole temp path. The widening conversion lets an instance stand wherever a path
' string is expected. File and folder errors are swallowed, so cleanup moves on past locked items.
Imports System.IO

Namespace myLib

    Friend Class TmpPath

#Disable Warning IDE1006 ' Naming Styles
        Property cs As String
#Enable Warning IDE1006 ' Naming Styles
        Public Sub New()
            MyBase.New()

            cs = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
            ' A new GUID is drawn until no file or folder has the name, so an existing entry is
            ' never reused.
            While Directory.Exists(cs) Or File.Exists(cs)
                cs = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
            End While

            Try
                Directory.CreateDirectory(cs)
            Catch
            End Try

        End Sub

        ' löschen, was sich in \Temp\{GUID} befindet und dann \Temp\{GUID}, selbst löschen
        Public Sub Close()
            Try
                For Each fle As String In Directory.GetFiles(cs)

                    Try
                        ' Clearing attributes first lets read-only files be deleted.
                        File.SetAttributes(fle, FileAttributes.Normal)
                        File.Delete(fle)

                    Catch
                    End Try
                Next
                ' This delete is not recursive, so it succeeds only if no subfolder is left;
                ' otherwise the error is swallowed.
                Directory.Delete(cs)

            Catch
            End Try
        End Sub

        ' und "Temp selbst" aufräumen
        Public Sub CloseAll()
            DeleteFilesFromFolder(Path.GetTempPath)
        End Sub

        Private Sub DeleteFilesFromFolder(ByVal cFolder As String)
            If Directory.Exists(cFolder) Then
                For Each filePath In Directory.GetFiles(cFolder)

                    Try
                        File.SetAttributes(filePath, FileAttributes.Normal)
                        File.Delete(filePath)

                    Catch
                    End Try
                Next

                ' Subfolders are emptied depth-first, so each folder is empty by the time its own
                ' Directory.Delete runs.
                For Each subCartellaPath In Directory.GetDirectories(cFolder)
                    DeleteFilesFromFolder(subCartellaPath)
                Next subCartellaPath

                Try
                    Directory.Delete(cFolder)
                Catch

                End Try

            End If
        End Sub

        Public Shared Widening Operator CType(val As TmpPath) As String
            Return val.cs
        End Operator

    End Class
End Namespace
