Imports System.IO
Imports System.Reflection

''' <summary>
''' The program's own embedded files (icons, pictures, XML tables, PDF forms). Each is embedded
''' under the name the code asks for (its LogicalName), and is found by that name without case.
''' </summary>
Friend Class ResourceManager

    Private ReadOnly oAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
    Private ReadOnly aNames As String() = oAssembly.GetManifestResourceNames()

    ''' <summary>
    ''' The embedded file as a stream, or Nothing when there is none by that name.
    ''' </summary>
    Friend Function GetFileAsStream(ByVal sName As String) As Stream
        For Each sResName As String In aNames
            If String.Compare(sResName, sName, True) = 0 Then Return oAssembly.GetManifestResourceStream(sResName)
        Next
        Main.mse("Resource not found: " & sName)
        Return Nothing
    End Function

    ''' <summary>
    ''' The embedded picture as an Image (an icon as its bitmap), or Nothing when there is none.
    ''' </summary>
    Friend Function GetImage(ByVal sName As String) As Image
        Dim oStream As Stream = GetFileAsStream(sName)
        If oStream Is Nothing Then Return Nothing
        ' GDI+ reads the picture from its stream while it lives, so it gets a stream of its own.
        Dim oMemory As New MemoryStream()
        Using oStream
            oStream.CopyTo(oMemory)
        End Using
        oMemory.Position = 0
        If sName.EndsWith(".ICO", StringComparison.OrdinalIgnoreCase) Then
            ' An icon whose frames GDI+'s Icon cannot read (e.g. PNG frames) is read as an image.
            Try
                Using oIcon As New Icon(oMemory)
                    Return oIcon.ToBitmap()
                End Using
            Catch ex As ArgumentException
                oMemory.Position = 0
            End Try
        End If
        Return Image.FromStream(oMemory)
    End Function

End Class
