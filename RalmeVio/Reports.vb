' Groups types used by report code: the mailing-labels runner, its parameter object, and shared
' enums and a structure. RptLabels.RunReport takes the user through a parameter dialog and then a
' patient or insurance picker. It then loads the label data and shows the labels report, passing
' one RptLabelsParams object along the whole path.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Public Class Reports
    Public Class RptLabels
        ''' <summary>
        ''' Returns True only when the labels report was actually shown; a cancelled dialog or a
        ''' failed data load leaves the default False. frLabels is disposed at the end on every
        ''' path.
        ''' </summary>
        Public Shared Function RunReport() As Boolean
            Dim bContinue As Boolean
            Dim Params As New RptLabelsParams
            Dim frLabels As New frRptLabels
            ' Development runs draw label borders; the center line is off in both cases.
            If IsDev Then
                Params.PrintBorder = True
                Params.PrintCenterLine = False
            Else
                Params.PrintBorder = False
                Params.PrintCenterLine = False
            End If
            frLabels.SetParameters(Params)
            If frLabels.ShowDialog = DialogResult.OK Then
                frLabels.Close()
                ' Type, IsUseProvider and IdProvider are read from the same Params object that was
                ' handed to SetParameters. The chosen picker fills either aPatientIDs or
                ' aInsuranceData, and the other array stays Nothing.
                If Params.Type = LabelsDataType.Patients Then
                    Dim frPatients As New FrLabels4Patient(Params.IsUseProvider, Params.IdProvider)
                    If frPatients.ShowDialog = DialogResult.OK Then
                        Params.aPatientIDs = frPatients.aPatientIDs
                        bContinue = True
                    End If
                    frPatients.Dispose()
                Else
                    Dim frInsurances As New FrLabels4Insurance
                    If frInsurances.ShowDialog = DialogResult.OK Then
                        Params.aInsuranceData = frInsurances.aInsuranceData
                        bContinue = True
                    End If
                    frInsurances.Dispose()
                End If
                If bContinue Then
                    Dim LabelsData As New RptLabelsData
                    If LabelsData.LoadData(Params) Then
                        Dim Labels As New RalmeVio.RptLabels(LabelsData, Params)
                        Labels.Show()
                        RunReport = True
                    End If
                End If
            End If
            frLabels.Dispose()
        End Function
    End Class

    Public Class RptLabelsParams
        ''' <summary>
        ''' Insurance is the default data source, and LabelsType defaults to Avery5162, the zero
        ''' value of its enum.
        ''' </summary>
        Public Type As LabelsDataType = LabelsDataType.Insurance
        Public PrintBorder As Boolean
        Public PrintCenterLine As Boolean

        Public aPatientIDs As Integer()
        Public aInsuranceData As LabelInsuranceData()

        Public IsPrintGrn As Boolean
        Public IsUseProvider As Boolean = False
        Public IdProvider As Integer
        Public LabelsType As LabelsType = LabelsType.Avery5162
    End Class

    Public Enum ReportType
        Detail = 1
        Summary = 2
    End Enum

    Public Enum ReportSelectBy
        Providers = 1
        PatGroups = 2
        Facilities = 3
        OtherProviders = 4
        Insurances = 5
        Specialty = 6
        PatientType = 7
    End Enum

    Public Enum OtherProvidersType
        Referring = 1
        Supervising = 2
        Ordering = 3
    End Enum

    Public Enum LabelsType
        Avery5162
        Avery5351
    End Enum

    Public Enum LabelsDataType
        Insurance
        Patients
    End Enum

    Public Structure LabelInsuranceData
        Dim nID As Integer
        Dim nCount As Integer
    End Structure
End Class
