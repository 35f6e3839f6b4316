' Holds the data for up to six service lines as public fields, and turns a service's diagnosis
' codes into letter pointers. dp6ServLines has no logic beyond Dispose. Other code fills its
' fields and reads them back, and fields sharing a numeric suffix belong together. spArrayUnique
' is independent of it: Add collects distinct diagnosis strings and returns their 1-based
' position. GetDiagPointers builds a comma-separated letter list from the filled codes of one
' service.
Imports RalmeVio.Utilities

''' <summary>
''' Возвращает 4 вещи:
''' 1) Диапазон дат лечения
''' 2) Диагнозы
''' 3) Клиента 
''' 4) табл. МЕДИКАМЕНТ
''' </summary>
Public Class dp6ServLines : Implements IDisposable

    ' DRUGPRAC
    Public IdPatient As Int32 = 0
    Public PatientFullName As String = ""

    'ОПЛАТА
    Public EMG As String = ""
    Public FamilyPlan As String = ""
    Public IdServTp As Int32 = 0
    Public IdServPl As Int32 = 0
    Public nFeeRate As Decimal = 0
    Public PatRespInd As Boolean = False
    Public PatRespDol As Decimal = 0
    Public PatRespPer As Decimal = 0
    Public UnitsDays As Decimal = 0

    ' AMBTRANS                        
    Public AdmissionFrom As Date = #12/30/1899#
    Public AdmissionTo As Date = #12/30/1899#
    Public IdPriorAut As Int32 = 0
    Public IdInsur As Int32 = 0
    Public IdPayGroup As Int32 = 0
    Public IdProvider As Int32 = 0

    ''' <summary>
    ''' The dates start at 12/30/1899, not at Date's own default of 1/1/0001. Dispose resets them to
    ''' 1/1/0001, so any check for an unset date has to allow for both values.
    ''' </summary>
    Public ServFrom1 As Date = #12/30/1899#
    Public ServTo1 As Date = #12/30/1899#
    Public ServFrom2 As Date = #12/30/1899#
    Public ServTo2 As Date = #12/30/1899#
    Public ServFrom3 As Date = #12/30/1899#
    Public ServTo3 As Date = #12/30/1899#
    Public ServFrom4 As Date = #12/30/1899#
    Public ServTo4 As Date = #12/30/1899#
    Public ServFrom5 As Date = #12/30/1899#
    Public ServTo5 As Date = #12/30/1899#
    Public ServFrom6 As Date = #12/30/1899#
    Public ServTo6 As Date = #12/30/1899#

    'SERV_PACK_LINK
    Public IdDiagnos1 As Int32 = 0
    Public IdDiagnos2 As Int32 = 0
    Public IdDiagnos3 As Int32 = 0
    Public IdDiagnos4 As Int32 = 0
    Public IdDiagnos5 As Int32 = 0
    Public IdDiagnos6 As Int32 = 0
    ''' <summary>
    ''' Diagnose and IsCh form matching 6 by 6 grids named by two digits, each 1 to 6, with one
    ''' Boolean in IsCh for each Int32 in Diagnose at the same digits.
    ''' </summary>
    Public Diagnose11 As Int32 = 0
    Public Diagnose12 As Int32 = 0
    Public Diagnose13 As Int32 = 0
    Public Diagnose14 As Int32 = 0
    Public Diagnose15 As Int32 = 0
    Public Diagnose16 As Int32 = 0

    Public Diagnose21 As Int32 = 0
    Public Diagnose22 As Int32 = 0
    Public Diagnose23 As Int32 = 0
    Public Diagnose24 As Int32 = 0
    Public Diagnose25 As Int32 = 0
    Public Diagnose26 As Int32 = 0

    Public Diagnose31 As Int32 = 0
    Public Diagnose32 As Int32 = 0
    Public Diagnose33 As Int32 = 0
    Public Diagnose34 As Int32 = 0
    Public Diagnose35 As Int32 = 0
    Public Diagnose36 As Int32 = 0

    Public Diagnose41 As Int32 = 0
    Public Diagnose42 As Int32 = 0
    Public Diagnose43 As Int32 = 0
    Public Diagnose44 As Int32 = 0
    Public Diagnose45 As Int32 = 0
    Public Diagnose46 As Int32 = 0

    Public Diagnose51 As Int32 = 0
    Public Diagnose52 As Int32 = 0
    Public Diagnose53 As Int32 = 0
    Public Diagnose54 As Int32 = 0
    Public Diagnose55 As Int32 = 0
    Public Diagnose56 As Int32 = 0

    Public Diagnose61 As Int32 = 0
    Public Diagnose62 As Int32 = 0
    Public Diagnose63 As Int32 = 0
    Public Diagnose64 As Int32 = 0
    Public Diagnose65 As Int32 = 0
    Public Diagnose66 As Int32 = 0

    Public IsCheckDiagNo As Boolean = False
    Public IsCh11 As Boolean = False
    Public IsCh12 As Boolean = False
    Public IsCh13 As Boolean = False
    Public IsCh14 As Boolean = False
    Public IsCh15 As Boolean = False
    Public IsCh16 As Boolean = False

    Public IsCh21 As Boolean = False
    Public IsCh22 As Boolean = False
    Public IsCh23 As Boolean = False
    Public IsCh24 As Boolean = False
    Public IsCh25 As Boolean = False
    Public IsCh26 As Boolean = False

    Public IsCh31 As Boolean = False
    Public IsCh32 As Boolean = False
    Public IsCh33 As Boolean = False
    Public IsCh34 As Boolean = False
    Public IsCh35 As Boolean = False
    Public IsCh36 As Boolean = False

    Public IsCh41 As Boolean = False
    Public IsCh42 As Boolean = False
    Public IsCh43 As Boolean = False
    Public IsCh44 As Boolean = False
    Public IsCh45 As Boolean = False
    Public IsCh46 As Boolean = False

    Public IsCh51 As Boolean = False
    Public IsCh52 As Boolean = False
    Public IsCh53 As Boolean = False
    Public IsCh54 As Boolean = False
    Public IsCh55 As Boolean = False
    Public IsCh56 As Boolean = False

    Public IsCh61 As Boolean = False
    Public IsCh62 As Boolean = False
    Public IsCh63 As Boolean = False
    Public IsCh64 As Boolean = False
    Public IsCh65 As Boolean = False
    Public IsCh66 As Boolean = False

    'SERVURP
    Public Dollars1 As Decimal
    ''' <summary>
    ''' The Dollars and Units fields and IsUB04 have no initializer, so they start at zero or False,
    ''' the same as the fields that spell out zero.
    ''' </summary>
    Public Dollars2 As Decimal
    Public Dollars3 As Decimal
    Public Dollars4 As Decimal
    Public Dollars5 As Decimal
    Public Dollars6 As Decimal

    Public Mod1A As Int32 = 0
    Public Mod1B As Int32 = 0
    Public Mod1C As Int32 = 0
    Public Mod1D As Int32 = 0
    Public Mod2A As Int32 = 0
    Public Mod2B As Int32 = 0
    Public Mod2C As Int32 = 0
    Public Mod2D As Int32 = 0
    Public Mod3A As Int32 = 0
    Public Mod3B As Int32 = 0
    Public Mod3C As Int32 = 0
    Public Mod3D As Int32 = 0
    Public Mod4A As Int32 = 0
    Public Mod4B As Int32 = 0
    Public Mod4C As Int32 = 0
    Public Mod4D As Int32 = 0
    Public Mod5A As Int32 = 0
    Public Mod5B As Int32 = 0
    Public Mod5C As Int32 = 0
    Public Mod5D As Int32 = 0
    Public Mod6A As Int32 = 0
    Public Mod6B As Int32 = 0
    Public Mod6C As Int32 = 0
    Public Mod6D As Int32 = 0
    Public ProcId1 As Int32 = 0
    Public ProcId2 As Int32 = 0
    Public ProcId3 As Int32 = 0
    Public ProcId4 As Int32 = 0
    Public ProcId5 As Int32 = 0
    Public ProcId6 As Int32 = 0
    ' SERV_UB04
    Public IdUBRev1 As Int32 = 0
    Public IdUBRev2 As Int32 = 0
    Public IdUBRev3 As Int32 = 0
    Public IdUBRev4 As Int32 = 0
    Public IdUBRev5 As Int32 = 0
    Public IdUBRev6 As Int32 = 0
    ''' <summary>
    ''' Each Code string sits beside the Id field with the same number. Nothing here keeps the two
    ''' in step, so code that sets one must set the other.
    ''' </summary>
    Public CodeUBRev1 As String = ""
    Public CodeUBRev2 As String = ""
    Public CodeUBRev3 As String = ""
    Public CodeUBRev4 As String = ""
    Public CodeUBRev5 As String = ""
    Public CodeUBRev6 As String = ""

    Public IdUBCode1 As Int32 = 0
    Public IdUBCode2 As Int32 = 0
    Public IdUBCode3 As Int32 = 0
    Public IdUBCode4 As Int32 = 0
    Public IdUBCode5 As Int32 = 0
    Public IdUBCode6 As Int32 = 0
    Public CodeUBCode1 As String = ""
    Public CodeUBCode2 As String = ""
    Public CodeUBCode3 As String = ""
    Public CodeUBCode4 As String = ""
    Public CodeUBCode5 As String = ""
    Public CodeUBCode6 As String = ""

    Public IsUB04 As Boolean

    ' MEDICAMENT
    Public Units1 As Decimal
    Public Units2 As Decimal
    Public Units3 As Decimal
    Public Units4 As Decimal
    Public Units5 As Decimal
    Public Units6 As Decimal
    Public NDCUnits1 As String = ""
    Public NDCUnits2 As String = ""
    Public NDCUnits3 As String = ""
    Public NDCUnits4 As String = ""
    Public NDCUnits5 As String = ""
    Public NDCUnits6 As String = ""

#Region "IDisposable Support"
    ''' <summary>
    ''' Runs the cleanup with disposing True, then tells the garbage collector not to finalize this
    ''' object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Resets only EMG, FamilyPlan and the twelve ServFrom/ServTo dates, and every other field
    ''' keeps its value. Afterwards the two strings are Nothing rather than the empty string, though
    ''' VB's = still treats Nothing as equal to "".
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            EMG = Nothing
            FamilyPlan = Nothing
            ' Assigning Nothing to a Date stores 1/1/0001 midnight, not the 12/30/1899 the field
            ' started with.
            ServFrom1 = Nothing
            ServTo1 = Nothing
            ServFrom2 = Nothing
            ServTo2 = Nothing
            ServFrom3 = Nothing
            ServTo3 = Nothing
            ServFrom4 = Nothing
            ServTo4 = Nothing
            ServFrom5 = Nothing
            ServTo5 = Nothing
            ServFrom6 = Nothing
            ServTo6 = Nothing
        End If
    End Sub

#End Region

End Class

Public Class spArrayUnique

    ''' <summary>
    ''' The strings stay in first-added order, and each index plus one is the number Add returned
    ''' for it. Removing or reordering entries would shift numbers already handed out.
    ''' </summary>
    Public ArDiags As ArrayList
    Public Sub New()
        ArDiags = New ArrayList
    End Sub
    ''' <summary>
    ''' Adds a letter from A to L for each non-empty code, each followed by a comma, then trims the
    ''' list. IsOnly1st keeps only the first letter; otherwise the list is cut to 8 characters,
    ''' which is four letters. Example: codes 1, 3, 5, G and H filled gives "A,C,E,G,H,", which is
    ''' cut to "A,C,E,G," and returned as "A,C,E,G". With no filled codes the result is an empty
    ''' string.
    ''' </summary>
    Public Function GetDiagPointers(ByVal Service As RptCMS1500Data.Service, ByVal IsOnly1st As Boolean, ByVal IsICD10 As Boolean) As String
        Dim s As String = ""
        ' VB's = treats a Nothing code as equal to "", so Nothing counts as unfilled. A code of
        ' only spaces counts as filled.
        If Not Service.DiagCode1 = "" Then s &= "A,"
        If Not Service.DiagCode2 = "" Then s &= "B,"
        If Not Service.DiagCode3 = "" Then s &= "C,"
        If Not Service.DiagCode4 = "" Then s &= "D,"
        If Not Service.DiagCode5 = "" Then s &= "E,"
        If Not Service.DiagCode6 = "" Then s &= "F,"
        If Not Service.DiagCodeG = "" Then s &= "G,"
        If Not Service.DiagCodeH = "" Then s &= "H,"
        If Not Service.DiagCodeI = "" Then s &= "I,"
        If Not Service.DiagCodeJ = "" Then s &= "J,"
        If Not Service.DiagCodeK = "" Then s &= "K,"
        If Not Service.DiagCodeL = "" Then s &= "L,"

        If IsOnly1st Then
            ' Keeps just the first letter, e.g. "C" from "C,E,", so the comma check below has
            ' nothing to remove.
            If s.Length > 0 Then s = s(0).ToString
        Else
            If s.Length >= 8 Then
                s = s.Substring(0, 8)
            End If
        End If
        If s.EndsWith(",") Then s = s.Remove(s.Length - 1)
        Return s
    End Function
    ''' <summary>
    ''' The argument must not be Nothing, because Trim is called on it. An empty trimmed value
    ''' returns 0. An equal stored string returns its 1-based position; otherwise the value is
    ''' appended. Example: Add("J45") returns 1, Add(" J45 ") returns 1 again, and Add("E11")
    ''' returns 2.
    ''' </summary>
    Public Function Add(ByVal sDiag As String) As Int32

        sDiag = sDiag.Trim
        If sDiag.Length = 0 Then Return 0
        Dim i As Int32
        For i = 0 To ArDiags.Count - 1
            If CStr(ArDiags(i)) = sDiag Then Return i + 1 '  Already there
        Next
        ' ArrayList.Add returns the zero-based index of the new entry, hence the +1.
        i = ArDiags.Add(sDiag)
        Return i + 1
    End Function
End Class
