' Reports a file as in use when it exists but cannot be opened exclusively for read-write,
' counting any open failure as in use.
Imports System.Windows.Forms
Imports System

Public Module Utilities

    Public Function FileInUse(ByVal sFile As String) As Boolean

        ' A missing path returns False.
        If IO.File.Exists(sFile) Then
            Try
                Dim f As Short
                f = FreeFile()
                FileOpen(f, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(f)
            Catch
                Return True
            End Try
        End If

        Return False

    End Function

End Module
