Imports HundredMilesSoftware.UltraID3Lib

''' <summary>
''' Reads an MP3 file's tags and prints them. Field=Value arguments after the path (Artist, Title,
''' Album, Year, Comments, Genre, TrackNum) are set and written first, and the file is read again.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: UltraID3Example file.mp3 [Field=Value ...]")
            ' Exit code 2 marks a usage error, here and for an unknown field name. A caught
            ' library exception returns 1, and success returns 0.
            Return 2
        End If

        Try
            Dim tags As New UltraID3()
            tags.Read(args(0))

            If args.Length > 1 Then
                For Each assignment As String In args.Skip(1)
                    ' The limit of 2 keeps any later "=" inside the value, so "Title=A=B" sets the
                    ' title to "A=B".
                    Dim parts As String() = assignment.Split(New Char() {"="c}, 2)
                    Select Case parts(0)
                        Case "Artist" : tags.Artist = parts(1)
                        Case "Title" : tags.Title = parts(1)
                        Case "Album" : tags.Album = parts(1)
                        Case "Year" : tags.SetYear(parts(1))
                        Case "Comments" : tags.Comments = parts(1)
                        Case "Genre" : tags.Genre = parts(1)
                        Case "TrackNum" : tags.SetTrackNum(parts(1))
                        ' Returning here skips Write, so fields assigned by earlier arguments
                        ' never reach the file.
                        Case Else
                            Console.Error.WriteLine("unknown field: " & parts(0))
                            Return 2
                    End Select
                Next
                tags.Write()
                ' A fresh instance rereads the file, so the output shows what was written rather
                ' than the values held in memory.
                tags = New UltraID3()
                tags.Read(args(0))
            End If

            Console.Write(tags.ToString())
            ' Problems the library recorded while reading are printed after the tags and do not
            ' change the exit code.
            For Each problem As ID3MetaDataException In tags.GetExceptions()
                Console.WriteLine("{0}: {1}", problem.ExceptionLevel, problem.Message)
            Next
        Catch problem As UltraID3Exception
            Console.Error.WriteLine("{0}: {1}", problem.GetType().Name, problem.Message)
            Return 1
        End Try
        Return 0
    End Function

End Module
