''' <summary>
''' Holds a set of Font objects that are created once in the constructor and exposed as public
''' fields. The named fonts are built by GetNewFont, which falls back to Arial 8 Regular when a font
''' cannot be created, so those fields are not Nothing after construction. The Combo fonts follow
''' Control.DefaultFont instead of a fixed family. Release follows the IDisposable pattern: Dispose
''' calls Dispose(True), which disposes fonts and sets their fields to Nothing.
''' </summary>
Public Class bsFonts
    Implements IDisposable

    ''' <summary>
    ''' Trebuchet MS fonts at 8, 10 and 16 points, in regular, bold and bold underlined styles.
    ''' </summary>
    Public FnMsTrebuchet8 As Font
    Public FnMsTrebuchet8Bold As Font
    Public FnMsTrebuchet10Bold As Font
    Public FnMsTrebuchet10 As Font
    Public FnMsTrebuchet10Bold_UnderLine As Font
    Public FnMsTrebuchet16Bold As Font

    ''' <summary>
    ''' Arial fonts; the fields with 825 in their names use 8.25 points.
    ''' </summary>
    Public FnArial8 As Font
    Public FnArial8Bold As Font
    Public FnArial825 As Font
    Public FnArial10 As Font
    Public FnArial10Bold As Font
    Public FnArial16Bold As Font
    Public FnArial14Bold As Font
    Public FnArial14 As Font

    ''' <summary>
    ''' Courier New fonts from 8 to 16 points.
    ''' </summary>
    Public FnCourier8Bold As Font
    Public FnCourier9 As Font
    Public FnCourier10 As Font
    Public FnCourier10Bold As Font
    Public FnCourier12 As Font
    Public FnCourier12Bold As Font
    Public FnCourier16Bold As Font

    ''' <summary>
    ''' MS Sans Serif fonts at 6.75 and 8.25 points.
    ''' </summary>
    Public FnMsSansSerif6 As Font
    Public FnMsSansSerif825 As Font
    Public FnMsSansSerif825Bold As Font

    Public FnTahoma825 As Font

    Public FnTimesNewRoman12 As Font

    Public FnWingdings14Bold As Font

    ''' <summary>
    ''' Fonts based on the default control font, in regular, bold and strikeout styles.
    ''' </summary>
    Public FnCombo As Font
    Public FnComboBold As Font
    Public FnComboCrossed As Font

    ''' <summary>
    ''' Sizes are in points, which is the default unit of the Font constructor used here. Order
    ''' matters only for FnComboBold, which copies its family and size from FnCombo.
    ''' </summary>
    Public Sub New()
        FnMsTrebuchet8 = GetNewFont("Trebuchet MS", 8, FontStyle.Regular)
        FnMsTrebuchet8Bold = GetNewFont("Trebuchet MS", 8, FontStyle.Bold)
        FnMsTrebuchet10Bold = GetNewFont("Trebuchet MS", 10, FontStyle.Bold)
        FnMsTrebuchet10 = GetNewFont("Trebuchet MS", 10, FontStyle.Regular)
        FnMsTrebuchet10Bold_UnderLine = GetNewFont("Trebuchet MS", 10, FontStyle.Bold Or FontStyle.Underline)
        FnMsTrebuchet16Bold = GetNewFont("Trebuchet MS", 16, FontStyle.Bold)

        FnArial8 = GetNewFont("Arial", 8, FontStyle.Regular)
        FnArial8Bold = GetNewFont("Arial", 8, FontStyle.Bold)
        FnArial825 = GetNewFont("Arial", 8.25, FontStyle.Regular)
        FnArial10 = GetNewFont("Arial", 10, FontStyle.Regular)
        FnArial10Bold = GetNewFont("Arial", 10, FontStyle.Bold)
        FnArial16Bold = GetNewFont("Arial", 16, FontStyle.Bold)
        FnArial14Bold = GetNewFont("Arial", 14, FontStyle.Bold)
        FnArial14 = GetNewFont("Arial", 14, FontStyle.Regular)

        FnCourier8Bold = GetNewFont("Courier New", 8, FontStyle.Bold)
        FnCourier9 = GetNewFont("Courier New", 9, FontStyle.Regular)
        FnCourier10 = GetNewFont("Courier New", 10, FontStyle.Regular)
        FnCourier10Bold = GetNewFont("Courier New", 10, FontStyle.Bold)
        FnCourier12 = GetNewFont("Courier New", 12, FontStyle.Regular)
        FnCourier12Bold = GetNewFont("Courier New", 12, FontStyle.Bold)
        FnCourier16Bold = GetNewFont("Courier New", 16, FontStyle.Bold)

        FnMsSansSerif6 = GetNewFont("Ms Sans Serif", 6.75, FontStyle.Regular)
        FnMsSansSerif825 = GetNewFont("Ms Sans Serif", 8.25, FontStyle.Regular)
        FnMsSansSerif825Bold = GetNewFont("Ms Sans Serif", 8.25, FontStyle.Bold)

        FnTahoma825 = GetNewFont("Tahoma", 8.25, FontStyle.Regular)

        FnTimesNewRoman12 = GetNewFont("Times New Roman", 12, fontstyle.Regular)

        FnWingdings14Bold = GetNewFont("Wingdings", 14, FontStyle.Bold)

        ' Control.DefaultFont is read at construction, so these three use the default family and
        ' size of that moment rather than a fixed name.
        FnCombo = New Font(Control.DefaultFont.FontFamily, Control.DefaultFont.Size, FontStyle.Regular)
        FnComboBold = New Font(FnCombo.FontFamily, FnCombo.Size, FontStyle.Bold)
        FnComboCrossed = New Font(Control.DefaultFont.FontFamily, Control.DefaultFont.Size, FontStyle.Strikeout)
    End Sub

    ''' <summary>
    ''' Font creation failures are caught and reported through Main.ShowError with the exception
    ''' text, and Arial 8 Regular is used instead. A missing font therefore does not stop the
    ''' constructor, but the caller cannot tell a fallback from the requested font.
    ''' </summary>
    Private Function GetNewFont(ByVal FontName As String, ByVal FontSize As Single, ByVal FontSt As FontStyle) As Font
        Dim oFont As Font = Nothing
        Try
            oFont = New Font(FontName, FontSize, FontSt)
        Catch ex As Exception
            Main.ShowError("Er390:" & Chr(13) & ex.ToString)
            oFont = New Font("Arial", 8, FontStyle.Regular)
        End Try
        Return oFont
    End Function

    ''' <summary>
    ''' Public entry of the dispose pattern: it releases the fonts through Dispose(True), then tells
    ''' the garbage collector not to finalize this object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' With disposing True the fonts below are released; with False nothing is done. Each field is
    ''' checked for Nothing and cleared after disposal, so a second Dispose call skips fonts that
    ''' were already released. Derived classes can override this to release more resources.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If FnMsTrebuchet8 IsNot Nothing Then
                FnMsTrebuchet8.Dispose()
                FnMsTrebuchet8 = Nothing
            End If
            If FnMsTrebuchet8Bold IsNot Nothing Then
                FnMsTrebuchet8Bold.Dispose()
                FnMsTrebuchet8Bold = Nothing
            End If
            If FnMsTrebuchet10Bold IsNot Nothing Then
                FnMsTrebuchet10Bold.Dispose()
                FnMsTrebuchet10Bold = Nothing
            End If
            If FnMsTrebuchet10 IsNot Nothing Then
                FnMsTrebuchet10.Dispose()
                FnMsTrebuchet10 = Nothing
            End If
            If FnMsTrebuchet16Bold IsNot Nothing Then
                FnMsTrebuchet16Bold.Dispose()
                FnMsTrebuchet16Bold = Nothing
            End If

            If FnArial8 IsNot Nothing Then
                FnArial8.Dispose()
                FnArial8 = Nothing
            End If
            If FnArial8Bold IsNot Nothing Then
                FnArial8Bold.Dispose()
                FnArial8Bold = Nothing
            End If
            If FnArial825 IsNot Nothing Then
                FnArial825.Dispose()
                FnArial825 = Nothing
            End If
            If FnArial10Bold IsNot Nothing Then
                FnArial10Bold.Dispose()
                FnArial10Bold = Nothing
            End If
            If FnArial16Bold IsNot Nothing Then
                FnArial16Bold.Dispose()
                FnArial16Bold = Nothing
            End If

            If FnCourier9 IsNot Nothing Then
                FnCourier9.Dispose()
                FnCourier9 = Nothing
            End If
            If FnCourier10 IsNot Nothing Then
                FnCourier10.Dispose()
                FnCourier10 = Nothing
            End If
            If FnCourier10Bold IsNot Nothing Then
                FnCourier10Bold.Dispose()
                FnCourier10Bold = Nothing
            End If
            If FnCourier12 IsNot Nothing Then
                FnCourier12.Dispose()
                FnCourier12 = Nothing
            End If
            If FnCourier12Bold IsNot Nothing Then
                FnCourier12Bold.Dispose()
                FnCourier12Bold = Nothing
            End If
            If FnCourier16Bold IsNot Nothing Then
                FnCourier16Bold.Dispose()
                FnCourier16Bold = Nothing
            End If

            If FnMsSansSerif6 IsNot Nothing Then
                FnMsSansSerif6.Dispose()
                FnMsSansSerif6 = Nothing
            End If
            If FnMsSansSerif825 IsNot Nothing Then
                FnMsSansSerif825.Dispose()
                FnMsSansSerif825 = Nothing
            End If
            If FnMsSansSerif825Bold IsNot Nothing Then
                FnMsSansSerif825Bold.Dispose()
                FnMsSansSerif825Bold = Nothing
            End If

            If FnTahoma825 IsNot Nothing Then
                FnTahoma825.Dispose()
                FnTahoma825 = Nothing
            End If

            If FnTimesNewRoman12 IsNot Nothing Then
                FnTimesNewRoman12.Dispose()
                FnTimesNewRoman12 = Nothing
            End If

            If FnWingdings14Bold IsNot Nothing Then
                FnWingdings14Bold.Dispose()
                FnWingdings14Bold = Nothing
            End If

            ' FnComboBold is a separate Font object from FnCombo, so each is disposed on its own.
            If FnCombo IsNot Nothing Then
                FnCombo.Dispose()
                FnCombo = Nothing
            End If
            If FnComboBold IsNot Nothing Then
                FnComboBold.Dispose()
                FnComboBold = Nothing
            End If
            If FnComboCrossed IsNot Nothing Then
                FnComboCrossed.Dispose()
                FnComboCrossed = Nothing
            End If
        End If
    End Sub

End Class
