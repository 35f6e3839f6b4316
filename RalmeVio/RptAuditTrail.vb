''' <summary>
''' Builds the audit trail report through RepSys: fetches rows for the period, lays them out
''' page by page, then opens a preview.
''' </summary>
Public Class RptAuditTrail
    Implements IDisposable

    Private Params As RptParams    ' ссылка на параметры отчета для быстрого доступа
    Private RepSys As RepSys    ' класс для печати через Word

    Private CurPage As Integer = 0      ' счетчик страниц
    Private CurY As Integer = 0         ' координата Y печати (1/72 дюйма)

    Private LnX1 As Integer ' координата X левой границы столбцов
    Private LnX2 As Integer ' координата X левой границы столбцов
    Private LnX3 As Integer ' координата X левой границы столбцов
    Private LnX4 As Integer ' координата X левой границы столбцов
    Private LnX5 As Integer ' координата X левой границы столбцов
    Private LnX6 As Integer ' координата X левой границы столбцов
    Private LnX7 As Integer ' координата X левой границы столбцов
    Private LnX8 As Integer ' координата X левой границы столбцов
    Private LnX9 As Integer ' координата X левой границы столбцов
    Private LnX10 As Integer ' координата X левой границы столбцов
    Private DnX1 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX2 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX3 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX4 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX5 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX6 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX7 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX8 As Integer ' отступ данных по X от границы столбца (поправка)
    Private DnX9 As Integer 'отступ данных по X от границы столбца (поправка)
#Region "Параметры и запуск отчета"

    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "AUDITTRAIL"
        Public ReportFrom As Date = Now.Date    ' период отчета
        Public ReportTo As Date = Now.Date      ' период отчета
        Public IsAllUsers As Boolean = True
        Public IdUser As Integer = C_ID_INVALID

        Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Public dvData As DataView

        Private disposedValue As Boolean = False

        ' IDisposable
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' освободить управляемые ресурсы
                End If
            End If
            Me.disposedValue = True
        End Sub

    End Class

    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub

    ''' <summary>
    ''' The steps must run in this order. GetData fills Params.dvData, which CreateReportImage
    ''' walks, and CreateReportImage creates RepSys, which ShowReport previews. A False from any
    ''' step stops the rest.
    ''' </summary>
    Public Function RunReport() As Boolean
        If Not GetData() Then Return False
        If Not CreateReportImage() Then Return False
        If Not ShowReport() Then Return False

        Return True
    End Function

#End Region

#Region "Код отчета"
    '-------------------------------------------------------------
    '                       КОД ОТЧЕТА
    '-------------------------------------------------------------
    Private Function GetData() As Boolean
        ' запрашиваем данные
        Params.dvData = Main.DM.GetData("SELECT * FROM AUDITTRAIL WHERE DACTION BETWEEN " & Main.DtoC(Params.ReportFrom) & " AND " & Main.DtoC(Params.ReportTo))

        ' The user filter is applied to the view after the whole period is fetched. Single
        ' quotes in the login are doubled so they do not break the RowFilter expression.
        If Params.IsAllUsers = False Then
            Params.dvData.RowFilter = "[USER]='" & CStr(Main.DM.Users.GetRowById(Params.IdUser)("LOGINID")).Trim.Replace("'", "''") & "'"
        End If

        ' This also covers a period that has rows but none for the chosen user. The message is
        ' shown and no RepSys is created.
        If Params.dvData.Count = 0 Then
            MessageBox.Show("There is no data to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ' инициализация позиций на странице
    Private Function CreateReportImage() As Boolean
        ' The boundaries run from 50 to 800, the same span as the page header rectangle, so
        ' the table lines up under it.
        LnX1 = 50
        LnX2 = 180
        LnX3 = 270
        LnX4 = 420
        LnX5 = 490
        LnX6 = 560
        LnX7 = 680
        LnX8 = 740
        LnX9 = 800

        ' Text starts 5 units right of its column line, e.g. DnX2 = 180 + 5 = 185.
        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5
        DnX8 = LnX8 + 5
        DnX9 = LnX9 + 5

        ' This must come before any AddPage or AddText call, since it creates RepSys.
        Print_Init()        ' инициализация процесса печати

        ' CurPage starts at 0, so the first page is numbered 1.
        CurPage += 1       ' первая страница
        RepSys.AddPage()    ' делаем сдвиг к току страницы

        Print_PageHeader(CurPage)
        Print_TableHeader()

        For Each rwData As DataRowView In Params.dvData
            Print_TableDetails(rwData)
        Next

        Return True
    End Function

    Private Function ShowReport() As Boolean
        ' закрываем диалог ожидания
        WaitDelete()

        RepSys.PreviewReport()

        Return True
    End Function

    Private Sub Print_Init()
        RepSys = New RepSys("Audit Trail")
    End Sub

#End Region

    Private Sub Print_PageHeader(ByVal nPage As Integer)
        ' общие параметры
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        ' номер страницы
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        ' дата отчета
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")

        ' заголовок отчета
        RepSys.AddText(200, 700, 30, "Audit Trail", "C", "1")

        'если выбраны не все пользователи то отоброжаем
        If Params.IsAllUsers Then
            RepSys.AddText(200, 700, 60, "All Users", "C", "2")
        Else
            RepSys.AddText(200, 700, 60, "User: " & CStr(Main.DM.Users.GetRowById(Params.IdUser)("LOGINID")).Trim.ToUpper, "C", "2")
        End If

        ' The table starts just below the header rectangle, which ends at Y 100.
        CurY = 110
    End Sub

    Private Sub Print_TableHeader()
        ' With the header 30 high, the first data row on every page starts at 110 + 30 = 140.
        Dim HeadY As Integer = 30    ' размер шапки таблицы

        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + HeadY, "1")

        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + HeadY, "1")
        RepSys.AddLine(LnX9, LnX9, CurY, CurY + HeadY, "1")

        RepSys.AddText(DnX1, LnX2, CurY + 5, "Date/Time", "C", "4")
        RepSys.AddText(DnX2, LnX3, CurY + 5, "PAN", "C", "4")
        RepSys.AddText(DnX3, LnX4, CurY + 5, "Patient Name", "C", "4")
        RepSys.AddText(DnX4, LnX5, CurY + 5, "Module", "C", "4")
        RepSys.AddText(DnX5, LnX6, CurY + 5, "Date", "C", "4")
        RepSys.AddText(DnX6, LnX7, CurY + 5, "Action", "C", "4")
        RepSys.AddText(DnX7, LnX8, CurY + 5, "Data", "C", "4")

        ' In single-user mode the user is named in the page header instead, so the column
        ' heading is left empty.
        If Params.IsAllUsers Then
            RepSys.AddText(DnX8, LnX9, CurY + 5, "User", "C", "4")
        End If
        CurY += HeadY
    End Sub

    Private Sub Print_TableDetails(ByVal rwData As DataRowView)
        ' проверка на переход на новую страницу
        If CurY > 950 Then
            CurPage += 1

            RepSys.AddPage() 'добавляем новую станицу
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If

        'инициальзация  переменных для повседневного использования
        Dim oDoc As Integer
        Dim sPAN As String = ""
        Dim sPatName As String = ""

        'определяем какой документ в таблице аудита
        'если пациент то заполняем переменные
        oDoc = CInt(rwData("IDPATIENT"))
        sPAN = DM.Patient.GetFieldStringById(oDoc, "PAN")

        ' The patient name is looked up only for a positive IDPATIENT. Otherwise the cell
        ' stays empty.
        If oDoc > 0 Then
            sPatName = DM.Patient.GetFullName(oDoc)
        End If

        Dim LINE_HEIGHT As Integer = 20    ' обьявляем фактическую высоту двух линий таблицы

        RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + LINE_HEIGHT, "1")

        ' вертикальные линии
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + LINE_HEIGHT, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + LINE_HEIGHT, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + LINE_HEIGHT, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + LINE_HEIGHT, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + LINE_HEIGHT, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + LINE_HEIGHT, "1")
        ' There is no line at LnX9 here, because the rectangle already draws the right edge.
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + LINE_HEIGHT, "1")

        'заполняем информацией строку таблицы
        RepSys.AddText(DnX1, LnX2, CurY + 1, CDate(rwData("DACTION")).ToString("MM/dd/yyyy") & " @ " & CStr(rwData("TIME")), "L", "5") '@ (system time here)
        RepSys.AddText(DnX2, LnX3, CurY + 1, sPAN, "L", "5")
        RepSys.AddText(DnX3, LnX4, CurY + 1, sPatName, "L", "5")
        RepSys.AddText(DnX4, LnX5, CurY + 1, CStr(rwData("MODULE")), "L", "5")

        ' 12/30/1899 is day zero of the OLE Automation date scale. Such a value prints as an
        ' empty cell instead of an 1899 date.
        If CDate(rwData("DATE")) = #12/30/1899# Then
            RepSys.AddText(DnX5, LnX6, CurY + 1, "", "L", "5")
        Else
            RepSys.AddText(DnX5, LnX6, CurY + 1, CStr(rwData("DATE")), "L", "5")
        End If

        RepSys.AddText(DnX6, LnX7, CurY + 1, CStr(rwData("ACTION")), "L", "5")
        RepSys.AddText(DnX7, LnX8, CurY + 1, CStr(rwData("DATA")), "L", "5")

        'если стоит log in или log out выводим действие
        If Trim(CStr(rwData("ACTION"))).ToUpper = "LOG IN" Or Trim(CStr(rwData("ACTION"))).ToUpper = "LOG OUT" Then
            RepSys.AddText(DnX6, LnX7, CurY + 1, Trim(CStr(rwData("ACTION"))), "L", "5")
        End If

        If Params.IsAllUsers Then
            RepSys.AddText(DnX8, LnX9, CurY + 1, CStr(rwData("USER")), "L", "5")
        End If

        ' Each row is 20 units high, so the next row starts directly below this one.
        CurY += LINE_HEIGHT
    End Sub

    ' правильная реализация паттерна Dispose 
    ' этот код добавил Visual Basic для правильной реализации удаляемого класса
    ' IDisposable
    Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Не изменяйте этот код. Поместите код очистки в Dispose (disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Private disposedValue As Boolean = False
    ''' <summary>
    ''' The class holds no resources of its own, so disposing only sets the flag.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' освободить управляемые ресурсы
            End If
        End If
        Me.disposedValue = True
    End Sub

End Class
