' Holds the report's drawing primitives and paging state. RepSysBox, RepSysImage and RepSysLine
' store rectangle coordinates with a brush, image or pen. RepSysPage gathers these in untyped
' ArrayLists through its Add methods. Each constructor adds the RepDisp offsets to its
' coordinates, so the stored values are already displaced; for example, nX1 = 10 with RepDispX1 =
' 5 is stored as 15. RepSysInfo carries the page count, current page and zoom that the preview
' form and the report share.
Imports System.Drawing.Printing
Imports System.Drawing.Text


Public Class RepSysBox
    ''' <summary>
    ''' Each coordinate gets its own offset, X1 from RepDispX1 and X2 from RepDispX2, so the box can
    ''' move or change size.
    ''' </summary>
    Sub New(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, nBrush As Brush)
        X1 = nX1 + RepDispX1
        X2 = nX2 + RepDispX2
        Y1 = nY1 + RepDispY1
        Y2 = nY2 + RepDispY2
        Brush = nBrush
    End Sub

    Public X1 As Integer
    Public X2 As Integer
    Public Y1 As Integer
    Public Y2 As Integer

    Public Brush As Brush


End Class

Public Class RepSysImage
    ''' <summary>
    ''' The unscaled form stores only the top-left corner, with X2 and Y2 left at 0 and IsScalled
    ''' False.
    ''' </summary>
    Sub New(nX1 As Integer, nY1 As Integer, oImage As Image)
        X1 = nX1 + RepDispX1
        Y1 = nY1 + RepDispY1
        MyImage = oImage
        IsScalled = False
    End Sub

    ''' <summary>
    ''' The four-coordinate form sets IsScalled True so a reader knows to fit the image into the
    ''' X1..X2, Y1..Y2 rectangle.
    ''' </summary>
    Sub New(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, oImage As Image)
        X1 = nX1 + RepDispX1
        X2 = nX2 + RepDispX2
        Y1 = nY1 + RepDispY1
        Y2 = nY2 + RepDispY2
        MyImage = oImage
        IsScalled = True
    End Sub

    Public X1 As Integer
    Public Y1 As Integer

    Public X2 As Integer
    Public Y2 As Integer

    Public MyImage As Image
    Public IsScalled As Boolean = False

End Class

Public Class RepSysInfo
    ''' <summary>
    ''' Counts start at zero, and CurrentZoom stays Nothing until a caller sets it, as the preview
    ''' form does.
    ''' </summary>
    Sub New()
        PagesCount = 0
        FirstPageNumber = 0
        CurrentPageNumber = 0
    End Sub

    Public Property PagesCount As Integer
    Public Property FirstPageNumber As Integer
    Public Property CurrentPageNumber As Integer
    Public Property CurrentZoom As String


End Class

Public Class RepSysLine
    Sub New(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, nPen As Pen)
        X1 = nX1 + RepDispX1
        X2 = nX2 + RepDispX2
        Y1 = nY1 + RepDispY1
        Y2 = nY2 + RepDispY2
        Pen = nPen
        ' A missing pen is still stored after mse is called, so the line object is created with
        ' Pen = Nothing.
        If nPen Is Nothing Then
            mse("Pen empty")
        End If
    End Sub

    Public X1 As Integer
    Public X2 As Integer
    Public Y1 As Integer
    Public Y2 As Integer

    Public Pen As Pen


End Class

Public Class RepSysPage
    ''' <summary>
    ''' The lists exist from construction, so the Add methods work at once. They are untyped, so
    ''' readers must cast items back to RepSysText, RepSysLine and the other primitive types.
    ''' </summary>
    Public Sub New()
        Texts = New ArrayList
        Lines = New ArrayList
        Boxes = New ArrayList
        Images = New ArrayList
        PageNumber = 0
        SubPageNumber = 0
        PagesCount = 0
        SubPagesCount = 0
    End Sub

    Public Sub AddText(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, cText As String, cAlign As String, oFont As Font)
        Dim oRepSysText As New RepSysText(nX1, nX2, nY1, nY2, cText, cAlign, oFont)
        Texts.Add(oRepSysText)
    End Sub

    Public Sub AddLine(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, nPen As Pen)
        Dim oRepSysLine As New RepSysLine(nX1, nX2, nY1, nY2, nPen)
        Lines.Add(oRepSysLine)
    End Sub

    Public Sub AddBox(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, nBrush As Brush)
        Dim oRepSysBox As New RepSysBox(nX1, nX2, nY1, nY2, nBrush)
        Boxes.Add(oRepSysBox)
    End Sub

    Public Sub AddImage(nX1 As Integer, nY1 As Integer, oImage As Image)
        Dim oRepSysImage As New RepSysImage(nX1, nY1, oImage)
        Images.Add(oRepSysImage)
    End Sub

    ''' <summary>
    ''' Scaled and unscaled images share the Images list and are told apart only by IsScalled.
    ''' </summary>
    Public Sub AddImageScalled(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, oImage As Image)
        Dim oRepSysImage As New RepSysImage(nX1, nX2, nY1, nY2, oImage)
        Images.Add(oRepSysImage)
    End Sub


    Public Texts As ArrayList
    Public Lines As ArrayList
    Public Boxes As ArrayList
    Public Images As ArrayList

    ''' <summary>
    ''' Page and sub-page numbers stay 0 until a caller assigns them, because nothing here sets
    ''' them.
    ''' </summary>
    Public PageNumber As Integer
    Public PagesCount As Integer
    Public SubPageNumber As Integer
    Public SubPagesCount As Integer

    Public LastNamePat As String
    Public PatLastName As String
    Public PatFirstName As String

End Class
